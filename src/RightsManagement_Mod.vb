' Decides which licensing mechanism grants the main application, each add-on module and the fluid
' library. The results are kept in shared globals: ProtectionMode and ProtectionCheckType for the
' application, ProtectionModeXTS/GSC/APS/ANS with their token states and enabled flags for the
' modules, and ChempakProtectionMode with ChempakStatus for the library. CheckAppProtection runs
' first with CheckType 0; it tries an eLicense, then a USB key, then seminar mode, and copies the
' application result into the module modes so the module checks start from it. Each module check
' then tries eLicense before a USB key, and a check whose remembered mode stops working clears it
' and searches again from its StartOver label. A timer calls ReCheckProtectionOnTime, which reruns
' the checks with CheckType 1 and reports False when a remembered mode changed; debug tracing goes
' to Token.dbg, and the remaining functions handle checksummed bypass strings, byte and
' feature-number arithmetic and license messages.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports ParametricSeriesLib
Imports System.Text
Module RightsManagement_Mod

	''' <summary>
	''' Status codes that LogIntoUSBKey reports through its status argument. In this module only
	''' cccheckTokenFound counts as success, and cccheckExceededUsers and cccheckWrongVersion add a
	''' sentence to the application license error. A RetStatus that no key lookup has set keeps its
	''' zero default, which equals cccheckNoDLLFile.
	''' </summary>
	Friend Enum cccheckEnum
		cccheckTokenFound = -1
		cccheckNoDLLFile = 0
		cccheckNoToken = 1
		cccheckWrongToken = 2
		cccheckWrongDLL = 3
		cccheckTokenExpired = 4
		cccheckWrongVersion = 5
		cccheckExceededUsers = 6
		cccheckUSBKeyChanged = 20
		cccheckUnknownTokenError = 99
	End Enum

	Private TimerMessageDisplayed As Boolean
	''' <summary>
	''' Set True just before ReCheckProtectionOnTime starts the forced shutdown after a failed
	''' eLicense lease refresh; being Friend, other modules can read it while that shutdown runs.
	''' </summary>
	Friend eLicenseErrorInProgress As Boolean = False

	'Determines when we need to go back and check the protection again
    Friend Function ReCheckProtectionOnTime() As Boolean
        ' Returns True when the current protection still holds or no recheck was due yet, and
        ' False when a recheck found a different mode. In EXE_Mode a failing statement is skipped
        ' rather than raised, so a broken check leaves the globals as the called routine last
        ' wrote them.
        If EXE_Mode Then On Error Resume Next
        Dim OriginalProtectionMode As protectmodeEnum
        Dim ErrorMessage As String
        Dim FreeNum As Integer
        Dim CheckTime As Single
        Dim QuitCancelled As Boolean

        ' Starts False, and each Select branch sets True on success. A ProtectionMode not listed
        ' in the Select, or a key mode with a negative ProtectCheckTime, stays False and reaches
        ' the reset block at the end.
        ReCheckProtectionOnTime = False

        'Recheck every so often
        Select Case ProtectionMode

            Case protectmodeEnum.protectmodeELicense
                ' elCheckLeaseFeatures refreshes the eLicense lease and fills ErrorMessage on
                ' failure; that text is appended to the shutdown message below.
                If elCheckLeaseFeatures(ErrorMessage) Then
                    ReCheckProtectionOnTime = True
                Else
                    ' The recheck timer is stopped before the message box so no further tick
                    ' starts another recheck while the message and the quit sequence are running.
                    FORMMDI.TIM_RecheckProtection.Stop()
                    FORMMDI.TIM_RecheckProtection.Enabled = False
                    eLicenseErrorInProgress = True
                    Call ShowMessage("There was a problem refreshing your Network eLicense Checkout Time.  " &
                                        "You will be prompted to save your model, then " & AppName & " will close.  " &
                                        "This may have happened due to a loss of internet. " & vbCrLf & vbCrLf &
                                        "You can try to re-open " & AppName & ", or use " &
                                        "the AFTeLicenseManager.exe to determine the license state." & vbCrLf & vbCrLf &
                                        "Error Desription: " & ErrorMessage,, MsgBoxStyle.Critical)
                    ' Shutdown order: helper forms are deactivated, Quit gives the user the chance
                    ' to save the model, ApplicationExiting is set, and Application.Exit ends the
                    ' message loop.
                    FORMMDI.DeactivateHelperForms(False)
                    Call Workspace_Mod.Quit(QuitCancelled, False)
                    FORMMDI.ApplicationExiting = True
                    System.Windows.Forms.Application.Exit()
                End If

            Case protectmodeEnum.protectmodeSeminar
                ' Seminar and exempt modes are never revalidated; they report success on every
                ' call.
                ReCheckProtectionOnTime = True

            Case protectmodeEnum.protectmodeExempt
                ReCheckProtectionOnTime = True

            Case protectmodeEnum.protectmodeUSBKey, protectmodeEnum.protectmodeNetworkKey
                'Turn on timer to recheck if not displayed
                If ProtectCheckTime >= 0 Then
                    ' DateAndTime.Timer counts seconds since midnight, so an interval that spans
                    ' midnight gives a negative difference, and adding 86400 seconds corrects it.
                    ' Example: last check at 86390, now 20, difference -86370 + 86400 = 30
                    ' seconds.
                    CheckTime = DateAndTime.Timer - ProtectCheckTime
                    If CheckTime < 0 Then CheckTime = CheckTime + 86400
                    ' Key modes are really rechecked only once 60 seconds have passed since
                    ' ProtectCheckTime. Earlier calls take the Else branch and report True without
                    ' touching the key.
                    If CheckTime >= 60 Then
                        If DebugCheckTime Then
                            FreeNum = FreeFile()
                            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                            PrintLine(FreeNum, "===== Time Check Infrormation =====")
                            PrintLine(FreeNum, "Section Written: " & Now)
                            PrintLine(FreeNum, "  TempTime    = " & CheckTime)
                            PrintLine(FreeNum, "  CheckInt    = " & 60)
                            PrintLine(FreeNum, "  ProChkTime  = " & ProtectCheckTime)
                            PrintLine(FreeNum, "  ProtectMode = " & ProtectionMode)
                            FileClose(FreeNum)
                        End If
                        ' The timestamp is reset before the checks, so the next 60-second window
                        ' starts now whatever the outcome.
                        ProtectCheckTime = DateAndTime.Timer()
                        Dim CheckType As Integer = 1
                        ' DebugTokens is switched to follow DebugCheckTime so the called checks
                        ' write their traces into this section of Token.dbg. The saved value is
                        ' put back after the module checks.
                        Dim TokenDebug As Boolean = DebugTokens
                        If DebugCheckTime Then DebugTokens = True Else DebugTokens = False
                        ' CheckAppProtection with CheckType 1 may rewrite ProtectionMode. The
                        ' saved copy lets the comparison below detect a change and restore the old
                        ' value, so a failed recheck does not leave the application in a different
                        ' mode.
                        OriginalProtectionMode = ProtectionMode
                        CheckAppProtection(CheckType, ErrorMessage, False, False)
                        If DebugCheckTime Then
                            FreeNum = FreeFile()
                            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                            PrintLine(FreeNum, "  NewProtMode = " & ProtectionMode)
                            FileClose(FreeNum)
                        End If
                        If ProtectionMode = OriginalProtectionMode Then
                            ReCheckProtectionOnTime = True
                        Else
                            ReCheckProtectionOnTime = False
                            ProtectionMode = OriginalProtectionMode
                        End If
                        ' A module is rechecked only while it is enabled, its token is checked out
                        ' and every earlier check in this call succeeded, so the first failure
                        ' stops the chain. The same save, check, compare and restore pattern is
                        ' repeated for each module mode below.
                        If GSCEnabled And GSCTotkenState = copyproStateEnum.copyproStateCheckedOut And ReCheckProtectionOnTime Then
                            OriginalProtectionMode = ProtectionModeGSC
                            CheckGSCProtection(CheckType, ErrorMessage, False, False)
                            If DebugCheckTime Then
                                FreeNum = FreeFile()
                                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                                PrintLine(FreeNum, "  NewGSCMode = " & ProtectionModeGSC)
                                FileClose(FreeNum)
                            End If
                            ' Only the mode is restored here. The token state and enabled flag
                            ' keep whatever CheckGSCProtection wrote, which after a failed check
                            ' is NotAvailable and disabled.
                            If ProtectionModeGSC <> OriginalProtectionMode Then
                                ReCheckProtectionOnTime = False
                                ProtectionModeGSC = OriginalProtectionMode
                            End If
                        End If
                        If XTSEnabled And XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And ReCheckProtectionOnTime Then
                            OriginalProtectionMode = ProtectionModeXTS
                            CheckXTSProtection(CheckType, ErrorMessage, False, False)
                            If DebugCheckTime Then
                                FreeNum = FreeFile()
                                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                                PrintLine(FreeNum, "  NewXTSMode = " & ProtectionModeXTS)
                                FileClose(FreeNum)
                            End If
                            If ProtectionModeXTS <> OriginalProtectionMode Then
                                ReCheckProtectionOnTime = False
                                ProtectionModeXTS = OriginalProtectionMode
                            End If
                        End If
                        If APSEnabled And APSTotkenState = copyproStateEnum.copyproStateCheckedOut And ReCheckProtectionOnTime Then
                            OriginalProtectionMode = ProtectionModeAPS
                            CheckAPSProtection(CheckType, ErrorMessage, False, False)
                            If DebugCheckTime Then
                                FreeNum = FreeFile()
                                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                                PrintLine(FreeNum, "  NewAPSMode = " & ProtectionModeAPS)
                                FileClose(FreeNum)
                            End If
                            If ProtectionModeAPS <> OriginalProtectionMode Then
                                ReCheckProtectionOnTime = False
                                ProtectionModeAPS = OriginalProtectionMode
                            End If
                        End If
                        If ANSEnabled And ANSTotkenState = copyproStateEnum.copyproStateCheckedOut And ReCheckProtectionOnTime Then
                            OriginalProtectionMode = ProtectionModeANS
                            CheckANSProtection(CheckType, ErrorMessage, False, False)
                            If DebugCheckTime Then
                                FreeNum = FreeFile()
                                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                                PrintLine(FreeNum, "  NewANSMode = " & ProtectionModeANS)
                                FileClose(FreeNum)
                            End If
                            If ProtectionModeANS <> OriginalProtectionMode Then
                                ReCheckProtectionOnTime = False
                                ProtectionModeANS = OriginalProtectionMode
                            End If
                        End If
                        ' Restores the DebugTokens setting that was saved before the checks.
                        DebugTokens = TokenDebug
                    Else
                        ReCheckProtectionOnTime = True
                    End If
                End If

        End Select

        'Verify if changed and reset if not successful
        If Not ReCheckProtectionOnTime Then
            ' On any failure the check time is reloaded through GetSpecialOutputFlags instead of
            ' the current time. Whether that value is negative or recent decides, through the
            ' tests above, whether the next call rechecks the key.
            ProtectCheckTime = GetSpecialOutputFlags(4, False)
            If DebugCheckTime Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  LocalStatus = " & ReCheckProtectionOnTime)
                PrintLine(FreeNum, "  NewProChkTim= " & ProtectCheckTime)
                FileClose(FreeNum)
            End If
        End If

    End Function

    Friend Sub SetModuleInfo(ByRef LocalModule As ModuleEnum,
                             ByRef LocalCheckBox As System.Windows.Forms.CheckBox,
                             ByRef LocalLabel As System.Windows.Forms.Label,
                             ByRef LocalState As copyproStateEnum)

        ' Maps a module's license state onto its checkbox and status label. NotValid and
        ' NotAvailable disable the checkbox and show the localized no-license text on a salmon
        ' label. NotCheckedOut enables the box but keeps its current tick, and any other value
        ' leaves both controls unchanged.
        Select Case LocalState
            Case copyproStateEnum.copyproStateUnknown
                LocalLabel.Visible = False
                LocalLabel.Text = ""
                LocalCheckBox.Enabled = True
                LocalCheckBox.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' Requested shows the label with empty text on a transparent background and ticks the
            ' checkbox.
            Case copyproStateEnum.copyproStateRequested
                LocalLabel.Visible = True
                LocalLabel.Text = ""
                LocalLabel.BackColor = System.Drawing.Color.Transparent
                LocalCheckBox.Enabled = True
                LocalCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
            Case copyproStateEnum.copyproStateNotValid, copyproStateEnum.copyproStateNotAvailable
                LocalLabel.Visible = True
                LocalLabel.Text = "[" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "No license available") & "]"
                LocalLabel.BackColor = System.Drawing.Color.Salmon
                LocalCheckBox.Enabled = False
                LocalCheckBox.CheckState = System.Windows.Forms.CheckState.Unchecked
            Case copyproStateEnum.copyproStateNotCheckedOut
                LocalLabel.Visible = False
                LocalLabel.Text = ""
                LocalCheckBox.Enabled = True
            Case copyproStateEnum.copyproStateCheckedOut
                LocalLabel.Visible = False
                LocalLabel.Text = ""
                LocalCheckBox.Enabled = True
                LocalCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        End Select

    End Sub

    'Determines tokentype based on recheck in coming back from fluids manager
    Friend Sub FindValidModuleProtection(ByRef LocalModule As ModuleEnum,
                                         ByRef ShowMessage As Boolean)

        ' ShowMessage here is the Boolean parameter, which hides the module's ShowMessage routine
        ' inside this sub; it only decides whether the progress form is shown.
        Dim TokenMessage As String
        Dim LocalMessage As Cancel_Form
        ' With MaxAllowedPipes of 25 and DemoType 0, every module state, including SSL, is set
        ' NotValid and no license check runs.
        If MaxAllowedPipes = 25 And DemoType = 0 Then
            GSCTotkenState = copyproStateEnum.copyproStateNotValid
            SSLTotkenState = copyproStateEnum.copyproStateNotValid
            XTSTotkenState = copyproStateEnum.copyproStateNotValid
            APSTotkenState = copyproStateEnum.copyproStateNotValid
            ANSTotkenState = copyproStateEnum.copyproStateNotValid
            Exit Sub
        End If
        ' The progress form is shown modelessly with Show, so the checks below run while it is
        ' visible. The form is created only under this condition, so the Close below must keep the
        ' identical condition, or it would act on Nothing.
        If ViewerVersion = False And ShowMessage Then
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("Loading the startup message form when looking for modules", 0, "", 8)
            LocalMessage = New Cancel_Form
            Call LocalMessage.ShowStartupMessage(LocalModule, False)
            LocalMessage.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            LocalMessage.Show()
        End If
        ' ModuleNone rechecks all four modules, while a specific module rechecks only itself. With
        ' CheckType 2 a successful check marks the state NotCheckedOut instead of checking the
        ' module out, a failure marks it NotAvailable, and the returned message is discarded.
        If LocalModule = ModuleEnum.ModuleGSC Or LocalModule = ModuleEnum.ModuleNone Then
            Call CheckGSCProtection(2, TokenMessage, False, True)
        End If
        If LocalModule = ModuleEnum.ModuleXTS Or LocalModule = ModuleEnum.ModuleNone Then
            Call CheckXTSProtection(2, TokenMessage, False, True)
        End If
        If LocalModule = ModuleEnum.ModuleAPS Or LocalModule = ModuleEnum.ModuleNone Then
            Call CheckAPSProtection(2, TokenMessage, False, True)
        End If
        If LocalModule = ModuleEnum.ModuleANS Or LocalModule = ModuleEnum.ModuleNone Then
            Call CheckANSProtection(2, TokenMessage, False, True)
        End If
        If ViewerVersion = False And ShowMessage Then
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("Unloading the startup message form after looking for modules ", 0, "", 8)
            LocalMessage.Close()
        End If

    End Sub

    '12/14/2022  Renamed from Chempak_Initialization to CheckChempakAvailability
    Friend Sub CheckChempakAvailability()     '9/23/2014

        ' Before the fluid library license is requested, confirms that the configured data folder
        ' and its release-notes file exist. Each failure shows guidance, sets ChempakStatus to 0
        ' and returns, so CheckChempakProtection is reached only after the folder checks pass.
        Dim DirName As String
        Dim FilePath As String
        Dim FileName As String
        Dim TokenMessage As String
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("Checking Chempak protection", 0, "", 8)
        Try
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("In CheckChempakAvailability, building data path", 0, "", 8)
            DirName = PathObj(PathEnum.PathChempak).CurrentPath
            FileName = "ChempakDataReleaseNotes.txt"
            FilePath = BuildFilePath(FileName, FileTypeEnum.FileTypeChempak, PathEnum.PathChempak)
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("Directory path = " & DirName, 0, "", 8)
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("File path = " & FilePath, 0, "", 8)
            ' An empty configured path gets the keyword guidance at once, with no offer to browse.
            If DirName.Length = 0 Then
                Dim TempMessage As New StringBuilder
                TempMessage.AppendLine("Could not find the folder where the Chempak data files are located.")
                TempMessage.AppendLine()
                TempMessage.Append("Please specify a the folder in the 'control.renvevia' file under the 'ChempakDataPath' keyword and restart ").Append(AFTAppName).AppendLine(".")
                Call ShowMessage(TempMessage)
                ChempakStatus = 0
                If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("TempMessage = " & TempMessage.ToString, 0, "", 8)
                Exit Sub
            End If
            ' A missing folder leads to a Yes/No offer to browse. After a successful browse, the
            ' path and file name are rebuilt from the updated PathObj, and control leaves the If
            ' without the release-notes test of the ElseIf branch.
            If Not Directory.Exists(DirName) Then
                Dim TempMessage As New StringBuilder
                TempMessage.AppendLine("Could not find the folder where the Chempak data files are located.")
                TempMessage.AppendLine()
                TempMessage.Append("Would you like to search for the folder where they are located?")
                If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("TempMessage = " & TempMessage.ToString, 0, "", 8)
                ' Only a Yes answer calls BrowseToChempakFolder. A False result from it, like a No
                ' answer, ends with the keyword guidance and ChempakStatus 0.
                Dim Ans = ShowMessage(TempMessage, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation)
                If Ans = System.Windows.Forms.DialogResult.Yes Then
                    Dim Res = BrowseToChempakFolder()
                    If Not Res Then
                        TempMessage.Clear()
                        TempMessage.AppendLine("Could not find the folder where the Chempak data files are located.")
                        TempMessage.AppendLine()
                        TempMessage.Append("Please specify the folder in the 'control.renvevia' file under the 'ChempakDataPath' keyword and restart ").Append(AFTAppName).AppendLine(".")
                        Call ShowMessage(TempMessage)
                        ChempakStatus = 0
                        Exit Sub
                    Else
                        DirName = PathObj(PathEnum.PathChempak).CurrentPath
                        FileName = "ChempakDataReleaseNotes.txt"
                        FilePath = BuildFilePath(FileName, FileTypeEnum.FileTypeChempak, PathEnum.PathChempak)
                    End If
                Else
                    TempMessage.Clear()
                    TempMessage.AppendLine("Could not find the folder where the Chempak data files are located.")
                    TempMessage.AppendLine()
                    TempMessage.Append("Please specify the folder in the 'control.renvevia' file under the 'ChempakDataPath' keyword and restart ").Append(AFTAppName).AppendLine(".")
                    Call ShowMessage(TempMessage)
                    ChempakStatus = 0
                    Exit Sub
                End If
            ElseIf Not File.Exists(FilePath) Then           '5/4/2021
                Dim TempMessage As New StringBuilder
                TempMessage.AppendLine("Could not find the Chempak version file where the Chempak data files are located.")
                TempMessage.AppendLine()
                TempMessage.Append("Please specify the folder in the 'control.renvevia' file under the 'ChempakDataPath' keyword and restart ").Append(AFTAppName).AppendLine(".")
                Call ShowMessage(TempMessage)
                ChempakStatus = 0
                If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("TempMessage = " & TempMessage.ToString, 0, "", 8)
                Exit Sub
            End If
        Catch ex As Exception
            Dim TempMessage As New StringBuilder
            TempMessage.AppendLine("There was an error finding the folder where the Chempak data files are located.")
            TempMessage.AppendLine()
            TempMessage.Append("Please specify the folder in the 'control.renvevia' file under the 'ChempakDataPath' keyword and restart ").Append(AFTAppName).AppendLine(".")
            Call ShowMessage(ex, , TempMessage.ToString)
            ChempakStatus = 0
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("TempMessage = " & TempMessage.ToString, 0, "", 8)
            Exit Sub
        End Try
        ' CheckChempakProtection clears TokenMessage at its start, so the Length test below works
        ' on an empty string rather than Nothing.
        Call CheckChempakProtection(TokenMessage, True)
        If ChempakStatus = 0 Then
            Dim TempMessage As New StringBuilder
            ' Demo installs get a demo-specific note instead of the license failure text. In the
            ' failure text, a non-empty token message sits between blank lines.
            If DemoType = 0 Then
                TempMessage.AppendLine("There was a problem obtaining a license for the Chempak fluid library.")
                If TokenMessage.Length > 0 Then
                    TempMessage.AppendLine()
                    TempMessage.AppendLine(TokenMessage)
                    TempMessage.AppendLine()
                Else
                    TempMessage.AppendLine()
                    TempMessage.AppendLine()
                End If
                TempMessage.AppendLine("You will not be able to access the Chempak fluid library or run the model until a valid license is found.")
            Else
                TempMessage.AppendLine("Chempak property library is only available in Demo Option #1.")
                TempMessage.AppendLine("Please choose an RENVEVIA Fluid.")
            End If
            Call ShowMessage(TempMessage.ToString)
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then Call WriteDebugLineToFile("Failed getting protection:" & TempMessage.ToString, 0, "", 8)
        End If
    End Sub

    ''' <summary>
    ''' Grants the fluid library license into ChempakProtectionMode and ChempakStatus (1 granted, 0
    ''' not). It tries a USB key, then an eLicense feature or checkout, then seminar mode. On a
    ''' first check it restarts once with cleared settings when a remembered mode fails, and on
    ''' failure it returns a message chosen by the application's protection mode.
    ''' </summary>
    Public Sub CheckChempakProtection(ByRef ReturnMessage As String,
                                      ByRef QuiteMode As Boolean)

        Dim CheckType As Integer
        Dim TokenMessage As String
        Dim WinKeyMessage As String
        Dim NetKeyMessage As String
        Dim UsbKeyMessage As String
        Dim elKeyMessage As String
        Dim elStatus As String
        Dim KeyStatus As cccheckEnum
        Dim KeyError As Integer
        Dim KeyType As aftHASPKeyType
        Dim State As Integer
        Dim Count As Integer
        Dim ProtectMode As protectmodeEnum
        Dim GetKeyInfo As Boolean
        Dim FreeNum As Integer
' StartOver resets the local result and the message. The GoTo below returns here after the
' remembered settings have been cleared.
StartOver:
        ReturnMessage = ""
        ProtectMode = protectmodeEnum.protectmodeNoProtection
        ' Outside EXE mode, and in demo or viewer builds, no key is consulted: DemoType 2 gets no
        ' library, and every other case gets it.
        If EXE_Mode = False Or DemoType > 0 Or ViewerVersion = True Then
            If DemoType = 2 Then
                ChempakStatus = 0
            Else
                ChempakStatus = 1
            End If
            ReturnMessage = ""
            Exit Sub
        End If

        Err.Clear()
        ' An already granted library (ChempakStatus 1) is revalidated with CheckType 1 and no key
        ' details; otherwise a first check runs with CheckType 0 and asks for key details. Only
        ' CheckType 0 can trigger the restart and the user log below.
        If ChempakStatus = 1 Then
            CheckType = 1                           'We did this when we loaded
            GetKeyInfo = False
        Else
            CheckType = 0                           'We are just checking time
            GetKeyInfo = True
        End If
        If DebugTokens = True Then
            FreeNum = FreeFile()
            PathObj(PathEnum.PathDebug).DebugFileNum = FreeNum
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "Section Written: " & Now)
            PrintLine(FreeNum, "===== Checking Chempak protection =====")
            PrintLine(FreeNum, "  CP Chk Type = " & ChempakProtectionCheckType)
            PrintLine(FreeNum, "  CP ProtMode = " & ChempakProtectionMode)
            PrintLine(FreeNum, "  Local ProMd = " & ProtectMode)
            PrintLine(FreeNum, "  CheckType   = " & CheckType)
            FileClose(FreeNum)
        End If
        ' The USB key is tried when no check type is forced or USB is forced, and the remembered
        ' mode is USB or none. ProtectMode was just reset to NoProtection, so that part of the
        ' test never blocks here.
        If ChempakProtectionCheckType = protectmodeEnum.protectmodeNoProtection Or ChempakProtectionCheckType = protectmodeEnum.protectmodeUSBKey Then 'Check current setting first
            If (ChempakProtectionMode = protectmodeEnum.protectmodeUSBKey Or ChempakProtectionMode = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then
                LogIntoUSBKey(CheckType, aftHASPProdNumEnum.aftHASPProdNumChempakData, UsbKeyMessage, KeyStatus, KeyError, KeyType, State, Count, GetKeyInfo)
                If KeyStatus = cccheckEnum.cccheckTokenFound Then ProtectMode = protectmodeEnum.protectmodeUSBKey
            End If
        End If
        If ChempakProtectionCheckType = protectmodeEnum.protectmodeNoProtection Or ChempakProtectionCheckType = protectmodeEnum.protectmodeELicense Then 'Check current setting first
            ' The eLicense feature key is a level letter plus "10": "M10" normally and "S10" for a
            ' standalone eLicense. A present feature with a positive TXNID grants the library
            ' directly and replaces a USB result found just above.
            Dim level As String = "M"
            If elLicenseStandalone Then
                level = "S"
            End If
            Dim elChempakAllowed As Boolean = False
            If elFeatures.ContainsKey(level & "10") Then   '300X is not allowed for a node-locked eLicense
                If elFeatures.Item(level & "10").TXNID > 0 Then
                    ProtectMode = protectmodeEnum.protectmodeELicense
                    elChempakAllowed = True
                End If
            End If
            ' Without that feature, an eLicense checkout for the library product is tried. This
            ' happens only if the remembered mode allows an eLicense and no USB key was found.
            If Not elChempakAllowed Then
                If (ChempakProtectionMode = protectmodeEnum.protectmodeELicense Or ChempakProtectionMode = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then
                    If elMod.CheckELicense(CheckType, aftHASPProdNumEnum.aftHASPProdNumChempakData, elKeyMessage, elStatus) Then ProtectMode = protectmodeEnum.protectmodeELicense Else ProtectMode = protectmodeEnum.protectmodeNoProtection
                End If
            End If
        End If
        ' Seminar mode follows the application's ProtectionMode, not the library's. When the
        ' release number test passes, it replaces whatever mode was found above.
        If SeminarInstall = True And ProtectionMode = protectmodeEnum.protectmodeSeminar Then           '10/9/2014
            If CLong(AppRD, False) <= CLong(SemRD, False) Then ProtectMode = protectmodeEnum.protectmodeSeminar
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  CP ProType  = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        ' On a first check, a remembered mode or forced type that produced nothing is cleared and
        ' the search starts over. Both are NoProtection after clearing, so this branch cannot fire
        ' on the second pass, and the restart happens at most once.
        If (ChempakProtectionMode <> protectmodeEnum.protectmodeNoProtection Or ChempakProtectionCheckType <> protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection And CheckType = 0 Then  'Something is wrong so search for a token
            ChempakProtectionCheckType = protectmodeEnum.protectmodeNoProtection
            ChempakProtectionMode = protectmodeEnum.protectmodeNoProtection
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ***** Rechecking all protection types for Chempak Data *****")
                FileClose(FreeNum)
            End If
            GoTo StartOver
        End If
        ' On success the mode found is stored, so later calls start from it.
        If ProtectMode <> protectmodeEnum.protectmodeNoProtection Then
            ChempakProtectionMode = ProtectMode
            ChempakStatus = 1                           'Setting our own internal status
            ReturnMessage = ""
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  CP Chk Type = " & ChempakProtectionCheckType)
                Print(FreeNum, "  CP ProtMode = " & ProtectMode)
                PrintLine(FreeNum, "  CP Status   = " & ChempakStatus)
                FileClose(FreeNum)
            End If
        Else  'There was a problem getting a token, so return failiure message
            ' Failure text comes from the message variable that matches the application's
            ' ProtectionMode; a hardware key mode leaves the message empty.
            If ProtectionMode = protectmodeEnum.protectmodeHardwareKey Then
            ElseIf ProtectionMode = protectmodeEnum.protectmodeToken Then
                ReturnMessage = TokenMessage
            ElseIf ProtectionMode = protectmodeEnum.protectmodeNetworkKey Then
                ReturnMessage = WinKeyMessage
            ElseIf ProtectionMode = protectmodeEnum.protectmodeUSBKey Then
                ReturnMessage = UsbKeyMessage
            ElseIf ProtectionMode = protectmodeEnum.protectmodeELicense Then
                ReturnMessage = elKeyMessage
            End If
            ChempakStatus = 0                           'Setting our own internal status
        End If

        'Add current user to log file
        If EXE_Mode And LogUsersToFile And CheckType = 0 And ChempakProtectionMode <> protectmodeEnum.protectmodeNoProtection Then
            Call UserLog.AddCurrentUser(logfileTypeEnum.logfileChempak, State, Count)
        End If

    End Sub

    '10/13/2003
    Friend Sub CheckAppProtection(ByVal CheckType As Integer,
                                  ByRef ReturnMessage As String,
                                  ByRef TerminateOnError As Boolean,
                                  ByRef GetUSBKeyInfo As Boolean)

        ' Finds the application license and, on a startup check, copies it to the module and
        ' library modes. ReCheckProtectionOnTime passes CheckType 1. CheckType 0 truncates the
        ' debug log, can restart the search automatically and propagates the result, while
        ' CheckType 2 changes only the debug header. With TerminateOnError True, a failure leads
        ' to a diagnostic dialog and then either a new search or termination.
        Dim ErrorMessage As String
        Dim RetStatus As cccheckEnum
        Dim IgnoredNum As Integer
        Dim ErrorState As Integer
        Dim KeyError As Integer
        Dim KeyType As aftHASPKeyType
        Dim eLMessage As String
        Dim LicenseMessage As String
        Dim USBKeyMessage As String
        Dim State As Integer
        Dim DefaultProtectMode As protectmodeEnum
        Dim File As String                  '9/18/2017
        Dim Msg1 As String                  '8/31/2017
        Dim Ans As Integer                  '10/12/2017
        Dim FreeNum As Integer              '10/9/2014
        Dim ProductNum As aftHASPProdNumEnum        '11/3/2014
        Dim UnloadCancelled As Boolean

        ' In EXE_Mode runtime errors are skipped, so a failed file or key call leaves the
        ' variables it would have set as they were.
        If EXE_Mode Then On Error Resume Next

        ReturnMessage = ""
        'No points if they are not allowed to check out a license
        If ProtectionMode = protectmodeEnum.protectmodeHardwareKey Then Exit Sub

        '10/9/2014
        If DebugTokens = True And CheckType = 0 Then
            ' CheckType 0 opens Token.dbg for Output, which truncates it, so each startup check
            ' begins a fresh log; types 1 and 2 append to it.
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Output)
            PrintLine(FreeNum, "File Created: " & Now)
            PrintLine(FreeNum, "===== Initial Information =====")
            PrintLine(FreeNum, "  ProChk Type = " & ProtectionCheckType)
            PrintLine(FreeNum, "  Protect Mod = " & ProtectionMode)
            PrintLine(FreeNum, "  App Version = " & AppVersion)
            PrintLine(FreeNum, "  App Folder  = " & My.Application.Info.DirectoryPath)
            PrintLine(FreeNum, "  CheckType   = " & CheckType)
            FileClose(FreeNum)
        ElseIf DebugTokens = True And CheckType = 1 Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "Section Written: " & Now)
            FileClose(FreeNum)
        ElseIf DebugTokens = True And CheckType = 2 Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "Section Written: " & Now)
            PrintLine(FreeNum, "===== Initial Information =====")
            PrintLine(FreeNum, "  ProChk Type = " & ProtectionCheckType)
            PrintLine(FreeNum, "  Protect Mod = " & ProtectionMode)
            PrintLine(FreeNum, "  CheckType   = " & CheckType)
            FileClose(FreeNum)
        End If


        ' Non-EXE runs, demo builds and viewer builds are forced to Exempt, and the sub returns at
        ' once if the mode is already Exempt. A newly set Exempt skips the eLicense, USB and
        ' seminar steps and the restart test, so it falls straight through to the propagation
        ' step.
        If Not EXE_Mode OrElse DemoType > 0 OrElse ViewerVersion = True Then
            If ProtectionMode = protectmodeEnum.protectmodeExempt Then Exit Sub
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  Special Mode Check = True")
                FileClose(FreeNum)
            End If
            ProtectionMode = protectmodeEnum.protectmodeExempt
        End If

