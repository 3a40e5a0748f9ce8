' Fills the startup form's recent-fluid combo and recent-model links, then turns the user's choice
' into a result for the caller. Recent files are shown only if they still exist on disk, and each
' shown link keeps its LastFile index in its Tag. Clicking a link, or browsing to a model or an
' example, sets FileToOpen and FormExitType, sets DialogResult to OK and closes the form. Each
' module checkbox runs a protection check only while its token state is unknown or requested, and
' the GSC and ANS boxes disable each other. The remaining link handlers pass control to help,
' video and quick-start routines.
Partial Friend Class StartupControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists RecentFluidList entries 1 through NumRecentFluids in CMB_RecentFluids, putting a label
    ''' for the fluid database type in front of each name. With no recent fluids, both the option
    ''' button and the combo are disabled, so this path can't be chosen.
    ''' </summary>
    Private Sub LoadRecentFluids()
        'Load the Recent File fluids

        Dim programname As String
        Dim Counter As Integer

        With CMB_RecentFluids
            ' BindStart and BindEnd bracket the adds, so every RENVEVIAListAdd call must stay
            ' between them.
            .BindStart()

            ' The list is 1-based. When NumRecentFluids is 0 the loop body never runs and the
            ' combo stays empty.
            For Counter = 1 To NumRecentFluids
                ' Paired enum members, such as the Comp and Mix members or the Chempak and
                ' ChempakUser members, share one prefix. Any type not listed falls to Case Else
                ' and gets an empty prefix, so only the bare name shows.
                Select Case RecentFluidList(Counter).FluidDBType
                    Case FluidDatabaseTypeEnum.fluiddbRENVEVIA : programname = AFTAppName & ": "
                    Case FluidDatabaseTypeEnum.fluiddbChempak, FluidDatabaseTypeEnum.fluiddbChempakUser : programname = "Chempak: "
                    Case FluidDatabaseTypeEnum.fluiddbRefpropComp, FluidDatabaseTypeEnum.fluiddbRefpropMix : programname = "NIST REFPROP: "
                    Case FluidDatabaseTypeEnum.fluiddbSteam : programname = "SteamCalc: "
                    Case FluidDatabaseTypeEnum.fluiddbRK : programname = "Bayer: "
                    Case Else : programname = ""
                End Select

                ' AddFluidComma is applied to the prefixed name as a whole. Counter is stored as
                ' the item's value so that a selection maps back to its RecentFluidList entry.
                .RENVEVIAListAdd(AddFluidComma(programname & RecentFluidList(Counter).Name, True), Counter)
            Next Counter

            .BindEnd()
        End With

        If NumRecentFluids = 0 Then
            OPT_RecentFluid.Enabled = False
            CMB_RecentFluids.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Walks LastFile from index 1 to UBound and fills up to five link labels in order, skipping
    ''' any path that FileExists rejects, so no gaps are left. For example, if entries 1 and 3 are
    ''' missing, entry 2 goes to LLBL_File1 and entry 4 to LLBL_File2. Existing files after the
    ''' fifth are still counted but match no Case, so they are not shown.
    ''' </summary>
    Private Sub LoadLastFileList()
        Dim Counter, FileCounter As Integer

        FileCounter = 0
        ' Starting at 1 means index 0 of LastFile is never read.
        For Counter = 1 To UBound(LastFile)                          '  check for existing files before adding to list
            If FileExists(LastFile(Counter)) Then
                FileCounter = FileCounter + 1
                Select Case FileCounter
                    Case 1
                        ' TrimFileName shortens the text with a limit of 60, while the tooltip
                        ' keeps the full path. Tag holds the LastFile index, not the display
                        ' position, and the click handlers rely on that.
                        LLBL_File1.Text = TrimFileName(LastFile(Counter), 60)
                        LLBL_File1.Tag = Counter
                        LLBL_File1.Visible = True
                        ToolTip1.SetToolTip(Me.LLBL_File1, LastFile(Counter))
                    Case 2
                        LLBL_File2.Text = TrimFileName(LastFile(Counter), 60)
                        LLBL_File2.Tag = Counter
                        LLBL_File2.Visible = True
                        ToolTip1.SetToolTip(Me.LLBL_File2, LastFile(Counter))
                    Case 3
                        LLBL_File3.Text = TrimFileName(LastFile(Counter), 60)
                        LLBL_File3.Tag = Counter
                        LLBL_File3.Visible = True
                        ToolTip1.SetToolTip(Me.LLBL_File3, LastFile(Counter))
                    Case 4
                        LLBL_File4.Text = TrimFileName(LastFile(Counter), 60)
                        LLBL_File4.Tag = Counter
                        LLBL_File4.Visible = True
                        ToolTip1.SetToolTip(Me.LLBL_File4, LastFile(Counter))
                    Case 5
                        LLBL_File5.Text = TrimFileName(LastFile(Counter), 60)
                        LLBL_File5.Tag = Counter
                        LLBL_File5.Visible = True
                        ToolTip1.SetToolTip(Me.LLBL_File5, LastFile(Counter))
                End Select
            End If
        Next Counter

        ' This test relies on LLBL_File1 still being hidden when no file was found. The
        ' placeholder branch sets no Tag.
        If Not LLBL_File1.Visible Then  'No Files are available so show something to the user
            LLBL_File1.Text = "No Files Available"
            LLBL_File1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the LastFile index from the label's Tag, and uses the path only if CInteger gives a
    ''' positive value. Otherwise it shows a message and returns with the form still open, after
    ''' FormExitType has already been set. On success the form closes with DialogResult OK so the
    ''' caller can open FileToOpen.
    ''' </summary>
    Private Sub LLBL_File1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File1.LinkClicked
        Dim temp As String
        Dim val As Boolean

        FormExitType = FormExitOptions.startupOpenModel
        temp = Me.LLBL_File1.Tag
        If CInteger(temp, val) > 0 Then
            ' The Tag itself is used as the array index, so it must hold the integer that
            ' LoadLastFileList wrote.
            FileToOpen = LastFile(Me.LLBL_File1.Tag)
        Else
            ShowMessage("That file no longer exists.", MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub 'don't try to open this, show it last
        End If

        ' DialogResult is set before Close so the caller sees OK as the outcome.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same flow as LLBL_File1_LinkClicked, for the second shown file.
    ''' </summary>
    Private Sub LLBL_File2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File2.LinkClicked
        Dim temp As String
        Dim val As Boolean

        FormExitType = FormExitOptions.startupOpenModel

        temp = Me.LLBL_File2.Tag
        If CInteger(temp, val) > 0 Then
            FileToOpen = LastFile(Me.LLBL_File2.Tag)
        Else
            ShowMessage("That file no longer exists.", MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub 'don't try to open this, show it last
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same flow as LLBL_File1_LinkClicked, for the third shown file.
    ''' </summary>
    Private Sub LLBL_File3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File3.LinkClicked
        Dim temp As String
        Dim val As Boolean

        FormExitType = FormExitOptions.startupOpenModel

        temp = Me.LLBL_File3.Tag
        If CInteger(temp, val) > 0 Then
            FileToOpen = LastFile(Me.LLBL_File3.Tag)
        Else
            ShowMessage("That file no longer exists.", MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub 'don't try to open this, show it last
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same flow as LLBL_File1_LinkClicked, for the fourth shown file.
    ''' </summary>
    Private Sub LLBL_File4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File4.LinkClicked
        Dim temp As String
        Dim val As Boolean

        FormExitType = FormExitOptions.startupOpenModel

        temp = Me.LLBL_File4.Tag
        If CInteger(temp, val) > 0 Then
            FileToOpen = LastFile(Me.LLBL_File4.Tag)
        Else
            ShowMessage("That file no longer exists.", MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub 'don't try to open this, show it last
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same flow as the other file links, except that FormExitType is set only after the Tag check
    ''' passes.
    ''' </summary>
    Private Sub LLBL_File5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLBL_File5.LinkClicked
        Dim temp As String
        Dim val As Boolean

        temp = Me.LLBL_File5.Tag
        If CInteger(temp, val) > 0 Then
            FileToOpen = LastFile(Me.LLBL_File5.Tag)
        Else
            ShowMessage("That file no longer exists.", MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub 'don't try to open this, show it last
        End If

        FormExitType = FormExitOptions.startupOpenModel

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick any model through BrowseToFile. Any result other than OK leaves the form
    ''' open and FileToOpen unchanged, and the returned password is not used here.
    ''' </summary>
    Private Sub BTN_BrowseToFile_Click(sender As Object, e As EventArgs) Handles BTN_BrowseToFile.Click
        Dim Result As DialogResult
        Dim Filename As String
        Dim ModelPassword As String

        Result = BrowseToFile("Open Model", Filename, ModelPassword)
        If Result <> DialogResult.OK Then Exit Sub

        FileToOpen = Filename
        FormExitType = FormExitOptions.startupOpenModel

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Like the browse button, but first sets the process-wide current directory to
    ''' GetExampleFilesPath. That change remains after the handler returns, even when the user
    ''' cancels.
    ''' </summary>
    Private Sub BTN_ShowExamples_Click(sender As Object, e As EventArgs) Handles BTN_ShowExamples.Click
        Dim Result As DialogResult
        Dim Filename As String
        Dim ModelPassword As String

        System.Environment.CurrentDirectory = GetExampleFilesPath()

        Result = BrowseToFile("Open Example Model", Filename, ModelPassword)
        If Result <> DialogResult.OK Then Exit Sub

        FileToOpen = Filename
        FormExitType = FormExitOptions.startupOpenModel

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the XTS protection check only while XTSTotkenState is unknown or requested, so later
    ''' toggles skip it. A Checking label and a wait cursor appear first. SetModuleInfo is then
    ''' handed the checkbox, the label and XTSTotkenState to show the outcome.
    ''' </summary>
    Private Sub CHK_XTS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_XTS.CheckedChanged

        'Check if they wanted XTS Version
        If XTSTotkenState = copyproStateEnum.copyproStateUnknown Or XTSTotkenState = copyproStateEnum.copyproStateRequested Then
            Dim prevCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            With LBL_XTS
                .Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                .Visible = True
            End With

            ' DoEvents lets the Checking label paint before FindValidModuleProtection blocks the
            ' UI thread.
            Application.DoEvents

            FindValidModuleProtection(ModuleEnum.ModuleXTS, False)
            SetModuleInfo(ModuleEnum.ModuleXTS, CHK_XTS, LBL_XTS, XTSTotkenState)
            ' Restores the cursor saved before the check, rather than resetting it to the default.
            Cursor.Current = prevCursor
        End If
    End Sub

    ''' <summary>
    ''' Same check as the XTS box, applied to GSC. In addition, GSC and ANS exclude each other, so a
    ''' checked GSC disables CHK_ANS.
    ''' </summary>
    Private Sub CHK_GSC_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_GSC.CheckedChanged
        'Check if they wanted GSC Version
        If GSCTotkenState = copyproStateEnum.copyproStateUnknown Or GSCTotkenState = copyproStateEnum.copyproStateRequested Then
            Dim prevCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            With LBL_GSC
                .Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                .Visible = True
            End With

            Application.DoEvents

            FindValidModuleProtection(ModuleEnum.ModuleGSC, False)
            SetModuleInfo(ModuleEnum.ModuleGSC, CHK_GSC, LBL_GSC, GSCTotkenState)
            Cursor.Current = prevCursor
        End If

        'turn off the other modules if its selected
        If CHK_GSC.Checked Then
            CHK_ANS.Enabled = False
        Else
            CHK_ANS.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same check as the XTS box, applied to SSL, with no interaction with other modules.
    ''' </summary>
    Private Sub CHK_SSL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SSL.CheckedChanged
        'Check if they wanted SSL Version
        If SSLTotkenState = copyproStateEnum.copyproStateUnknown Or SSLTotkenState = copyproStateEnum.copyproStateRequested Then
            Dim prevCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            With LBL_SSL
                .Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                .Visible = True
            End With

            Application.DoEvents

            FindValidModuleProtection(ModuleEnum.ModuleSSL, False)
            SetModuleInfo(ModuleEnum.ModuleSSL, CHK_SSL, LBL_SSL, SSLTotkenState)
            Cursor.Current = prevCursor
        End If
    End Sub

    Private Sub TXT_Temperature_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_Temperature.KeyDown
    End Sub

    ''' <summary>
    ''' Hands off to FORMMDI's latest-release help routine.
    ''' </summary>
    Private Sub LLBL_LatestRelease_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim WebPage As New System.Windows.Forms.WebBrowser
        FORMMDI.MNU_HelpWebLatestRelease()
    End Sub

    ''' <summary>
    ''' Opens the quick-start videos for English units through LaunchWebVideos.
    ''' </summary>
    Private Sub LLBL_QSVideoEnglish_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        LaunchWebVideos(unitsystemEnum.unitsystemEnglish)
    End Sub

    ''' <summary>
    ''' Opens the quick-start videos for SI units through LaunchWebVideos.
    ''' </summary>
    Private Sub LLBL_QSVideoSI_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        LaunchWebVideos(unitsystemEnum.unitsystemSI)
    End Sub

    ''' <summary>
    ''' Opens the quick-start guide for English units through FORMMDI.
    ''' </summary>
    Private Sub LLBL_QuickStartEnglish_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        FORMMDI.MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemEnglish)
    End Sub

    ''' <summary>
    ''' Opens the quick-start guide for SI units through FORMMDI.
    ''' </summary>
    Private Sub LLBL_QuickStartSI_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        FORMMDI.MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemSI)
    End Sub

    ''' <summary>
    ''' Opens the online tutorials page through LaunchApp. The result is stored but never acted on.
    ''' </summary>
    Private Sub LLBL_OnlineTutorials_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim success As Boolean
        success = LaunchApp("https://docs.vendor.example/documentation/Quick-Start-Videos.htm", 1, False, "")
    End Sub

    ''' <summary>
    ''' Refills the recent-fluid inputs only while OPT_RecentFluid is selected. Changing the combo
    ''' while another option is active does nothing.
    ''' </summary>
    Private Sub CMB_RecentFluids_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_RecentFluids.SelectedIndexChanged
        If OPT_RecentFluid.Checked Then
            FillRecientFluidPandTInputs()
        End If
    End Sub

    ''' <summary>
    ''' Same check as the XTS box, applied to APS, with no interaction with other modules.
    ''' </summary>
    Private Sub CHK_APS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_APS.CheckedChanged
        'Check if they wanted APS Version
        If APSTotkenState = copyproStateEnum.copyproStateUnknown Or APSTotkenState = copyproStateEnum.copyproStateRequested Then
            Dim prevCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            With LBL_APS
                .Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                .Visible = True
            End With

            Application.DoEvents

            FindValidModuleProtection(ModuleEnum.ModuleAPS, False)
            SetModuleInfo(ModuleEnum.ModuleAPS, CHK_APS, LBL_APS, APSTotkenState)
            Cursor.Current = prevCursor
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the GSC handler: runs the ANS check while the state is unknown or requested, then
    ''' disables CHK_GSC whenever CHK_ANS is checked.
    ''' </summary>
    Private Sub CHK_ANS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ANS.CheckedChanged
        'Check if they wanted ANS Version
        If ANSTotkenState = copyproStateEnum.copyproStateUnknown Or ANSTotkenState = copyproStateEnum.copyproStateRequested Then
            Dim prevCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            With LBL_ANS
                .Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                .Visible = True
            End With

            Application.DoEvents

            FindValidModuleProtection(ModuleEnum.ModuleANS, False)
            SetModuleInfo(ModuleEnum.ModuleANS, CHK_ANS, LBL_ANS, ANSTotkenState)
            Cursor.Current = prevCursor
        End If

        'turn off the other modules if its selected
        If CHK_ANS.Checked Then
            CHK_GSC.Enabled = False
        Else
            CHK_GSC.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns at once in PulsePakMode, so no check runs and PFATotkenState is left untouched.
    ''' Otherwise it follows the XTS pattern for PFA.
    ''' </summary>
    Private Sub CHK_PFA_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PFA.CheckedChanged
        If PulsePakMode Then Exit Sub

        If PFATotkenState = copyproStateEnum.copyproStateUnknown Or PFATotkenState = copyproStateEnum.copyproStateRequested Then
            Dim prevCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            With LBL_PFA
                .Text = "** " & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking", "", "", "", "", "", "") & " **"
                .Visible = True
            End With

            Application.DoEvents

            FindValidModuleProtection(ModuleEnum.ModulePFA, False)
            SetModuleInfo(ModuleEnum.ModulePFA, CHK_PFA, LBL_PFA, PFATotkenState)
            Cursor.Current = prevCursor
        End If
    End Sub

End Class
