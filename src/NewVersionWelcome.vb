' Builds a welcome window listing new-version features, reading them from a per-language XML file
' and showing each as a tab in a backstage view. The constructor styles the form for the current
' app, then calls AddContent. AddContent deserializes the file into Features through
' LoadFeaturesFromXML, filters entries by their apps attribute, and turns each one into a tab with
' AddPanel and CreateContentPanel. Last come a help-link button and a separator. Hyperlinks in
' feature text and the extra button open help pages, the banner drags the form, and OK stores the
' show-at-startup choice.
Imports System.IO
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports System.Xml

Public Class NewVersionWelcome


    ''' <summary>
    ''' Tab hover and selected colour for the current app, matched by up to three GetAppNumber
    ''' checks with AppName reset to empty before each one; any other app number falls through to
    ''' the last colour. It is re-evaluated for every tab AddPanel builds.
    ''' </summary>
    Private ReadOnly Property NavBarBackColor As System.Drawing.Color
        Get
            Dim AppName As String = ""
            If GetAppNumber(AppName) = appNumbers.appNumberFathom Then
                Return Color.FromArgb(49, 77, 132)
            End If
            AppName = ""
            If GetAppNumber(AppName) = appNumbers.appNumberArrow Then
                Return Color.FromArgb(30, 67, 64)
            End If
            AppName = ""
            If GetAppNumber(AppName) = appNumbers.appNumberImpulse Then
                Return Color.FromArgb(133, 26, 14)
            End If
            Return Color.FromArgb(194, 95, 38)
        End Get
    End Property

    ''' <summary>
    ''' One feature's display data. CreateContentPanel picks its layout from which of Image1 and
    ''' Image2 are Nothing.
    ''' </summary>
    Private Class FeatureContent
        Public Caption As String
        Public Title As String
        Public Text As String
        Public Image1 As Bitmap
        Public Image2 As Bitmap

        Public Sub New(Caption As String, Title As String, Text As String, Image1 As Bitmap, Image2 As Bitmap)
            Me.Caption = Caption
            Me.Title = Title
            Me.Text = Text
            Me.Image1 = Image1
            Me.Image2 = Image2
        End Sub
        ''' <summary>
        ''' Builds the images from resource names. An empty name leaves the image Nothing, and
        ''' ResourceManager.GetObject also returns Nothing for a name the resources do not contain,
        ''' so both cases give the text-only layouts.
        ''' </summary>
        Public Sub New(Caption As String, Title As String, Text As String, ImageResourceName1 As String, ImageResourceName2 As String)
            Me.Caption = Caption
            Me.Title = Title
            Me.Text = Text
            If ImageResourceName1 <> "" Then Image1 = CType(My.Resources.ResourceManager.GetObject(ImageResourceName1), Bitmap)
            If ImageResourceName2 <> "" Then Image2 = CType(My.Resources.ResourceManager.GetObject(ImageResourceName2), Bitmap)

        End Sub
    End Class
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetFonts(Me)
        ' Layout stays suspended until after AddContent, so the form is laid out once with all
        ' tabs present.
        SuspendLayout()

        CHK_ShowOnStart.Checked = GeneralPref.ShowNewVersionWelcomeAtStartup

        StartPosition = FormStartPosition.CenterScreen

        Dim AppName As String = ""

        ' App numbers with no case here keep the designer's icon.
        Select Case GetAppNumber(AppName)
            Case appNumbers.appNumberFathom
                Icon = My.Resources.AFT_Fathom_64x64_ico
            Case appNumbers.appNumberArrow
                Icon = My.Resources.AFT_Arrow_64x64_ico
            Case appNumbers.appNumberImpulse
                Icon = My.Resources.AFT_Impulse_64x64_ico
            Case appNumbers.appNumberXStream
                Icon = My.Resources.AFT_XStream_64x64_ico
        End Select

        Text = "New Version Features"

        BackColor = SystemColors.Control
        ' Width and the first row's height are read from the banner image set in the designer,
        ' before the per-app banner below replaces it. The window size therefore follows the
        ' designer image, not the per-app one.
        Width = Banner.Image.Width
        TableLayoutPanel1.RowStyles(0).Height = Banner.Image.Height
        Height = 720
        BTN_OK.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "OK")
        AppName = ""
        ' As with the icon, an app number with no case keeps the designer's banner and checkbox
        ' text.
        Select Case GetAppNumber(AppName)
            Case appNumbers.appNumberFathom
                Banner.Image = My.Resources.AFT_Welcome_Fathom
                CHK_ShowOnStart.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Show this window when xxxx starts", AFTAppName)
            Case appNumbers.appNumberArrow
                Banner.Image = My.Resources.AFT_Welcome_Arrow
                CHK_ShowOnStart.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Show this window when xxxx starts", AFTAppName)
            Case appNumbers.appNumberImpulse
                Banner.Image = My.Resources.AFT_Welcome_Impulse
                CHK_ShowOnStart.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Show this window when xxxx starts", AFTAppName)
            Case appNumbers.appNumberXStream
                Banner.Image = My.Resources.AFT_Welcome_xStream
                CHK_ShowOnStart.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Show this window when xxxx starts", AFTAppName)
        End Select


        AddContent()
        ResumeLayout(True)
    End Sub
    ''' <summary>
    ''' File name comes from the languageNames member name, e.g. English gives
    ''' "NewFeatures-English.xml" in the FathomDirectory path. OutputLanguage is cast to that enum,
    ''' so a value with no matching member would turn into its number in the name.
    ''' </summary>
    Private Function GetFeatureFilePath(Optional ForceEnglish As Boolean = False) As String
        Dim FileName As String
        If ForceEnglish Then
            FileName = "NewFeatures-" & languageNames.English.ToString & ".xml"
            Return BuildFilePath(FileName, PathEnum.FathomDirectory)
        Else
            FileName = "NewFeatures-" & CType(LanguageObj.OutputLanguage, languageNames).ToString & ".xml"
            Return BuildFilePath(FileName, PathEnum.FathomDirectory)
        End If
    End Function

    ''' <summary>
    ''' Set by AddContent. False means no features file could be read, and the backstage view is
    ''' left with no items.
    ''' </summary>
    Public FeaturesLoaded As Boolean

    ''' <summary>
    ''' Rebuilds the backstage items from scratch, so existing controls and items are cleared first.
    ''' </summary>
    Private Sub AddContent()
        BackstageViewControl1.SuspendLayout()
        BackstageViewControl1.Controls.Clear()
        BackstageViewControl1.Items.Clear()
        Dim feats As Features
        feats = LoadFeaturesFromXML()
        FeaturesLoaded = (feats IsNot Nothing)
        If Not FeaturesLoaded Then Exit Sub
        For Each feat In feats.Feature
            ' A feature is shown when its apps attribute text contains AppName as a substring.
            If feat.apps.Contains(AppName) Then
                ' Missing image elements deserialize as Nothing and are turned into "" here, which
                ' the FeatureContent constructor reads as no image.
                Dim Content = New FeatureContent(feat.Caption.Trim, feat.Title.Trim, feat.Text.Trim, If(feat.ImageResource1, "").Trim, If(feat.ImageResource2, "").Trim)
                AddPanel(BackstageViewControl1, Content)
            End If
        Next
        AddMoreButton(BackstageViewControl1)
        ' Inserted at index 1, after the first item. With three matching features the items become
        ' tab1, separator, tab2, tab3, then the full-list button.
        BackstageViewControl1.Items.Insert(1, New BackstageViewItemSeparator)
        ' Opens the window on the first feature tab.
        BackstageViewControl1.SelectedTabIndex = 0
        BackstageViewControl1.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Returns Nothing on failure instead of throwing, and AddContent uses that to set
    ''' FeaturesLoaded.
    ''' </summary>
    Private Function LoadFeaturesFromXML() As Features
        Try
            Using reader As New StreamReader(GetFeatureFilePath())
                Dim serializer As New Xml.Serialization.XmlSerializer(GetType(Features))
                ' Assigning to the function name sets the return value used when the Using block
                ' ends normally.
                LoadFeaturesFromXML = DirectCast(serializer.Deserialize(reader), Features)
            End Using

        Catch ex As FileNotFoundException
            ' Only a missing localized file falls back to the English file. Other errors, such as
            ' malformed XML or a missing directory, go to the outer catch.
            Try
                Using reader As New StreamReader(GetFeatureFilePath(True))
                    Dim serializer As New Xml.Serialization.XmlSerializer(GetType(Features))
                    LoadFeaturesFromXML = DirectCast(serializer.Deserialize(reader), Features)
                End Using
            Catch ex1 As Exception
                Return Nothing
            End Try
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each feature becomes a tab item whose content control hosts the panel from
    ''' CreateContentPanel. The client control must be added to the view's Controls as well as
    ''' linked through ContentControl.
    ''' </summary>
    Private Sub AddPanel(BackstageView As BackstageViewControl, Content As FeatureContent)
        Dim Panel As Panel = CreateContentPanel(Content)

        Dim ClientControl As New BackstageViewClientControl
        Dim TabItem As New BackstageViewTabItem
        Panel.SuspendLayout()
        ClientControl.SuspendLayout()

        TabItem.Caption = Content.Caption
        TabItem.ContentControl = ClientControl
        ' Hover and selected states share the app colour with white text. Other states keep the
        ' view's defaults.
        TabItem.AppearanceHover.BackColor = NavBarBackColor
        TabItem.AppearanceHover.ForeColor = System.Drawing.Color.White
        TabItem.AppearanceSelected.BackColor = NavBarBackColor
        TabItem.AppearanceSelected.ForeColor = System.Drawing.Color.White
        ClientControl.Controls.Add(Panel)
        BackstageView.Controls.Add(ClientControl)
        BackstageView.Items.Add(TabItem)
        Panel.ResumeLayout(True)
        ClientControl.ResumeLayout(True)
    End Sub

    Private Sub AddMoreButton(BackstageView As BackstageViewControl)
        Dim MoreButton As New BackstageViewButtonItem

        MoreButton.Caption = LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Full Feature List")
        ' The inline image tag is rendered only because AllowHtmlString is set below.
        MoreButton.Caption &= " <image=#external_link_white>"
        MoreButton.Appearance.BackColor = System.Drawing.Color.Gray
        MoreButton.Appearance.TextOptions.WordWrap = CType(-1, DevExpress.Utils.WordWrap)
        MoreButton.Appearance.Options.UseTextOptions = True
        MoreButton.AppearanceHover.ForeColor = Color.Black
        MoreButton.AppearanceHover.BackColor = Color.LightGray
        MoreButton.AppearancePressed.ForeColor = Color.Black
        MoreButton.AppearancePressed.BackColor = ColorTranslator.FromHtml("#055c9d")

        MoreButton.AllowHtmlString = True

        ' Opens the NewInThisVersion help entry, the same target a feature hyperlink reaches with
        ' that name.
        AddHandler MoreButton.ItemClick, Sub() HelpSource.HelpLinks(HelpSource.HelpEnum.NewInThisVersion).OpenHelpFile()

        BackstageView.Items.Add(MoreButton)

    End Sub

    ''' <summary>
    ''' Builds one feature page as a two-column table. Row 0 holds the title, row 1 the separator,
    ''' row 2 a fixed 320-pixel description and image row, and row 3 an auto-sized row used by the
    ''' second image.
    ''' </summary>
    Private Function CreateContentPanel(Content As FeatureContent) As Panel

        Dim ContentPanel As New Panel
        Dim CTableLayoutPanel As New TableLayoutPanel
        Dim TitleLabel As New LabelControl
        Dim TitleSeparator As New SeparatorControl
        Dim DescriptionLabel As New LabelControl
        Dim ImagePanel1 As New Panel
        Dim ContentPictureBox1 As New PictureBox
        Dim ImagePanel2 As New Panel
        Dim ContentPictureBox2 As New PictureBox

        ContentPanel.SuspendLayout()
        CTableLayoutPanel.SuspendLayout()
        TitleLabel.SuspendLayout()
        TitleSeparator.SuspendLayout()
        DescriptionLabel.SuspendLayout()
        ImagePanel1.SuspendLayout()
        ContentPictureBox1.SuspendLayout()
        ImagePanel2.SuspendLayout()
        ContentPictureBox2.SuspendLayout()

        ' 
        ' ContentPanel
        ' 
        ContentPanel.Dock = DockStyle.Fill

        ' 
        ' TitleLabel
        ' 
        TitleLabel.Text = Content.Title
        TitleLabel.Font = New System.Drawing.Font("Helvetica", 18)
        TitleLabel.ForeColor = System.Drawing.Color.Black
        TitleLabel.Dock = DockStyle.Fill
        TitleLabel.Padding = New Padding(10)

        ' 
        ' TitleSeparator
        ' 
        TitleSeparator.Dock = DockStyle.Fill
        TitleSeparator.Padding = New Padding(3)
        TitleSeparator.LineThickness = 2
        TitleSeparator.LineAlignment = Alignment.Near
        TitleSeparator.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        TitleSeparator.ForeColor = Color.Black
        TitleSeparator.Height = 8

        ' 
        ' DescriptionLabel
        ' 

        DescriptionLabel.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 11)
        DescriptionLabel.Appearance.Options.UseTextOptions = True
        DescriptionLabel.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        DescriptionLabel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        DescriptionLabel.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        DescriptionLabel.Dock = DockStyle.Fill
        DescriptionLabel.Padding = New Padding(10)

        ' HTML is enabled so feature text can carry hyperlinks, which LinkClick handles. With
        ' UseMnemonic off, an ampersand in the text shows as written.
        DescriptionLabel.AllowHtmlString = True
        DescriptionLabel.Text = Content.Text
        DescriptionLabel.UseMnemonic = False
        AddHandler DescriptionLabel.HyperlinkClick, AddressOf LinkClick

        ' 
        ' ImagePanel1
        ' 
        ContentPictureBox1.Dock = DockStyle.Fill
        ContentPictureBox1.Image = Content.Image1
        ContentPictureBox1.SizeMode = PictureBoxSizeMode.Zoom

        ImagePanel1.Dock = DockStyle.Fill
        ImagePanel1.BackColor = Color.Transparent
        ImagePanel1.Padding = New Padding(10)
        ImagePanel1.Margin = New Padding(0)
        ImagePanel1.Controls.Add(ContentPictureBox1)

        ' 
        ' ContentPictureBox2
        ' 
        ContentPictureBox2.Dock = DockStyle.Fill
        ContentPictureBox2.Image = Content.Image2
        ContentPictureBox2.SizeMode = PictureBoxSizeMode.Zoom

        ' 
        ' ImagePanel2
        ' 
        ImagePanel2.Dock = DockStyle.Fill
        ImagePanel2.BackColor = Color.Transparent
        ImagePanel2.Padding = New Padding(10)
        ImagePanel2.Margin = New Padding(0)
        ImagePanel2.Controls.Add(ContentPictureBox2)

        ' 
        ' CTableLayoutPanel
        ' 
        CTableLayoutPanel.ColumnCount = 2
        CTableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        CTableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        CTableLayoutPanel.Dock = DockStyle.Fill
        ' RowCount is 3 but four row styles are added. The fourth style applies when a control is
        ' placed in row 3 in the layouts below.
        CTableLayoutPanel.RowCount = 3

        CTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 40))
        CTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 12))
        CTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 320))
        CTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))

        CTableLayoutPanel.Controls.Add(TitleLabel, 0, 0)
        CTableLayoutPanel.SetColumnSpan(TitleLabel, 2)

        CTableLayoutPanel.Controls.Add(TitleSeparator, 0, 1)
        CTableLayoutPanel.Controls.Add(DescriptionLabel, 0, 2)
        CTableLayoutPanel.SetColumnSpan(TitleSeparator, 2)

        ' Both images: the description fills the left column of rows 2 and 3, Image1 sits at right
        ' in row 2 and Image2 at right in row 3.
        If Content.Image1 IsNot Nothing AndAlso Content.Image2 IsNot Nothing Then
            CTableLayoutPanel.SetRowSpan(DescriptionLabel, 2)
            CTableLayoutPanel.Controls.Add(ImagePanel1, 1, 2)
            CTableLayoutPanel.Controls.Add(ImagePanel2, 1, 3)
        ElseIf Content.Image1 Is Nothing AndAlso Content.Image2 Is Nothing Then
            CTableLayoutPanel.SetRowSpan(DescriptionLabel, 2)
            CTableLayoutPanel.SetColumnSpan(DescriptionLabel, 2)

        Else
            ' Only Image2: the description takes the full width of row 2 and Image2 the full width
            ' of row 3 below it. Only Image1: the description sits left and Image1 right, both
            ' spanning rows 2 and 3. Image panels not placed in a layout stay unparented.
            If Content.Image1 Is Nothing Then
                CTableLayoutPanel.SetColumnSpan(DescriptionLabel, 2)
                CTableLayoutPanel.Controls.Add(ImagePanel2, 0, 3)
                CTableLayoutPanel.SetColumnSpan(ImagePanel2, 2)
            Else
                CTableLayoutPanel.SetRowSpan(DescriptionLabel, 2)
                CTableLayoutPanel.Controls.Add(ImagePanel1, 1, 2)
                CTableLayoutPanel.SetRowSpan(ImagePanel1, 2)
            End If
        End If
        ContentPanel.Controls.Add(CTableLayoutPanel)

        ContentPanel.ResumeLayout(True)
        CTableLayoutPanel.ResumeLayout(True)
        TitleLabel.ResumeLayout(True)
        TitleSeparator.ResumeLayout(True)
        DescriptionLabel.ResumeLayout(True)
        ImagePanel1.ResumeLayout(True)
        ContentPictureBox1.ResumeLayout(True)
        ImagePanel2.ResumeLayout(True)
        ContentPictureBox2.ResumeLayout(True)
        Return ContentPanel
    End Function

    ''' <summary>
    ''' The hyperlink target is parsed as a HelpEnum member name, e.g. a link "NewInThisVersion"
    ''' opens that help entry. Numeric strings also parse, and anything that fails to parse opens
    ''' Home.
    ''' </summary>
    Private Sub LinkClick(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs)
        Dim result As HelpSource.HelpEnum
        If [Enum].TryParse(e.Link, result) Then
            HelpSource.HelpLinks(result).OpenHelpFile()
        Else
            HelpSource.HelpLinks(HelpSource.HelpEnum.Home).OpenHelpFile()
        End If
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ' The startup preference is written here when OK is clicked, copying the checkbox state.
        GeneralPref.ShowNewVersionWelcomeAtStartup = CHK_ShowOnStart.Checked
        Me.Close()

    End Sub

    ''' <summary>
    ''' Drag state for moving the form by its banner. MouseDown records both start points, MouseMove
    ''' applies the cursor offset to them, and MouseUp ends the drag.
    ''' </summary>
    Private Dragging As Boolean
    Private DragCursorPoint As Drawing.Point
    Private DragFormPoint As Drawing.Point
    Private Sub Banner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Banner.MouseDown
        Dragging = True
        DragCursorPoint = Cursor.Position
        DragFormPoint = Me.Location
    End Sub

    Private Sub Banner_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Banner.MouseMove
        If Dragging Then
            ' Offset is measured in screen coordinates from the press point. If the press was at
            ' (500,300) with the form at (100,100) and the cursor is now at (520,310), the form
            ' moves to (120,110).
            Dim dif As Drawing.Point = Drawing.Point.Subtract(Cursor.Position, New Drawing.Size(DragCursorPoint))
            Me.Location = Drawing.Point.Add(DragFormPoint, New Drawing.Size(dif))
        End If
    End Sub

    Private Sub Banner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Banner.MouseUp
        Dragging = False
    End Sub
#Region "Features Class"
    ''' <summary>
    ''' XmlSerializer shape of the features file: a root Features element holding repeated Feature
    ''' elements directly, with no wrapping array element.
    ''' </summary>
    <System.SerializableAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
    System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)>
    Public Class Features

        Private featureField() As FeaturesFeature

        <System.Xml.Serialization.XmlElementAttribute("Feature")>
        Public Property Feature() As FeaturesFeature()
            Get
                Return Me.featureField
            End Get
            Set(value As FeaturesFeature())
                Me.featureField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One Feature element. Caption, Title, Text, ImageResource1 and ImageResource2 are child
    ''' elements, while apps is an attribute that AddContent matches against AppName.
    ''' </summary>
    <System.SerializableAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
    Public Class FeaturesFeature

        Private captionField As String

        Private titleField As String

        Private textField As String

        Private imageResource1Field As String

        Private imageResource2Field As String

        Private appsField As String

        Public Property Caption() As String
            Get
                Return Me.captionField
            End Get
            Set(ByVal value As String)
                Me.captionField = value
            End Set
        End Property

        Public Property Title() As String
            Get
                Return Me.titleField
            End Get
            Set(ByVal value As String)
                Me.titleField = value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set(ByVal value As String)
                Me.textField = value
            End Set
        End Property

        Public Property ImageResource1() As String
            Get
                Return Me.imageResource1Field
            End Get
            Set(ByVal value As String)
                Me.imageResource1Field = value
            End Set
        End Property

        Public Property ImageResource2() As String
            Get
                Return Me.imageResource2Field
            End Get
            Set(ByVal value As String)
                Me.imageResource2Field = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property apps() As String
            Get
                Return Me.appsField
            End Get
            Set(ByVal value As String)
                Me.appsField = value
            End Set
        End Property
    End Class

#End Region

End Class