' StartOver is the target of the automatic restart and of the user-driven retries after an
' activation or a cancelled quit.
StartOver:
        If DebugTokens = True Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "  Starting to look for eLicense")
            FileClose(FreeNum)
        End If

        'Check to see if there is an eLicense           '10/9/2014
        If ProtectionCheckType = protectmodeEnum.protectmodeNoProtection Or ProtectionCheckType = protectmodeEnum.protectmodeELicense Then
            ' The eLicense step runs only while the mode is eLicense or none, so a USB or seminar
            ' mode from an earlier call is not replaced here.
            If ProtectionMode = protectmodeEnum.protectmodeELicense Or ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                ' A trial.dll in the application folder together with a trial file marks the
                ' eLicense as passive and the registration as valid. Later, in the error path,
                ' that registration flag keeps the user on the options dialog instead of the fresh
                ' activation form.
                If IO.File.Exists(My.Application.Info.DirectoryPath & "\trial.dll") And elTrialFileExists() Then
                    elIsPassive = True
                    elValidRegistrationFile = True
                End If
                ' After one successful eLicense checkout, CheckTokenOnlyAtStart makes CheckType 1
                ' calls skip both the eLicense and the USB steps, keeping the current mode without
                ' contacting the license source.
                If CheckTokenOnlyAtStart And CheckType = 1 Then
                    'Do nothing becuase we don't want to get a new license at this point
                ElseIf elMod.CheckELicense(CheckType, aftHASPProdNumEnum.aftHASPProdNumArrow, eLMessage, ErrorMessage) Then
                    ProtectionMode = protectmodeEnum.protectmodeELicense
                    CheckTokenOnlyAtStart = True
                Else
                    ' A failed checkout calls elEnd and resets the mode to NoProtection, which
                    ' lets the USB step below run.
                    elEnd()
                    ProtectionMode = protectmodeEnum.protectmodeNoProtection
                End If
            End If
        End If

        If DebugTokens = True Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "  Starting to look for USB Key")
            FileClose(FreeNum)
        End If
        'Check to see if there is a USB key      '10/9/2014
        If ProtectionCheckType = protectmodeEnum.protectmodeNoProtection Or ProtectionCheckType = protectmodeEnum.protectmodeUSBKey Then 'Check current setting first
            If ProtectionMode = protectmodeEnum.protectmodeUSBKey Or ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                If CheckTokenOnlyAtStart = True And CheckType = 1 Then
                    'Do nothing becuase we don't want to get a new license at this point
                Else
                    ' The USB lookup needs the key interop DLL. If the DLL is missing, RetStatus
                    ' keeps its zero default (cccheckNoDLLFile) on the first pass, and the mode
                    ' becomes NoProtection.
                    File = "Interop.AKSHASP.dll"
                    If FileExists(BuildFilePath(File, 1)) = False Then
                        If DebugTokens = True Then
                            FreeNum = FreeFile()
                            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                            PrintLine(FreeNum, "  File Not Found: Interop.AKSHASP.dll")
                            FileClose(FreeNum)
                        End If

                    Else
                        If DebugTokens Then
                            FreeNum = FreeFile()
                            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                            PrintLine(FreeNum, "  File OK: Interop.AKSHASP.dll " & IO.File.GetCreationTime(BuildFilePath("Interop.AKSHASP.dll", 1)))
                            FileClose(FreeNum)
                        End If
                        ProductNum = aftHASPProdNumEnum.aftHASPProdNumArrow
                        Call LogIntoUSBKey(CheckType, ProductNum, USBKeyMessage, RetStatus, KeyError, KeyType, ErrorState, IgnoredNum, GetUSBKeyInfo)
                    End If
                    If RetStatus = cccheckEnum.cccheckTokenFound Then ProtectionMode = protectmodeEnum.protectmodeUSBKey Else ProtectionMode = protectmodeEnum.protectmodeNoProtection
                End If
            End If
        End If

        'Check to see if we are running in Seminar mode              '10/6/2016
        If SeminarInstall = True And ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
            If CLong(AppRD, False) <= CLong(SemRD, False) Then
                ' Seminar is accepted only when SemRD is at least AppRD and less than 10000 above
                ' it. Example: AppRD 1000 with SemRD 5000 passes, while SemRD 12000 is 11000 above
                ' and fails. The folder path must also contain "RENVEVIA SEMINAR" in upper case,
                ' unless seminar is the configured check type.
                If CLong(SemRD, False) - CLong(AppRD, False) < 10000 Then   '1/2/2018 Verify we are using the seminar version ID by check for reasonable difference between the version dates
                    'Verify not in seminar mode by checking for application folder name containing the word "SEMINAR" and not 'QA "NEW"
                    If (ToUpperAFT(My.Application.Info.DirectoryPath).IndexOf("RENVEVIA SEMINAR") >= 0) Or (ProtectionCheckType = protectmodeEnum.protectmodeSeminar) Then
                        ProtectionMode = protectmodeEnum.protectmodeSeminar
                    End If
                End If
            End If

            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  Seminar Intstall = True")
                PrintLine(FreeNum, "  Seminar RD = " & SemRD)
                PrintLine(FreeNum, "  Protection Mode = " & ProtectionMode)
                FileClose(FreeNum)
            End If
        End If
        ' On a startup check, a forced ProtectionCheckType that found nothing is cleared and the
        ' search restarts. The cleared type cannot match this test again, so the automatic restart
        ' happens at most once.
        If ProtectionMode = protectmodeEnum.protectmodeNoProtection And ProtectionCheckType <> protectmodeEnum.protectmodeNoProtection And CheckType = 0 Then  'Something is wrong so search for a token
            ProtectionCheckType = protectmodeEnum.protectmodeNoProtection
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ***** Rechecking all protection types *****")
                FileClose(FreeNum)
            End If
            GoTo StartOver
        Else
            ' Only the startup check propagates its result. The module modes take the application
            ' mode as their starting point, the library mode does too unless it has its own check
            ' type, and a USB key's type is kept in AppKeyType.
            If CheckType = 0 Then
                ProtectionModeGSC = ProtectionMode
                ProtectionModeXTS = ProtectionMode
                ProtectionModeSSL = ProtectionMode
                ProtectionModeAPS = ProtectionMode
                ProtectionModeANS = ProtectionMode
                If ChempakProtectionCheckType = protectmodeEnum.protectmodeNoProtection Then ChempakProtectionMode = ProtectionMode
                If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then AppKeyType = KeyType
            End If
            ' A failure builds a message from the status of this check and from the protection
            ' mode recorded in the INI file for the last run. State first selects the default
            ' option: 0 for USB, 1 for eLicense and 2 for anything else.
            If ProtectionMode = protectmodeEnum.protectmodeNoProtection And TerminateOnError = True Then
                DefaultProtectMode = Get_INI_LastProtection(logfileTypeEnum.logfileApp)
                LicenseMessage = "There was an error obtaining a license for " & AFTAppNameVer & " (" & GetAppVersionString(9) & ")." & vbCrLf & vbCrLf
                If RetStatus = cccheckEnum.cccheckExceededUsers Then
                    LicenseMessage = LicenseMessage & "A key could be found but all licenses may be in use." & vbCrLf & vbCrLf
                ElseIf RetStatus = cccheckEnum.cccheckWrongVersion Then
                    LicenseMessage = LicenseMessage & "A key could be found but it is for a previous version." & vbCrLf & vbCrLf

                End If
                Select Case DefaultProtectMode
                    Case protectmodeEnum.protectmodeUSBKey
                        State = 0
                        ' A stored key type of 0 is reported as a stand-alone key, and any value
                        ' other than -1 or 0 as a network key.
                        Dim LocalKeyType As aftHASPKeyType = Get_INI_LastKeyType()
                        If LocalKeyType = -1 Then  'Older software
                            LicenseMessage = LicenseMessage & "A USB key was used the last time " & AFTAppName & " was accessed"
                        ElseIf LocalKeyType = 0 Then
                            LicenseMessage = LicenseMessage & "A Stand-alone USB key was used the last time " & AFTAppName & " was accessed"
                        Else
                            LicenseMessage = LicenseMessage & "A Network USB key was used the last time " & AFTAppName & " was accessed"
                        End If
                        ' KeyError 1 or 2 means no key was found, 3 means no license on the key
                        ' and 4 an older version; any other value, including 0, is shown as a
                        ' number.
                        If KeyError = 1 Or KeyError = 2 Then
                            LicenseMessage = LicenseMessage & " but a USB key could not be found this time."
                        ElseIf KeyError = 3 Then
                            LicenseMessage = LicenseMessage & " but a license is not available on the key at this time."
                        ElseIf KeyError = 4 Then
                            LicenseMessage = LicenseMessage & " but the license on the key is for a previous version of the application."
                        Else
                            LicenseMessage = LicenseMessage & " (Error = " & ToSTR(KeyError) & ")."
                        End If
                    Case protectmodeEnum.protectmodeELicense
                        State = 1
                        LicenseMessage = LicenseMessage & "A cloud elicense was used the last time " &
                                    AFTAppName & " was accessed.  "
                        LicenseMessage = LicenseMessage & "eLicense Status: " & vbCrLf & ErrorMessage & vbCrLf
                    Case Else
                        State = 2
                End Select
                LicenseMessage = LicenseMessage & " You may be able to get more information about the problem." & vbCrLf & vbCrLf & "What would you like to do?"
                Dim GoToRefreshLicenseLocation As Boolean = False
                ' Nothing compared with an enum is its zero value. When no mode is set, no USB key
                ' was used last time and no valid registration file exists, the user goes straight
                ' to the activation form instead of the options dialog. Confirming that form
                ' restarts the search.
                If ProtectionMode = Nothing Then    'No key found to query on
                    If DefaultProtectMode = protectmodeEnum.protectmodeUSBKey OrElse elValidRegistrationFile Then

                    Else
                        GoToRefreshLicenseLocation = True
                    End If
                End If
                Dim LocalQuestion As General_RadioButtons_Form
                LocalQuestion = New General_RadioButtons_Form
                If GoToRefreshLicenseLocation Then
                    Dim elmanager As eLManager = New eLManager
                    elmanager.FormUsage = eLManager.FormUsageEnum.ActivateFresh
                    elmanager.USBKeyTypeLocal = KeyType
                    If elmanager.ShowDialog = DialogResult.OK Then
                        GoTo StartOver
                    End If
                Else
                    ' NumOptions is the index of the last option, "Just quit": the form gets
                    ' NumOptions + 1 options, and OptChosen 0 and 1 select the first two.
                    ' Cancelling the dialog is treated as choosing quit.
                    Dim NumOptions As Integer
                    With LocalQuestion
                        .Text = "License Error"
                        .LBL_GeneralOptions.Text = LicenseMessage
                        NumOptions = 2
                        .NumOptions = NumOptions + 1
                        .ShowInTaskbar = True
                        .OPT_GeneralOptions_Option1.Text = "View additional USB key information"
                        .OPT_GeneralOptions_Option2.Text = "View eLicense information"
                        .OPT_GeneralOptions_Option3.Text = "Just quit"
                        Select Case State
                            Case 0
                                .OPT_GeneralOptions_Option1.Checked = True
                            Case 1
                                .OPT_GeneralOptions_Option2.Checked = True
                            Case Else
                                .OPT_GeneralOptions_Option3.Checked = True
                        End Select
                        .ShowRemember = False
                        .ShowHelp = False
                        .Activate()
                        Dim RetVal As System.Windows.Forms.DialogResult = .ShowDialog()
                        If RetVal <> System.Windows.Forms.DialogResult.OK Then
                            State = NumOptions
                            Call ShowMessage(AFTAppName & " will now shut down.", , MsgBoxStyle.Critical)
                        Else
                            State = .OptChosen
                        End If
                    End With
                    LocalQuestion = Nothing
                    If State = NumOptions Then
                    ElseIf State = 0 Then
                        If FormGlobalMesssage IsNot Nothing Then
                            FormGlobalMesssage.LBL_Info.Text = "Performing USB key diagnostics. Please wait."
                            FormGlobalMesssage.LBL_Info.ForeColor = System.Drawing.Color.Blue
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        ProductNum = aftHASPProdNumEnum.aftHASPProdNumArrow
                        Call ShowUSBKeyDiag(ProductNum, KeyType)            '11/3/2014
                    ElseIf State = 1 Then
                        If Not elValidRegistrationFile Then
                            Msg1 = "Registration file not found or invalid.  Do you want to try to activate the eLicense?"
                            ' 4 and 6 are the VB MsgBox values for Yes/No buttons and the Yes
                            ' result. Only Yes opens the activation form, and a successful
                            ' activation restarts the search.
                            Ans = ShowMessage(Msg1, 4, MsgBoxStyle.Exclamation)   '10/12/2017
                            If Ans = 6 Then
                                Dim activator As eLManager = New eLManager
                                activator.FormUsage = eLManager.FormUsageEnum.Activate
                                If activator.ShowDialog() = DialogResult.OK Then
                                    GoTo StartOver
                                End If
                            Else
                                ' ShowMoreInfo lists the eLicense message and then announces the
                                ' shutdown itself.
                                Call ShowMoreInfo(5, eLMessage)    '10/13/2017
                            End If
                        Else
                            Call ShowMoreInfo(5, eLMessage)    '10/13/2017
                        End If
                    End If
                End If

                ' Every path that did not restart ends here, where Quit is passed whether
                ' AllJctTypeObj is Nothing. A cancelled quit restarts the whole license search;
                ' otherwise End terminates the process at once.
                Call Workspace_Mod.Quit(UnloadCancelled, AllJctTypeObj Is Nothing)

                'Recall the function if the user decided not to quit
                If UnloadCancelled Then GoTo StartOver
                End
            End If
        End If

        ' AppProtectionID takes the eighth output of LogIntoUSBKey, or elLicenseCode when an
        ' eLicense is in use.
        AppProtectionID = IgnoredNum
        If ProtectionMode = protectmodeEnum.protectmodeELicense Then AppProtectionID = elLicenseCode
        'Add current user to log file
        If EXE_Mode And LogUsersToFile And CheckType = 0 And ProtectionMode <> protectmodeEnum.protectmodeNoProtection Then
            Call UserLog.AddCurrentUser(logfileTypeEnum.logfileApp, ErrorState, IgnoredNum)
        End If

    End Sub

    '10/13/2003
    Friend Sub CheckXTSProtection(ByVal CheckType As Integer,
                                  ByRef ReturnMessage As String,
                                  Optional ByRef ShowMessage As Boolean = True,
                                  Optional ByRef GetUSBKeyInfo As Boolean = True)

        ' Finds the license for one add-on module, here XTS. The GSC, APS and ANS routines below
        ' follow the same steps with their own product number, globals and log file. ReturnMessage
        ' is only cleared, and errors are skipped in EXE_Mode.
        If EXE_Mode Then On Error Resume Next
        Dim RetStatus As cccheckEnum
        Dim KeyError As Integer
        Dim KeyType As aftHASPKeyType
        Dim USBKeyMessage As String
        Dim eLMessage As String
        Dim elStatus As String
        Dim ProtectMode As protectmodeEnum
        Dim State As Integer
        Dim Count As Integer
        Dim FreeNum As Integer

