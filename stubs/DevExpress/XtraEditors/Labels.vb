' Stand-in for DevExpress.XtraEditors.LabelControl, HyperlinkLabelControl, SimpleButton and
' DropDownButton. The label keeps HTML-like text (bold, colour and <href=...> tags): it shows the
' plain text and makes each href a link whose click raises HyperlinkClick.

Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    ''' <summary>Image settings of a label.</summary>
    Public Class LabelControlImageOptions
        Friend Event Changed As EventHandler
        Private _image As Image
        Private _alignment As ContentAlignment = ContentAlignment.MiddleLeft

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Alignment As ContentAlignment
            Get
                Return _alignment
            End Get
            Set(value As ContentAlignment)
                _alignment = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' ImageIndex, ImageList, SvgImage and SvgImageSize are only stored, and the stub label
        ''' shows nothing but Image. DevExpress also draws the indexed list image or the SVG image.
        ''' </summary>
        Public Property ImageIndex As Integer = -1
        Public Property ImageList As Object
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
    End Class

    ''' <summary>
    ''' A label. With AllowHtmlString its text may carry tags; the label shows the text without
    ''' them, with line breaks for &lt;br&gt;, and each &lt;href=target&gt;text&lt;/href&gt; as a
    ''' link that raises HyperlinkClick with the target.
    ''' </summary>
    Public Class LabelControl
        Inherits LinkLabel

        Private _rawText As String = ""
        Private _allowHtml As Boolean
        Private _autoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default
        Private _imageAlignToText As ImageAlignToText = ImageAlignToText.None
        Private ReadOnly _links As New List(Of KeyValuePair(Of Integer, String))

        Public Sub New()
            LinkBehavior = LinkBehavior.HoverUnderline
            AutoSize = True
            AddHandler Appearance.Changed, Sub(s, e) ApplyLabelAppearance()
            AddHandler ImageOptions.Changed, Sub(s, e) ApplyImage()
            ShowText()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()
        ''' <summary>
        ''' AppearanceHovered, AppearancePressed and AppearanceDisabled are never read by the stub
        ''' label, so only Appearance changes what is drawn. DevExpress switches to these
        ''' appearances for the hover, press and disabled states.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceHovered As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearancePressed As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ImageOptions As New LabelControlImageOptions()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)

        ''' <summary>
        ''' LineOrientation and LineVisible are only stored, so no line is drawn next to the text.
        ''' In DevExpress, LineVisible draws that line.
        ''' </summary>
        Public Property LineOrientation As LabelLineOrientation
        Public Property LineVisible As Boolean
        ''' <summary>
        ''' ToolTipController and SuperTip are only stored on the stub label, so hovering it shows
        ''' no tip. In DevExpress, the label shows its tip on hover.
        ''' </summary>
        Public Property ToolTipController As ToolTipController
        Public Property SuperTip As SuperToolTip

        ''' <summary>The text as set, tags included (the base control holds the shown text).</summary>
        Public Shadows Property Text As String
            Get
                Return _rawText
            End Get
            Set(value As String)
                _rawText = If(value, "")
                ShowText()
            End Set
        End Property

        Public Property AllowHtmlString As Boolean
            Get
                Return _allowHtml
            End Get
            Set(value As Boolean)
                _allowHtml = value
                ShowText()
            End Set
        End Property

        Public Shadows Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _autoSizeMode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
                FitHeight()
            End Set
        End Property

        Public Property ImageAlignToText As ImageAlignToText
            Get
                Return _imageAlignToText
            End Get
            Set(value As ImageAlignToText)
                _imageAlignToText = value
                ApplyImage()
            End Set
        End Property

        ''' <summary>A whole-text link (the hyperlink label) or none (a plain label).</summary>
        Friend Overridable ReadOnly Property WholeTextIsLink As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Shows the plain text and sets the links of the href tags.</summary>
        Private Sub ShowText()
            _links.Clear()
            Dim plain As String = If(_allowHtml, StripTags(_rawText, _links), _rawText)
            MyBase.Text = plain
            Links.Clear()
            If WholeTextIsLink Then
                If plain.Length > 0 Then Links.Add(0, plain.Length, plain)
            Else
                For Each l As KeyValuePair(Of Integer, String) In _links
                    Dim parts() As String = l.Value.Split(ChrW(0))
                    If parts(1).Length > 0 Then Links.Add(l.Key, parts(1).Length, parts(0))
                Next
            End If
            FitHeight()
        End Sub

        ''' <summary>Removes the tags; each href's start, target and text go to links (target and text joined by a NUL).</summary>
        Friend Shared Function StripTags(html As String, links As List(Of KeyValuePair(Of Integer, String))) As String
            Dim sb As New System.Text.StringBuilder()
            Dim hrefTarget As String = Nothing
            Dim hrefStart As Integer
            For Each m As Match In Regex.Matches(html, "<[^<>]*>|[^<]+|<")
                Dim token As String = m.Value
                If token.Length > 1 AndAlso token.StartsWith("<") AndAlso token.EndsWith(">") Then
                    Dim tag As String = token.Substring(1, token.Length - 2).Trim()
                    Dim lower As String = tag.ToLowerInvariant()
                    ' Every tag other than br and href is dropped with no effect, so bold, italic,
                    ' colour or size tags give plain text here. DevExpress renders that
                    ' formatting.
                    If lower = "br" OrElse lower = "br/" Then
                        sb.Append(vbCrLf)
                    ElseIf lower.StartsWith("href") Then
                        Dim eq As Integer = tag.IndexOf("="c)
                        hrefTarget = If(eq >= 0, tag.Substring(eq + 1).Trim().Trim(""""c), "")
                        hrefStart = sb.Length
                    ElseIf lower = "/href" Then
                        If hrefTarget IsNot Nothing Then links.Add(New KeyValuePair(Of Integer, String)(hrefStart, hrefTarget & ChrW(0) & sb.ToString(hrefStart, sb.Length - hrefStart)))
                        hrefTarget = Nothing
                    End If
                Else
                    sb.Append(token.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&"))
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>In vertical auto-size mode, the height follows the wrapped text.</summary>
        Private Sub FitHeight()
            If _autoSizeMode <> LabelAutoSizeMode.Vertical OrElse Width <= 0 Then Return
            Dim s As Size = TextRenderer.MeasureText(MyBase.Text, Font, New Size(Width - Padding.Horizontal, Integer.MaxValue), TextFormatFlags.WordBreak)
            Height = s.Height + Padding.Vertical
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If _autoSizeMode = LabelAutoSizeMode.Vertical Then FitHeight()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            FitHeight()
        End Sub

        Private Sub ApplyLabelAppearance()
            ApplyAppearance(Me, Appearance)
            If Appearance.Options.UseTextOptions Then
                Dim h As HorzAlignment = Appearance.TextOptions.HAlignment
                Dim v As VertAlignment = Appearance.TextOptions.VAlignment
                Dim row As Integer = If(v = VertAlignment.Top, 0, If(v = VertAlignment.Bottom, 2, 1))
                Dim col As Integer = If(h = HorzAlignment.Center, 1, If(h = HorzAlignment.Far, 2, 0))
                Dim aligns() As ContentAlignment = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight,
                                                    ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight,
                                                    ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
                TextAlign = aligns(row * 3 + col)
                If Appearance.TextOptions.WordWrap = WordWrap.Wrap AndAlso _autoSizeMode = LabelAutoSizeMode.Default Then AutoSize = False
            End If
            FitHeight()
        End Sub

        Private Sub ApplyImage()
            MyBase.Image = ImageOptions.Image
            If ImageOptions.Image Is Nothing Then Return
            Select Case _imageAlignToText
                Case ImageAlignToText.None
                    ImageAlign = ImageOptions.Alignment
                Case ImageAlignToText.LeftTop, ImageAlignToText.LeftCenter, ImageAlignToText.LeftBottom
                    ImageAlign = If(_imageAlignToText = ImageAlignToText.LeftTop, ContentAlignment.TopLeft, If(_imageAlignToText = ImageAlignToText.LeftBottom, ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft))
                    Padding = New Padding(ImageOptions.Image.Width + 4, Padding.Top, Padding.Right, Padding.Bottom)
                ' Right, top and bottom alignments are collapsed: each Right value places the
                ' image at MiddleRight, each Top value at TopCenter and each Bottom value at
                ' BottomCenter, so their second part is ignored. DevExpress honours each of the
                ' twelve positions.
                Case ImageAlignToText.RightTop, ImageAlignToText.RightCenter, ImageAlignToText.RightBottom
                    ImageAlign = ContentAlignment.MiddleRight
                    Padding = New Padding(Padding.Left, Padding.Top, ImageOptions.Image.Width + 4, Padding.Bottom)
                Case ImageAlignToText.TopLeft, ImageAlignToText.TopCenter, ImageAlignToText.TopRight
                    ImageAlign = ContentAlignment.TopCenter
                    Padding = New Padding(Padding.Left, ImageOptions.Image.Height + 4, Padding.Right, Padding.Bottom)
                Case Else
                    ImageAlign = ContentAlignment.BottomCenter
                    Padding = New Padding(Padding.Left, Padding.Top, Padding.Right, ImageOptions.Image.Height + 4)
            End Select
        End Sub

        Protected Overrides Sub OnLinkClicked(e As LinkLabelLinkClickedEventArgs)
            MyBase.OnLinkClicked(e)
            Dim args As New HyperlinkClickEventArgs()
            args.Link = Convert.ToString(e.Link.LinkData)
            args.Text = MyBase.Text.Substring(e.Link.Start, Math.Min(e.Link.Length, MyBase.Text.Length - e.Link.Start))
            ' The mouse arguments carry only the button, a click count of 1 and location (0, 0).
            ' In DevExpress they report where the link was clicked.
            args.MouseArgs = New MouseEventArgs(e.Button, 1, 0, 0, 0)
            RaiseEvent HyperlinkClick(Me, args)
        End Sub

        Public Event HyperlinkClick As HyperlinkClickEventHandler
    End Class

    ''' <summary>A label whose whole text is a link; clicking it raises Click (and HyperlinkClick).</summary>
    Public Class HyperlinkLabelControl
        Inherits LabelControl

        Friend Overrides ReadOnly Property WholeTextIsLink As Boolean
            Get
                Return Not AllowHtmlString
            End Get
        End Property
    End Class

    ''' <summary>Image settings of a button.</summary>
    Public Class SimpleButtonImageOptions
        Friend Event Changed As EventHandler
        Private _image As Image
        Private _imageIndex As Integer = -1
        Private _imageList As Object
        Private _imageToTextAlignment As ImageAlignToText = ImageAlignToText.None
        Private _location As ImageLocation = ImageLocation.Default

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return _imageIndex
            End Get
            Set(value As Integer)
                _imageIndex = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ImageList As Object
            Get
                Return _imageList
            End Get
            Set(value As Object)
                _imageList = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ImageToTextAlignment As ImageAlignToText
            Get
                Return _imageToTextAlignment
            End Get
            Set(value As ImageAlignToText)
                _imageToTextAlignment = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Location As ImageLocation
            Get
                Return _location
            End Get
            Set(value As ImageLocation)
                _location = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' SvgImage, SvgImageSize and ImageToTextIndent are never read by the stub button. It shows
        ''' only Image or the list image and keeps the WinForms gap between image and text.
        ''' DevExpress draws the SVG image and uses the indent.
        ''' </summary>
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
        Public Property ImageToTextIndent As Integer = 4

        ''' <summary>The image to show: the own image, else the indexed one of the image list.</summary>
        Friend Function CurrentImage() As Image
            Return If(_image, DevExpress.XtraEditors.Repository.RepositoryItem.ImageFrom(_imageList, _imageIndex))
        End Function
    End Class

    ''' <summary>A push button with DevExpress appearances and image options.</summary>
    Public Class SimpleButton
        Inherits Button

        Private _buttonStyle As BorderStyles = BorderStyles.Default

        Public Sub New()
            AddHandler Appearance.Changed, Sub(s, e) ApplyButtonAppearance()
            AddHandler ImageOptions.Changed, Sub(s, e) ApplyImage()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()
        ''' <summary>
        ''' Of AppearanceHovered and AppearancePressed only the back colour is used, and only
        ''' through FlatAppearance, so it shows only when ButtonStyle makes the button flat.
        ''' AppearanceDisabled is never read. DevExpress applies all of these states in full.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceHovered As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearancePressed As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ImageOptions As New SimpleButtonImageOptions()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)

        Private _allowFocus As Boolean = True

        ''' <summary>False keeps the button from taking the focus (it still clicks).</summary>
        Public Property AllowFocus As Boolean
            Get
                Return _allowFocus
            End Get
            Set(value As Boolean)
                _allowFocus = value
                SetStyle(ControlStyles.Selectable, value)
                TabStop = value
            End Set
        End Property

        Private _toolTip As String = ""
        Private _toolTipController As ToolTipController
        Private _superTip As SuperToolTip

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                SetHint(Me, _toolTip)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                _toolTipController = value
                SetControllerHint(value, Me, _toolTip, _superTip)
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                SetControllerHint(_toolTipController, Me, Nothing, value)
            End Set
        End Property

        Public Property ButtonStyle As BorderStyles
            Get
                Return _buttonStyle
            End Get
            Set(value As BorderStyles)
                _buttonStyle = value
                Select Case value
                    Case BorderStyles.NoBorder
                        FlatStyle = FlatStyle.Flat
                        FlatAppearance.BorderSize = 0
                    Case BorderStyles.Flat, BorderStyles.UltraFlat, BorderStyles.HotFlat, BorderStyles.Office2003, BorderStyles.Simple
                        FlatStyle = FlatStyle.Flat
                        FlatAppearance.BorderSize = 1
                    Case Else
                        FlatStyle = FlatStyle.Standard
                End Select
                ApplyButtonAppearance()
            End Set
        End Property

        Private Sub ApplyButtonAppearance()
            ApplyAppearance(Me, Appearance)
            If Appearance.Options.UseBorderColor AndAlso Not Appearance.BorderColor.IsEmpty AndAlso FlatStyle = FlatStyle.Flat Then FlatAppearance.BorderColor = Appearance.BorderColor
            If AppearanceHovered.Options.UseBackColor AndAlso Not AppearanceHovered.BackColor.IsEmpty Then FlatAppearance.MouseOverBackColor = AppearanceHovered.BackColor
            If AppearancePressed.Options.UseBackColor AndAlso Not AppearancePressed.BackColor.IsEmpty Then FlatAppearance.MouseDownBackColor = AppearancePressed.BackColor
            If Appearance.Options.UseTextOptions Then
                Dim h As HorzAlignment = Appearance.TextOptions.HAlignment
                Dim v As VertAlignment = Appearance.TextOptions.VAlignment
                Dim row As Integer = If(v = VertAlignment.Top, 0, If(v = VertAlignment.Bottom, 2, 1))
                Dim col As Integer = If(h = HorzAlignment.Near, 0, If(h = HorzAlignment.Far, 2, 1))
                Dim aligns() As ContentAlignment = {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight,
                                                    ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight,
                                                    ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}
                TextAlign = aligns(row * 3 + col)
            End If
        End Sub

        Private Sub ApplyImage()
            MyBase.Image = ImageOptions.CurrentImage()
            Select Case ImageOptions.ImageToTextAlignment
                Case ImageAlignToText.TopLeft, ImageAlignToText.TopCenter, ImageAlignToText.TopRight
                    TextImageRelation = TextImageRelation.ImageAboveText
                Case ImageAlignToText.BottomLeft, ImageAlignToText.BottomCenter, ImageAlignToText.BottomRight
                    TextImageRelation = TextImageRelation.TextAboveImage
                Case ImageAlignToText.RightTop, ImageAlignToText.RightCenter, ImageAlignToText.RightBottom
                    TextImageRelation = TextImageRelation.TextBeforeImage
                Case ImageAlignToText.LeftTop, ImageAlignToText.LeftCenter, ImageAlignToText.LeftBottom
                    TextImageRelation = TextImageRelation.ImageBeforeText
                Case Else
                    TextImageRelation = TextImageRelation.Overlay
                    Select Case ImageOptions.Location
                        Case ImageLocation.MiddleCenter, ImageLocation.Default : ImageAlign = If(Text = "", ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft)
                        Case ImageLocation.TopCenter : ImageAlign = ContentAlignment.TopCenter
                        Case ImageLocation.TopLeft : ImageAlign = ContentAlignment.TopLeft
                        Case ImageLocation.TopRight : ImageAlign = ContentAlignment.TopRight
                        Case ImageLocation.MiddleLeft : ImageAlign = ContentAlignment.MiddleLeft
                        Case ImageLocation.MiddleRight : ImageAlign = ContentAlignment.MiddleRight
                        Case ImageLocation.BottomCenter : ImageAlign = ContentAlignment.BottomCenter
                        Case ImageLocation.BottomLeft : ImageAlign = ContentAlignment.BottomLeft
                        Case ImageLocation.BottomRight : ImageAlign = ContentAlignment.BottomRight
                    End Select
            End Select
        End Sub

        Public Shadows Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A button with an arrow part at its right. Clicking the arrow raises ArrowButtonClick and
    ''' shows DropDownControl (a context menu, or any popup with ShowPopup); clicking the rest
    ''' raises Click.
    ''' </summary>
    Public Class DropDownButton
        Inherits SimpleButton

        Private Const ArrowWidth As Integer = 16
        Private _pressedOnArrow As Boolean

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceDropDown As New AppearanceObject()
        ''' <summary>
        ''' AppearanceDropDownHovered, AppearanceDropDownPressed and AppearanceDropDownDisabled are
        ''' never read. Of AppearanceDropDown only the border colour of the separator line is used.
        ''' DevExpress styles the arrow part with all of them.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceDropDownHovered As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceDropDownPressed As New AppearanceObject()
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceDropDownDisabled As New AppearanceObject()

        Public Property DropDownControl As Object
        Public Property ActAsDropDown As Boolean
        Public Property ShowArrowButton As Boolean = True

        Private Function ArrowBounds() As Rectangle
            Return New Rectangle(Width - ArrowWidth, 0, ArrowWidth, Height)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _pressedOnArrow = ShowArrowButton AndAlso (ActAsDropDown OrElse ArrowBounds().Contains(e.Location))
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If _pressedOnArrow Then
                _pressedOnArrow = False
                RaiseEvent ArrowButtonClick(Me, EventArgs.Empty)
                ShowDropDown()
                Return
            End If
            MyBase.OnClick(e)
        End Sub

        ''' <summary>Shows the drop-down control under the button.</summary>
        Public Sub ShowDropDown()
            Dim where As Point = PointToScreen(New Point(0, Height))
            If TypeOf DropDownControl Is ContextMenuStrip Then
                DirectCast(DropDownControl, ContextMenuStrip).Show(where)
            ElseIf DropDownControl IsNot Nothing Then
                Try
                    ' DropDownControl is late-bound here. An object without a ShowPopup member
                    ' taking the point raises MissingMemberException, which is swallowed, so
                    ' nothing shows and no error surfaces. In DevExpress this property takes only
                    ' its drop-down control interface.
                    DropDownControl.ShowPopup(where)
                Catch ex As MissingMemberException
                End Try
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not ShowArrowButton Then Return
            Dim r As Rectangle = ArrowBounds()
            Dim border As Color = If(AppearanceDropDown.Options.UseBorderColor AndAlso Not AppearanceDropDown.BorderColor.IsEmpty, AppearanceDropDown.BorderColor, SystemColors.ControlDark)
            Using p As New Pen(border)
                e.Graphics.DrawLine(p, r.Left, r.Top + 3, r.Left, r.Bottom - 4)
            End Using
            Dim cx As Integer = r.Left + r.Width \ 2, cy As Integer = r.Top + r.Height \ 2
            Dim tri() As Point = {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)}
            Using b As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                e.Graphics.FillPolygon(b, tri)
            End Using
        End Sub

        Public Event ArrowButtonClick As EventHandler
    End Class

End Namespace
