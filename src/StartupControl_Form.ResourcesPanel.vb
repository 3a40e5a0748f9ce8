' Lays out, labels and wires the resources panel of the startup form: a grid comparing installed
' and latest versions, an update-status line, release-notes links and a list of learning links.
' Arrange_ResourcesPanel places controls from top to bottom, each Top taken from the Bottom of the
' control above, and hands the status-dependent part to UpdateLatestVersionLabels. That method
' also sets LLBL_ReleaseNotes.Top, and everything below it is positioned from there. Because
' positions read the Bottom and Right of other controls, they reflect those controls' sizes at the
' moment of arranging, so text changes that resize labels call for arranging again.
' Add_ResourcesPanelHandlers connects every link label to OpenResourcesLink once.
Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Drawing
Imports Microsoft.Win32

Partial Class StartupControl_Form
    Inherits System.Windows.Forms.Form

#Region "Update Notifications Panel"
    ''' <summary>
    ''' The fixed offsets 70 and 160 give three columns. With LBL_CurrentVersion at left 15, the row
    ''' headings sit at 20, the installed column at 85 and the latest column at 175.
    ''' </summary>
    Private Sub Arrange_ResourcesPanel(ByVal ReleaseStatus As ReleaseStatuses)
        Dim VertPad As Integer = 8
        Dim VertTriPad As Integer = 3 * VertPad
        Dim TextPad As Integer = 2
        Dim LlblPad As Integer = 5
        Dim LBL_VerHdngInstalled_Left As Integer = 70
        Dim LBL_VerHdngLatest_Left As Integer = 160
        Dim LLBL_QuickStartEnglish_Left As Integer = 150

        ' The single absolute anchor; all other positions in this method, apart from the fixed
        ' link column at 150, chain from it.
        LBL_CurrentVersion.Location = New Point(15, 55)
        LBL_VerHdngRelease.Left = LBL_CurrentVersion.Left + LlblPad
        LBL_VerHdngBuild.Left = LBL_VerHdngRelease.Left
        LBL_VerHdngInstalled.Left = LBL_CurrentVersion.Left + LBL_VerHdngInstalled_Left
        LBL_VerInstalledRelease.Left = LBL_VerHdngInstalled.Left
        LBL_VerInstalledBuild.Left = LBL_VerHdngInstalled.Left
        LBL_LatestRelease.Left = LBL_VerHdngRelease.Left
        LLBL_OutdatedVersion.Left = LBL_VerHdngRelease.Left
        LBL_VerHdngLatest.Left = LBL_CurrentVersion.Left + LBL_VerHdngLatest_Left
        LBL_VerLatestRelease.Left = LBL_VerHdngLatest.Left
        LBL_VerLatestBuild.Left = LBL_VerHdngLatest.Left

        LBL_VerHdngInstalled.Top = LBL_CurrentVersion.Bottom + VertPad
        LBL_VerHdngLatest.Top = LBL_VerHdngInstalled.Top
        LBL_VerHdngRelease.Top = LBL_VerHdngInstalled.Bottom + TextPad
        LBL_VerInstalledRelease.Top = LBL_VerHdngRelease.Top
        LBL_VerLatestRelease.Top = LBL_VerHdngRelease.Top
        LBL_VerHdngBuild.Top = LBL_VerHdngRelease.Bottom + TextPad
        LBL_VerInstalledBuild.Top = LBL_VerHdngBuild.Top
        LBL_VerLatestBuild.Top = LBL_VerHdngBuild.Top
        LBL_LatestRelease.Top = LBL_VerHdngBuild.Bottom + VertPad
        ' The plain status label and the outdated link share one slot; UpdateLatestVersionLabels
        ' makes only one of them visible.
        LLBL_OutdatedVersion.Top = LBL_LatestRelease.Top

        ' Must run before the lines below, because it sets LLBL_ReleaseNotes.Top, and every
        ' control further down is stacked from that position.
        UpdateLatestVersionLabels(ReleaseStatus, VertPad)

        LLBL_ReleaseNotes.Left = LBL_VerHdngRelease.Left
        LLBL_Subscriptions.Visible = False
        LLBL_NewFeatures.Left = LLBL_ReleaseNotes.Left + LlblPad
        ' A double gap of 16 separates the release-notes pair; the indent puts this link at left
        ' 25.
        LLBL_NewFeatures.Top = LLBL_ReleaseNotes.Bottom + 2 * VertPad

        LBL_LearningCenter.Left = LBL_CurrentVersion.Left
        ' The triple gap of 24 marks the start of the learning section, which returns to the
        ' section-title margin of 15.
        LBL_LearningCenter.Top = LLBL_NewFeatures.Bottom + VertTriPad

        LBL_QuickStartGuide.Left = LLBL_NewFeatures.Left
        LBL_QuickStartGuide.Top = LBL_LearningCenter.Bottom + VertPad
        LLBL_QuickStartEnglish.Top = LBL_QuickStartGuide.Top
        ' The link column uses the absolute left 150, shared by the quick-start video and examples
        ' links so all right-hand links line up. Each second link sits 5 to the right of the first
        ' link's Right edge, so it follows that link's width.
        LLBL_QuickStartEnglish.Left = LLBL_QuickStartEnglish_Left
        LLBL_QuickStartSI.Top = LBL_QuickStartGuide.Top
        LLBL_QuickStartSI.Left = LLBL_QuickStartEnglish.Right + 5

        LBL_QSVideo.Left = LBL_QuickStartGuide.Left
        LBL_QSVideo.Top = LBL_QuickStartGuide.Bottom + VertPad
        LLBL_QSVideo.Top = LBL_QSVideo.Top
        LLBL_QSVideo.Left = LLBL_QuickStartEnglish_Left

        LBL_ExampleHelpFile.Left = LBL_QSVideo.Left
        LBL_ExampleHelpFile.Top = LBL_QSVideo.Bottom + VertPad
        LLBL_ExamplesUS.Top = LBL_ExampleHelpFile.Top
        LLBL_ExamplesUS.Left = LLBL_QuickStartEnglish_Left
        LLBL_ExamplesMetric.Top = LBL_ExampleHelpFile.Top
        LLBL_ExamplesMetric.Left = LLBL_ExamplesUS.Right + 5

        ' The remaining single links stack VertPad apart at the same left as the examples row,
        ' which works out to 25.
        LLBL_VideoTutorials.Left = LBL_ExampleHelpFile.Left
        LLBL_VideoTutorials.Top = LBL_ExampleHelpFile.Bottom + VertPad

        LLBL_CaseStudies.Left = LLBL_VideoTutorials.Left
        LLBL_CaseStudies.Top = LLBL_VideoTutorials.Bottom + VertPad

        LLBL_TipsAndTricks.Left = LLBL_CaseStudies.Left
        LLBL_TipsAndTricks.Top = LLBL_CaseStudies.Bottom + VertPad

        LLBL_TrainingSeminars.Left = LLBL_TipsAndTricks.Left
        LLBL_TrainingSeminars.Top = LLBL_TipsAndTricks.Bottom + VertPad

        LLBL_Webinars.Left = LLBL_TrainingSeminars.Left
        LLBL_Webinars.Top = LLBL_TrainingSeminars.Bottom + VertPad

    End Sub

    ''' <summary>
    ''' Fills the panel's captions through localized lookups in the startup-control group. The
    ''' banner caption is also upper-cased. The unit names US and Metric are literal, not looked up.
    ''' Link texts end with DevExpress image markup that draws an external-link icon after the
    ''' words.
    ''' </summary>
    Private Sub Update_ResourcesPanelText()

        PNL_GettingStartedBanner.Caption = CommonStrings.ToUpperAFT(GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Resources", "", "", "", "", "", ""))
        LBL_CurrentVersion.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Current Version", "", "", "", "", "", "")
        LBL_VerHdngInstalled.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Installed", "", "", "", "", "", "")
        LBL_VerHdngLatest.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Latest", "", "", "", "", "", "")
        LBL_VerHdngRelease.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Release:", "", "", "", "", "", "")
        LBL_VerHdngBuild.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Build:", "", "", "", "", "", "")

        ' The installed release text has any parentheses removed so the column shows bare text;
        ' release and build come from two different argument values of the same version routine.
        LBL_VerInstalledRelease.Text = Version.GetAppVersionString(2).Replace("(", "").Replace(")", "")
        LBL_VerInstalledBuild.Text = Version.GetAppVersionString(8)

        LLBL_ReleaseNotes.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "View the Latest Release Notes", "", "", "", "", "", "")
        LLBL_ReleaseNotes.Text += " <image=#external_link;size=12,12>"

        LLBL_NewFeatures.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "New in", "", "", "", "", "", "")
        LLBL_NewFeatures.Text += " "
        ' Produces the localized "New in", a space, then the application name and version,
        ' followed by the icon.
        LLBL_NewFeatures.Text += GlobalDeclarations.AppNameVer
        LLBL_NewFeatures.Text += " <image=#external_link;size=12,12>"

        LBL_LearningCenter.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Learning Center", "", "", "", "", "", "")
        LBL_QuickStartGuide.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Quick Start PDF", "", "", "", "", "", "")

        LLBL_QuickStartEnglish.Text = "US"
        LLBL_QuickStartEnglish.Text += " <image=#external_link;size=10,10></a>"

        LLBL_QuickStartSI.Text = "Metric"
        LLBL_QuickStartSI.Text += " <image=#external_link;size=10,10></a>"

        LBL_QSVideo.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Quick Start Video", "", "", "", "", "", "")
        LLBL_QSVideo.Text = "US & Metric"
        LLBL_QSVideo.Text += " <image=#external_link;size=10,10></a>"

        LBL_ExampleHelpFile.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Examples Help File", "", "", "", "", "", "")

        LLBL_ExamplesUS.Text = "US"
        LLBL_ExamplesUS.Text += " <image=#external_link;size=10,10></a>"

        LLBL_ExamplesMetric.Text = "Metric"
        LLBL_ExamplesMetric.Text += " <image=#external_link;size=10,10></a>"

        LLBL_VideoTutorials.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Video Tutorials", "", "", "", "", "", "")
        LLBL_VideoTutorials.Text += " <image=#external_link;size=12,12></a>"

        LLBL_CaseStudies.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Customer Stories", "", "", "", "", "", "")
        LLBL_CaseStudies.Text += " <image=#external_link;size=12,12></a>"

        LLBL_TipsAndTricks.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Tips and Tricks", "", "", "", "", "", "")
        LLBL_TipsAndTricks.Text += " <image=#external_link;size=12,12></a>"

        LLBL_TrainingSeminars.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Training Seminars", "", "", "", "", "", "")
        LLBL_TrainingSeminars.Text += " <image=#external_link;size=12,12></a>"

        LLBL_Webinars.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Webinars", "", "", "", "", "", "")
        LLBL_Webinars.Text += " <image=#external_link;size=12,12></a>"

    End Sub

    ''' <summary>
    ''' Fills the latest-version column and the status line according to ReleaseStatus. Each handled
    ''' status sets which status control is visible, whether the retry button shows, the installed
    ''' column's colour (black while checking, green when current, red otherwise) and
    ''' LLBL_ReleaseNotes.Top. A status outside these four cases changes nothing, leaving the
    ''' release notes wherever they were.
    ''' </summary>
    Private Sub UpdateLatestVersionLabels(ByVal ReleaseStatus As ReleaseStatuses, ByVal VertPad As Integer)
        Select Case ReleaseStatus
            Case ReleaseStatuses.ContactingInternet
                LBL_VerLatestRelease.Text = "..."
                LBL_VerLatestBuild.Text = "..."

                LBL_LatestRelease.Visible = True
                LLBL_OutdatedVersion.Visible = False
                LBL_LatestRelease.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Checking for updates...", "", "", "", "", "", "")

                BTN_RetryNotifications.Visible = False
                LBL_VerHdngInstalled.ForeColor = Drawing.Color.Black
                LBL_VerInstalledRelease.ForeColor = Drawing.Color.Black
                LBL_VerInstalledBuild.ForeColor = Drawing.Color.Black
                LBL_LatestRelease.ForeColor = Drawing.Color.Black
                ' While checking, the release notes sit VertPad below the plain status label.
                LLBL_ReleaseNotes.Top = LBL_LatestRelease.Bottom + VertPad

            Case ReleaseStatuses.Latest
                LBL_VerLatestRelease.Text = Notifications.ReleaseDate
                LBL_VerLatestBuild.Text = Notifications.ReleaseVersion.ToString(3)

                LBL_LatestRelease.Visible = True
                LLBL_OutdatedVersion.Visible = False
                LBL_LatestRelease.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "You are on the latest release!", "", "", "", "", "", "")

                BTN_RetryNotifications.Visible = False
                LBL_VerHdngInstalled.ForeColor = Drawing.Color.Green
                LBL_VerInstalledRelease.ForeColor = Drawing.Color.Green
                LBL_VerInstalledBuild.ForeColor = Drawing.Color.Green
                ' The status label's colour is set only in branches that show it; the red branches
                ' hide it instead.
                LBL_LatestRelease.ForeColor = Drawing.Color.Green
                LLBL_ReleaseNotes.Top = LBL_LatestRelease.Bottom + VertPad

            Case ReleaseStatuses.NewerAvailable
                LBL_VerLatestRelease.Text = Notifications.ReleaseDate
                LBL_VerLatestBuild.Text = Notifications.ReleaseVersion.ToString(3)

                LBL_LatestRelease.Visible = False
                LLBL_OutdatedVersion.Visible = True
                ' The bold markup opens before the localized text and closes after the icon, so
                ' the whole message, icon included, is bold.
                LLBL_OutdatedVersion.Text = "<b>"
                LLBL_OutdatedVersion.Text += GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "A new release is available!", "", "", "", "", "", "")
                LLBL_OutdatedVersion.Text += " <image=#external_link;size=12,12></b>"

                BTN_RetryNotifications.Visible = False
                LBL_VerHdngInstalled.ForeColor = Drawing.Color.Red
                LBL_VerInstalledRelease.ForeColor = Drawing.Color.Red
                LBL_VerInstalledBuild.ForeColor = Drawing.Color.Red
                ' Here the release notes follow the visible outdated link rather than the hidden
                ' label.
                LLBL_ReleaseNotes.Top = LLBL_OutdatedVersion.Bottom + VertPad

            Case ReleaseStatuses.UpdateFailed
                LBL_VerLatestRelease.Text = "?"
                LBL_VerLatestBuild.Text = "?"

                LBL_LatestRelease.Visible = False
                LLBL_OutdatedVersion.Visible = True
                LLBL_OutdatedVersion.Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSTARTUP_CONTROL, "Could not contact the internet, a new release may be available.", "", "", "", "", "", "")
                LLBL_OutdatedVersion.Text += " <image=#external_link;size=12,12>"

                BTN_RetryNotifications.Visible = True
                ' A fixed width makes the retry button's position predictable: with the link at
                ' left 20, the button's left is 20 + 200 + 6 = 226.
                LLBL_OutdatedVersion.Width = 200
                ' Centres the button vertically on the link. The division gives a fractional value
                ' that is rounded to an integer on assignment; for a 31-high link and a 22-high
                ' button, 4.5 rounds to 4 below the link's top.
                BTN_RetryNotifications.Top = LLBL_OutdatedVersion.Top + (LLBL_OutdatedVersion.Height - BTN_RetryNotifications.Height) / 2
                BTN_RetryNotifications.Left = LLBL_OutdatedVersion.Right + 6

                LBL_VerHdngInstalled.ForeColor = Drawing.Color.Red
                LBL_VerInstalledRelease.ForeColor = Drawing.Color.Red
                LBL_VerInstalledBuild.ForeColor = Drawing.Color.Red
                LLBL_ReleaseNotes.Top = LLBL_OutdatedVersion.Bottom + VertPad
        End Select
    End Sub

    ''' <summary>
    ''' The ResourcesHandlersAdded flag keeps repeated calls from subscribing the same handler
    ''' twice, which would run OpenResourcesLink several times per click. The flag is set only after
    ''' every AddHandler has run. Every link shares one handler, so OpenResourcesLink must tell the
    ''' links apart by sender. LLBL_Subscriptions and BTN_RetryNotifications are not connected here.
    ''' </summary>
    Private Sub Add_ResourcesPanelHandlers()
        If ResourcesHandlersAdded Then Exit Sub
        AddHandler LLBL_OutdatedVersion.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_ReleaseNotes.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_NewFeatures.Click, AddressOf OpenResourcesLink

        AddHandler LLBL_QuickStartEnglish.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_QuickStartSI.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_QSVideo.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_ExamplesUS.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_ExamplesMetric.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_CaseStudies.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_VideoTutorials.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_TipsAndTricks.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_TrainingSeminars.Click, AddressOf OpenResourcesLink
        AddHandler LLBL_Webinars.Click, AddressOf OpenResourcesLink
        ResourcesHandlersAdded = True
    End Sub

#End Region

End Class