' StartOver clears the local result, so the remembered module mode is what differs between the
' first and the second pass.
StartOver:
        ReturnMessage = ""
        ProtectMode = protectmodeEnum.protectmodeNoProtection

        'Check to see if there is an eLicense           '10/13/2017
        If (ProtectionModeXTS = protectmodeEnum.protectmodeELicense Or ProtectionModeXTS = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then
            If elMod.CheckELicense(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroXTS, eLMessage, elStatus) Then ProtectMode = protectmodeEnum.protectmodeELicense Else ProtectMode = protectmodeEnum.protectmodeNoProtection
        End If

        'Check to see if there is a USB key
        If (ProtectionModeXTS = protectmodeEnum.protectmodeUSBKey Or ProtectionModeXTS = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Check current setting first
            Call LogIntoUSBKey(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroXTS, USBKeyMessage, RetStatus, KeyError, KeyType, State, Count, GetUSBKeyInfo)
            If RetStatus = cccheckEnum.cccheckTokenFound Then ProtectMode = protectmodeEnum.protectmodeUSBKey
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  USBKeyStatus= " & RetStatus)
                PrintLine(FreeNum, "  USBKeyError = " & KeyError)
                PrintLine(FreeNum, "  ProtectMode = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If

        'Check to see if we are running in Seminar mode             '10/13/2017
        If SeminarInstall = True And ProtectionMode = protectmodeEnum.protectmodeSeminar Then 'Check current setting first
            If CLong(AppRD, False) <= CLong(SemRD, False) Then
                ProtectMode = protectmodeEnum.protectmodeSeminar
            End If
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  XTS ProType = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        ' A remembered mode that now yields nothing is cleared and the search restarts; unlike the
        ' application check, this also happens on CheckType 1 and 2 calls. The cleared mode makes
        ' the test false on the second pass, so there is at most one restart.
        If ProtectionModeXTS <> protectmodeEnum.protectmodeNoProtection And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Something is wrong so search for a token
            ProtectionModeXTS = protectmodeEnum.protectmodeNoProtection
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ***** Rechecking all protection types for XTS *****")
                FileClose(FreeNum)
            End If
            GoTo StartOver
        Else
            ' A failure with any check type marks the module NotAvailable and disabled.
            If ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Not allowed. Need to bail out
                XTSTotkenState = copyproStateEnum.copyproStateNotAvailable
                XTSEnabled = False
                If ShowMessage Then
                    'Let the calling routine handle this.
                End If
            Else
                ' Success with CheckType 0 checks the module out and enables it. CheckType 2 only
                ' records NotCheckedOut, and CheckType 1 leaves the state and flag as they were.
                ' In every success the mode found becomes the remembered mode.
                If CheckType = 0 Then   '10/13/2017
                    XTSTotkenState = copyproStateEnum.copyproStateCheckedOut
                    XTSEnabled = True
                ElseIf CheckType = 2 Then
                    XTSTotkenState = copyproStateEnum.copyproStateNotCheckedOut
                End If
                ProtectionModeXTS = ProtectMode
            End If
        End If
        If DebugTokens = True And ProtectMode <> protectmodeEnum.protectmodeHardwareKey Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "  XTSTokenSt  = " & XTSTotkenState)
            PrintLine(FreeNum, "  XTSEnabled  = " & XTSEnabled)
            FileClose(FreeNum)
        End If
        'Add current user to log file
        If EXE_Mode = True And LogUsersToFile = True And CheckType = 0 And ProtectMode <> protectmodeEnum.protectmodeNoProtection Then Call UserLog.AddCurrentUser(logfileTypeEnum.logfileXTS, State, Count)

    End Sub

    '10/13/2003
    Friend Sub CheckGSCProtection(ByVal CheckType As Integer,
                                  ByRef ReturnMessage As String,
                                  Optional ByRef ShowMessage As Boolean = True,
                                  Optional ByRef GetUSBKeyInfo As Boolean = True)

        ' Same flow as CheckXTSProtection, with the GSC product number; the result goes to
        ' GSCTotkenState, GSCEnabled and ProtectionModeGSC.
        If EXE_Mode Then On Error Resume Next
        Dim RetStatus As cccheckEnum
        Dim KeyError As Integer
        Dim KeyType As aftHASPKeyType
        Dim USBKeyMessage As String
        Dim eLMessage As String
        Dim elStatus As String
        Dim ProtectMode As protectmodeEnum
        Dim State As Integer
        Dim Count As Integer
        Dim FreeNum As Integer

StartOver:
        ReturnMessage = ""
        ProtectMode = protectmodeEnum.protectmodeNoProtection

        'Check to see if there is an eLicense           '10/13/2017
        If (ProtectionModeGSC = protectmodeEnum.protectmodeELicense Or ProtectionModeGSC = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then
            If elMod.CheckELicense(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroGSC, eLMessage, elStatus) Then ProtectMode = protectmodeEnum.protectmodeELicense Else ProtectMode = protectmodeEnum.protectmodeNoProtection
        End If

        ' Reached after a failed eLicense checkout or when the remembered mode is USB. The key
        ' state and count it returns are reused by the user log at the end.
        If (ProtectionModeGSC = protectmodeEnum.protectmodeUSBKey Or ProtectionModeGSC = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Check current setting first
            Call LogIntoUSBKey(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroGSC, USBKeyMessage, RetStatus, KeyError, KeyType, State, Count, GetUSBKeyInfo)
            If RetStatus = cccheckEnum.cccheckTokenFound Then ProtectMode = protectmodeEnum.protectmodeUSBKey
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  USBKeyStatus= " & RetStatus)
                PrintLine(FreeNum, "  USBKeyError = " & KeyError)
                PrintLine(FreeNum, "  ProtectMode = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        If SeminarInstall = True And ProtectionMode = protectmodeEnum.protectmodeSeminar Then 'Check current setting first
            If CLong(AppRD, False) <= CLong(SemRD, False) Then
                ProtectMode = protectmodeEnum.protectmodeSeminar
            End If
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  GSC ProType = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        If ProtectionModeGSC <> protectmodeEnum.protectmodeNoProtection And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Something is wrong so search for a token
            ProtectionModeGSC = protectmodeEnum.protectmodeNoProtection
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ***** Rechecking all protection types for GSC *****")
                FileClose(FreeNum)
            End If
            GoTo StartOver
        Else
            If ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Not allowed. Need to bail out
                GSCTotkenState = copyproStateEnum.copyproStateNotAvailable
                GSCEnabled = False
                If ShowMessage Then
                    'Let the calling routine handle this.
                End If
            Else
                ' FindValidModuleProtection calls this with CheckType 2 and
                ' ReCheckProtectionOnTime with CheckType 1, so neither of those calls checks the
                ' module out or enables it.
                If CheckType = 0 Then   '10/13/2017
                    GSCTotkenState = copyproStateEnum.copyproStateCheckedOut
                    GSCEnabled = True
                ElseIf CheckType = 2 Then
                    GSCTotkenState = copyproStateEnum.copyproStateNotCheckedOut
                End If
                ProtectionModeGSC = ProtectMode
            End If
        End If
        If DebugTokens = True And ProtectMode <> protectmodeEnum.protectmodeHardwareKey Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "  GSCTokenSt  = " & GSCTotkenState)
            PrintLine(FreeNum, "  GSCEnabled  = " & GSCEnabled)
            FileClose(FreeNum)
        End If
        'Add current user to log file
        If EXE_Mode = True And LogUsersToFile = True And CheckType = 0 And ProtectMode <> protectmodeEnum.protectmodeNoProtection Then Call UserLog.AddCurrentUser(logfileTypeEnum.logfileGSC, State, Count)

    End Sub

    Friend Sub CheckAPSProtection(ByVal CheckType As Integer,
                                  ByRef ReturnMessage As String,
                                  Optional ByRef ShowMessage As Boolean = True,
                                  Optional ByRef GetUSBKeyInfo As Boolean = True)

        ' Same flow as CheckXTSProtection, with the APS product number; the result goes to
        ' APSTotkenState, APSEnabled and ProtectionModeAPS.
        If EXE_Mode Then On Error Resume Next
        Dim RetStatus As cccheckEnum
        Dim KeyError As Integer
        Dim KeyType As aftHASPKeyType
        Dim USBKeyMessage As String
        Dim eLMessage As String
        Dim elStatus As String
        Dim ProtectMode As protectmodeEnum
        Dim State As Integer
        Dim Count As Integer
        Dim FreeNum As Integer

StartOver:
        ReturnMessage = ""
        ProtectMode = protectmodeEnum.protectmodeNoProtection

        'Check to see if there is an eLicense          '10/13/2017
        If (ProtectionModeAPS = protectmodeEnum.protectmodeELicense Or ProtectionModeAPS = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then
            If elMod.CheckELicense(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroAPS, eLMessage, elStatus) Then ProtectMode = protectmodeEnum.protectmodeELicense Else ProtectMode = protectmodeEnum.protectmodeNoProtection
        End If

        If (ProtectionModeAPS = protectmodeEnum.protectmodeUSBKey Or ProtectionModeAPS = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Check current setting first
            Call LogIntoUSBKey(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroAPS, USBKeyMessage, RetStatus, KeyError, KeyType, State, Count, GetUSBKeyInfo)
            If RetStatus = cccheckEnum.cccheckTokenFound Then ProtectMode = protectmodeEnum.protectmodeUSBKey
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  USBKeyStatus= " & RetStatus)
                PrintLine(FreeNum, "  USBKeyError = " & KeyError)
                PrintLine(FreeNum, "  ProtectMode = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        If SeminarInstall = True And ProtectionMode = protectmodeEnum.protectmodeSeminar Then 'Check current setting first
            If CLong(AppRD, False) <= CLong(SemRD, False) Then
                ProtectMode = protectmodeEnum.protectmodeSeminar
            End If
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  APS ProType = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        If ProtectionModeAPS <> protectmodeEnum.protectmodeNoProtection And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Something is wrong so search for a token
            ProtectionModeAPS = protectmodeEnum.protectmodeNoProtection
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ***** Rechecking all protection types for APS *****")
                FileClose(FreeNum)
            End If
            GoTo StartOver
        Else
            ' A failed probe from FindValidModuleProtection also lands here, so probing with
            ' CheckType 2 can disable a module that was enabled before.
            If ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Not allowed. Need to bail out
                APSTotkenState = copyproStateEnum.copyproStateNotAvailable
                APSEnabled = False
                If ShowMessage Then
                    'Let the calling routine handle this.
                End If
            Else
                If CheckType = 0 Then   '10/13/2017
                    APSTotkenState = copyproStateEnum.copyproStateCheckedOut
                    APSEnabled = True
                ElseIf CheckType = 2 Then
                    APSTotkenState = copyproStateEnum.copyproStateNotCheckedOut
                End If
                ProtectionModeAPS = ProtectMode
            End If
        End If
        If DebugTokens = True And ProtectMode <> protectmodeEnum.protectmodeHardwareKey Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "  APSTokenSt  = " & APSTotkenState)
            PrintLine(FreeNum, "  APSEnabled  = " & APSEnabled)
            FileClose(FreeNum)
        End If
        'Add current user to log file
        If EXE_Mode = True And LogUsersToFile = True And CheckType = 0 And ProtectMode <> protectmodeEnum.protectmodeNoProtection Then Call UserLog.AddCurrentUser(logfileTypeEnum.logfileAPS, State, Count)

    End Sub

    Friend Sub CheckANSProtection(ByVal CheckType As Integer,
                                  ByRef ReturnMessage As String,
                                  Optional ByRef ShowMessage As Boolean = True,
                                  Optional ByRef GetUSBKeyInfo As Boolean = True)

        ' Same flow as CheckXTSProtection, with the ANS product number; the result goes to
        ' ANSTotkenState, ANSEnabled and ProtectionModeANS.
        If EXE_Mode Then On Error Resume Next
        Dim RetStatus As cccheckEnum
        Dim KeyError As Integer
        Dim KeyType As aftHASPKeyType
        Dim USBKeyMessage As String
        Dim eLMessage As String
        Dim elStatus As String
        Dim ProtectMode As protectmodeEnum
        Dim State As Integer
        Dim Count As Integer
        Dim FreeNum As Integer

StartOver:
        ReturnMessage = ""
        ProtectMode = protectmodeEnum.protectmodeNoProtection

        'Check to see if there is an eLicense          '10/13/2017
        If (ProtectionModeANS = protectmodeEnum.protectmodeELicense Or ProtectionModeANS = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then
            If elMod.CheckELicense(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroANS, eLMessage, elStatus) Then ProtectMode = protectmodeEnum.protectmodeELicense Else ProtectMode = protectmodeEnum.protectmodeNoProtection
        End If

        If (ProtectionModeANS = protectmodeEnum.protectmodeUSBKey Or ProtectionModeANS = protectmodeEnum.protectmodeNoProtection) And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Check current setting first
            Call LogIntoUSBKey(CheckType, aftHASPProdNumEnum.aftHASPProdNumAroANS, USBKeyMessage, RetStatus, KeyError, KeyType, State, Count, GetUSBKeyInfo)
            If RetStatus = cccheckEnum.cccheckTokenFound Then ProtectMode = protectmodeEnum.protectmodeUSBKey
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  USBKeyStatus= " & RetStatus)
                PrintLine(FreeNum, "  USBKeyError = " & KeyError)
                PrintLine(FreeNum, "  ProtectMode = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        If SeminarInstall = True And ProtectionMode = protectmodeEnum.protectmodeSeminar Then 'Check current setting first
            If CLong(AppRD, False) <= CLong(SemRD, False) Then
                ProtectMode = protectmodeEnum.protectmodeSeminar
            End If
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ANS ProType = " & ProtectMode)
                FileClose(FreeNum)
            End If
        End If
        If ProtectionModeANS <> protectmodeEnum.protectmodeNoProtection And ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Something is wrong so search for a token
            ProtectionModeANS = protectmodeEnum.protectmodeNoProtection
            If DebugTokens = True Then
                FreeNum = FreeFile()
                FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
                PrintLine(FreeNum, "  ***** Rechecking all protection types for ANS *****")
                FileClose(FreeNum)
            End If
            GoTo StartOver
        Else

            If ProtectMode = protectmodeEnum.protectmodeNoProtection Then  'Not allowed. Need to bail out
                ANSTotkenState = copyproStateEnum.copyproStateNotAvailable
                ANSEnabled = False
                If ShowMessage Then
                    'Let the calling routine handle this.
                End If
            Else
                If CheckType = 0 Then   '10/13/2017
                    ANSTotkenState = copyproStateEnum.copyproStateCheckedOut
                    ANSEnabled = True
                ElseIf CheckType = 2 Then
                    ANSTotkenState = copyproStateEnum.copyproStateNotCheckedOut
                End If
                ProtectionModeANS = ProtectMode
            End If
        End If
        If DebugTokens = True And ProtectMode <> protectmodeEnum.protectmodeHardwareKey Then
            FreeNum = FreeFile()
            FileOpen(FreeNum, BuildFilePath("Token.dbg", FileTypeEnum.FileTypeDebug), OpenMode.Append)
            PrintLine(FreeNum, "  ANSTokenSt  = " & ANSTotkenState)
            PrintLine(FreeNum, "  ANSEnabled  = " & ANSEnabled)
            FileClose(FreeNum)
        End If
        'Add current user to log file
        If EXE_Mode = True And LogUsersToFile = True And CheckType = 0 And ProtectMode <> protectmodeEnum.protectmodeNoProtection Then Call UserLog.AddCurrentUser(logfileTypeEnum.logfileANS, State, Count)

    End Sub

    'This invalidates the bypass file so it does not accumulate information
    Private Sub InvalidateBypassFile(ByRef FileName As String)
        ' Rewrites the first line of a bypass file. The line is decrypted and cut at the third
        ' "|", then "00000000|" and a fresh six-digit checksum are appended, and the result is
        ' encrypted back over the file.
        Dim FreeNum As Integer
        Dim Counter As Integer
        Dim inString As String
        Dim outString As String
        Dim CheckSum As Integer
        Dim tempPos As Integer
        FreeNum = FreeFile()
        FileOpen(FreeNum, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ' An open error recorded in Err is taken to mean there is no bypass file, and the sub
        ' closes the number and returns without writing.
        If Err.Number <> 0 Then
            Err.Clear()
            FileClose(FreeNum)
            'Silently exit becuase there is no bypass file
            Exit Sub
        Else
            ' Only the first line is read, and reopening for Output later replaces the whole file
            ' with the single rebuilt line.
            inString = LineInput(FreeNum)
            FileClose(FreeNum)
            'Decrypt the line
            outString = Encryption.Crypt("D", Encryption.GetKey(2), inString)
            'Strip off the end of the line and add some zeros
            tempPos = GetPosOfNthCharacter(outString, "|", 3)
            ' When GetPosOfNthCharacter finds no third "|" (-1) or returns a position past the
            ' end, the whole decrypted line is kept.
            If tempPos = -1 Or tempPos > outString.Length Then tempPos = outString.Length
            inString = outString.Substring(0, tempPos)
            inString = inString & "00000000|"
            ' The checksum is the sum of AFTtoAsc over every character, including the appended
            ' zeros and "|", written as six digits; this is the layout CheckBypassString verifies.
            ' Example: a sum of 1234 is appended as "001234". A sum above 999999 gives seven
            ' digits, and CheckBypassString, which reads only the last six, would then not match.
            CheckSum = 0
            For Counter = 0 To inString.Length - 1
                CheckSum = CheckSum + AFTtoAsc(inString.Substring(Counter, 1))
            Next Counter
            inString = inString & Format(CheckSum, "000000")
            'Now encrypt it
            outString = Encryption.Crypt("E", Encryption.GetKey(2), inString)
            'Save it off
            FreeNum = FreeFile()
            FileOpen(FreeNum, FileName, OpenMode.Output)
            PrintLine(FreeNum, outString)
            FileClose(FreeNum)
        End If
    End Sub

    Private Sub ShowMoreInfo(ByRef InfoType As Integer,
                             ByRef TokenMessage As String)

        ' Shows a diagnostic list built from TokenMessage, titled by InfoType 1 to 5; any other
        ' type gets an undefined title and no list. Help opens the eLicense page for type 5 and
        ' the USB key page for type 4, and other types hide the button. After the dialog closes,
        ' it always announces the shutdown, which the caller's Quit then carries out.
        Dim InfoClass As New General_Info_Form
        With InfoClass
            .HelpTopic = -1
            .LBL_Header.Text = ""
            'The token messages should alreadt be customer friendly and 
            '   displayed, so we should not have to do this.  However,
            '   it is a place where we could split out messages for specific
            '   cases.
            Select Case InfoType
                Case 1
                    .Text = "Token Diagnostics"
                    AddStringArrayToListBox(.LST_Info, TokenMessage, True)
                Case 2
                    .Text = "CrypKey Diagnostics"
                    AddStringArrayToListBox(.LST_Info, TokenMessage, True)
                Case 3
                    .Text = "Parallel Port Hardware Key Diagnostics"
                    AddStringArrayToListBox(.LST_Info, TokenMessage, True)
                Case 4
                    .Text = "Network Hardware Key Diagnostics"
                    AddStringArrayToListBox(.LST_Info, TokenMessage, True)
                Case 5
                    .Text = "eLicense Diagnostics"
                    AddStringArrayToListBox(.LST_Info, TokenMessage, True)
                Case Else
                    .Text = "Undefined Info Type"
            End Select
            Select Case InfoType
                Case 5
                    AddHandler .BTN_Help.Click, AddressOf BTN_Help_eLicense_Click
                Case 4
                    AddHandler .BTN_Help.Click, AddressOf BTN_Help_USB_Click
                Case Else
                    .HideHelp()
            End Select
            .ShowData(0, 0, True)
        End With
        InfoClass.ShowDialog()
        Call ShowMessage(AFTAppName & " will now shut down.", , MsgBoxStyle.Critical)

    End Sub

    '10/13/2017
    Private Sub BTN_Help_eLicense_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            ' Opens the eLicense FAQ page with the system's default handler. Any failure, such as
            ' a missing handler, is swallowed, so the info dialog stays usable.
            System.Diagnostics.Process.Start("https://docs.example/documentation/eLicenseFAQs.htm")
        Catch ex As Exception
        End Try

    End Sub

    '10/13/2017
    Private Sub BTN_Help_USB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            ' Opens the USB key FAQ page the same way, also swallowing any failure.
            System.Diagnostics.Process.Start("https://docs.example/documentation/USBKeyFAQs.htm")
        Catch ex As Exception
        End Try

    End Sub

    Public Function CheckBypassString(ByVal ReadString As String) As Integer

        Dim Counter As Integer
        Dim CheckSum As Integer
        Dim ReadSum As Integer
        ' Returns -1 (True in VB) when the last six characters, read with Val, equal the sum of
        ' AFTtoAsc over all earlier characters and that sum is positive; otherwise returns 0.
        ' Nothing, empty strings and strings of six characters or fewer return 0 at once. Example:
        ' in a 10-character string, characters 0 to 3 are summed and characters 4 to 9 hold the
        ' stored sum. A non-numeric tail reads as 0 and fails the positive test.
        If String.IsNullOrEmpty(ReadString) Then Return 0
        If ReadString.Length <= 6 Then Return 0
        ReadSum = CInt(Val(ReadString.Substring(ReadString.Length - 6)))
        For Counter = 0 To ReadString.Length - 7
            CheckSum = CheckSum + AFTtoAsc(ReadString.Substring(Counter, 1))
        Next Counter
        If ReadSum = CheckSum And ReadSum > 0 Then Return -1
        Return 0

    End Function

    '2/9/1999
    Public Function AddBytes(ByRef Hi As String,
                             ByRef Lo As String) As Integer

        Dim TempValue As Integer
        Dim LowNum As Integer
        Dim HiNum As Integer
        ' Combines a high and a low character into a signed 16-bit value from their AFTtoAsc
        ' codes. With the high bit clear the value is 256 * Hi + Lo; for example, 18 and 52 give
        ' 4660. With the high bit set, the bit is removed and 32768 subtracted, as in two's
        ' complement: 255 and 255 give 127 * 256 + 255 - 32768 = -1, and 128 with 0 gives -32768.
        LowNum = AFTtoAsc(Lo)
        HiNum = AFTtoAsc(Hi)
        If HiNum > 127 Then             '6/14/1999
            HiNum = HiNum And 127       'Take off the high-order bit
            TempValue = HiNum * 256 + LowNum
            TempValue = TempValue - (32768)     'This may have to be changed for Windows copy protection
        Else
            TempValue = 256 * HiNum + LowNum
        End If
        Return TempValue

    End Function

    Public Function GetProdFeature(ByRef Feature As Integer) As Integer

        Dim LocalFeature As String
        ' 3/23/2009
        LocalFeature = ToSTR(Feature)                     'Changed to use feature number - last two digits.
        If LocalFeature.Length >= 2 Then LocalFeature = LocalFeature.Substring(LocalFeature.Length - 2)
        Return CInt(Val(LocalFeature))

    End Function

    '3/23/2009
    Public Function GetProdVer(ByRef Feature As Integer) As Single      'This function is currently hard-coded because the version number is not read from the HASP library
        Dim Version As Integer
        ' Feature numbers below 10 always give 2. Otherwise the hundreds and above become tenths:
        ' 3012 \ 100 = 30, giving 3.000001, while 10 to 99 give 0.000001.
        If Feature < 10 Then
            Return 2
        Else
            Version = Feature \ 100
        End If
        Return 0.1 * Version + 0.000001
    End Function

    Public Function WrongTokenText(Optional ByRef IsChempakToken As Boolean = False, Optional ByRef ModuleName As String = "") As String
        ' 7/26/2010    (The function allows us to produce a custom message when a wrong token is found. All calls to this function should be made with a minimum number of arguments.
        Dim LocalMessage As String = ""
        ' The library flag takes priority over a module name; with neither, the message names only
        ' the application.
        If IsChempakToken Then
            LocalMessage = "Found token, but it is not valid for Chempak."
        ElseIf Not String.IsNullOrEmpty(ModuleName) Then
            LocalMessage = "Found token, but it is not valid for " & AFTAppName & " " & ModuleName & "."
        Else
            LocalMessage = "Found token, but it is not valid for " & AFTAppName & "."
        End If
        Return LocalMessage
    End Function


    Private Function RENVEVIAContactInfo() As String

        '6/14/2010
        Dim LocalMessage As String = ""
        ' Returns a fixed vendor support contact line and reads no state.
        LocalMessage = "Vendor Support: (555) 010-1000 TEL / (555) 010-1001 FAX / support@vendor.example"
        Return LocalMessage

    End Function

End Module
