' Stand-in for the DevExpress.XtraEditors containers: XtraUserControl, PanelControl, XtraPanel,
' GroupControl, XtraScrollableControl, SidePanel, SplitContainerControl and its SplitGroupPanel,
' PopupContainerControl, SeparatorControl, RangeControl, SvgImageBox and TileGroup; and for the
' header buttons of a group (DevExpress.XtraEditors.ButtonPanel, ButtonsPanelControl).

Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    ''' <summary>A user control with an appearance; the program's own user controls derive from it.</summary>
    Public Class XtraUserControl
        Inherits UserControl

        Public Sub New()
            AddHandler Appearance.Changed, Sub(s, e) ApplyAppearance(Me, Appearance)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)
    End Class

    ''' <summary>A panel with a DevExpress border style and appearance.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Private _borderStyle As BorderStyles = BorderStyles.Default
        Private _contentImage As Image

        Public Sub New()
            MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            AddHandler Appearance.Changed, Sub(s, e) ApplyAppearance(Me, Appearance)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                MyBase.BorderStyle = ToBorderStyle(value)
            End Set
        End Property

        Public Property ContentImage As Image
            Get
                Return _contentImage
            End Get
            Set(value As Image)
                _contentImage = value
                BackgroundImage = value
            End Set
        End Property

        ''' <summary>
        ''' Only stored here: the content image is drawn as the Windows Forms background image in
        ''' that image's own layout, whereas a DevExpress PanelControl places ContentImage according
        ''' to this alignment.
        ''' </summary>
        Public Property ContentImageAlignment As ContentAlignment = ContentAlignment.MiddleCenter

        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A plain scrolling panel. It is built on the Windows Forms tab page (itself a panel) so
    ''' that XtraTabPage can derive from it: code casts tab pages to XtraPanel.
    ''' </summary>
    Public Class XtraPanel
        Inherits TabPage

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)
    End Class

    ''' <summary>A panel that scrolls its content.</summary>
    Public Class XtraScrollableControl
        Inherits Panel

        Public Sub New()
            AutoScroll = True
            AddHandler Appearance.Changed, Sub(s, e) ApplyAppearance(Me, Appearance)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)
    End Class

    ''' <summary>A panel docked at a side of its parent, with a splitter line on its inner edge.</summary>
    Public Class SidePanel
        Inherits Panel

        Private _dragging As Boolean
        Private _dragStart As Point
        Private _startSize As Size
        Private Const Grip As Integer = 4

        Public Property AllowResize As Boolean = True

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = ClientRectangle
            Using p As New Pen(SystemColors.ControlDark)
                Select Case Dock
                    Case DockStyle.Left : e.Graphics.DrawLine(p, r.Right - 1, 0, r.Right - 1, r.Bottom)
                    Case DockStyle.Right : e.Graphics.DrawLine(p, 0, 0, 0, r.Bottom)
                    Case DockStyle.Top : e.Graphics.DrawLine(p, 0, r.Bottom - 1, r.Right, r.Bottom - 1)
                    Case DockStyle.Bottom : e.Graphics.DrawLine(p, 0, 0, r.Right, 0)
                End Select
            End Using
        End Sub

        Private Function OnEdge(pt As Point) As Boolean
            Select Case Dock
                Case DockStyle.Left : Return pt.X >= Width - Grip
                Case DockStyle.Right : Return pt.X <= Grip
                Case DockStyle.Top : Return pt.Y >= Height - Grip
                Case DockStyle.Bottom : Return pt.Y <= Grip
            End Select
            Return False
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If AllowResize AndAlso e.Button = MouseButtons.Left AndAlso OnEdge(e.Location) Then
                _dragging = True
                _dragStart = Control.MousePosition
                _startSize = Size
                Capture = True
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragging Then
                Dim d As Point = Control.MousePosition - New Size(_dragStart)
                Select Case Dock
                    Case DockStyle.Left : Width = Math.Max(Grip, _startSize.Width + d.X)
                    Case DockStyle.Right : Width = Math.Max(Grip, _startSize.Width - d.X)
                    Case DockStyle.Top : Height = Math.Max(Grip, _startSize.Height + d.Y)
                    Case DockStyle.Bottom : Height = Math.Max(Grip, _startSize.Height - d.Y)
                End Select
            ElseIf AllowResize AndAlso OnEdge(e.Location) Then
                Cursor = If(Dock = DockStyle.Left OrElse Dock = DockStyle.Right, Cursors.VSplit, Cursors.HSplit)
            Else
                Cursor = Cursors.Default
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _dragging = False
            Capture = False
        End Sub
    End Class

    ''' <summary>Image settings of a group caption.</summary>
    Public Class GroupCaptionImageOptions
        Public Property Image As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
        Public Property Location As GroupElementLocation
    End Class

    ''' <summary>
    ''' A group box with a caption bar: caption text and image, caption appearance and custom
    ''' header buttons that raise CustomButtonClick.
    ''' </summary>
    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Private ReadOnly _headerButtons As New FlowLayoutPanel()
        Private _showCaption As Boolean = True

        Public Sub New()
            _headerButtons.AutoSize = True
            _headerButtons.AutoSizeMode = AutoSizeMode.GrowAndShrink
            _headerButtons.WrapContents = False
            _headerButtons.Margin = Padding.Empty
            _headerButtons.Padding = Padding.Empty
            _headerButtons.BackColor = Color.Transparent
            _headerButtons.Visible = False
            MyBase.Controls.Add(_headerButtons)
            AddHandler CustomHeaderButtons.CollectionChanged, Sub(s, e) BuildHeaderButtons()
            AddHandler Appearance.Changed, Sub(s, e) ApplyAppearance(Me, Appearance)
            AddHandler AppearanceCaption.Changed, Sub(s, e) Invalidate()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearanceCaption As New AppearanceObject()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property CaptionImageOptions As New GroupCaptionImageOptions()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property CustomHeaderButtons As New BaseButtonCollection()

        Public Property CustomHeaderButtonsLocation As GroupElementLocation
        Public Property ToolTipController As ToolTipController
        Public Property BorderStyle As BorderStyles = BorderStyles.Default

        Public Property CaptionImage As Image
            Get
                Return CaptionImageOptions.Image
            End Get
            Set(value As Image)
                CaptionImageOptions.Image = value
                Invalidate()
            End Set
        End Property

        Public Property ShowCaption As Boolean
            Get
                Return _showCaption
            End Get
            Set(value As Boolean)
                _showCaption = value
                Invalidate()
            End Set
        End Property

        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
            BuildHeaderButtons()
        End Sub

        ''' <summary>Shows each visible header button as a small flat button in the caption bar.</summary>
        Private Sub BuildHeaderButtons()
            For Each c As Control In _headerButtons.Controls.Cast(Of Control).ToList()
                c.Dispose()
            Next
            _headerButtons.Controls.Clear()
            For Each b As IBaseButton In CustomHeaderButtons
                Dim props As IButtonProperties = b.Properties
                If Not props.Visible Then Continue For
                Dim host As New Button()
                host.FlatStyle = FlatStyle.Flat
                host.FlatAppearance.BorderSize = 0
                host.AutoSize = True
                host.AutoSizeMode = AutoSizeMode.GrowAndShrink
                host.Margin = New Padding(1, 0, 1, 0)
                host.Text = If(props.UseCaption, props.Caption, "")
                host.Image = props.Image
                host.TextImageRelation = TextImageRelation.ImageBeforeText
                host.Enabled = props.Enabled
                host.TabStop = False
                If Not String.IsNullOrEmpty(props.ToolTip) Then SetHint(host, props.ToolTip)
                Dim pressed As IBaseButton = b
                AddHandler host.Click, Sub(s, e) OnCustomButtonClick(pressed)
                _headerButtons.Controls.Add(host)
            Next
            _headerButtons.Visible = _headerButtons.Controls.Count > 0
            LayoutHeaderButtons()
        End Sub

        Private Sub LayoutHeaderButtons()
            If Not _headerButtons.Visible Then Return
            Dim x As Integer
            If CustomHeaderButtonsLocation = GroupElementLocation.AfterText OrElse CustomHeaderButtonsLocation = GroupElementLocation.AfterImage Then
                Using g As Graphics = CreateGraphics()
                    x = 8 + If(CaptionImage IsNot Nothing, CaptionImage.Width + 4, 0) + CInt(g.MeasureString(Text, CaptionFont()).Width) + 4
                End Using
            Else
                x = Width - _headerButtons.Width - 4
            End If
            _headerButtons.Location = New Point(Math.Max(0, x), 0)
            _headerButtons.BringToFront()
        End Sub

        Protected Overridable Sub OnCustomButtonClick(button As IBaseButton)
            Dim props As IButtonProperties = button.Properties
            If props.Style = ButtonStyle.CheckButton Then props.Checked = Not props.Checked
            RaiseEvent CustomButtonClick(Me, New DevExpress.XtraBars.Docking2010.BaseButtonEventArgs(button))
            BuildHeaderButtons()
        End Sub

        Private Function CaptionFont() As Font
            Return If(AppearanceCaption.Options.UseFont, AppearanceCaption.Font, Font)
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            LayoutHeaderButtons()
        End Sub

        ''' <summary>Draws the frame, the caption's image and text in the caption appearance.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim f As Font = CaptionFont()
            Dim textSize As Size = If(_showCaption, TextRenderer.MeasureText(g, Text, f), Size.Empty)
            Dim captionHeight As Integer = Math.Max(textSize.Height, If(CaptionImage IsNot Nothing, CaptionImage.Height, 0))
            Dim top As Integer = captionHeight \ 2
            If BorderStyle <> BorderStyles.NoBorder Then
                ControlPaint.DrawBorder(g, New Rectangle(0, top, Width, Height - top), SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            If Not _showCaption Then Return
            Dim x As Integer = 8
            Dim captionRect As New Rectangle(x - 2, 0, textSize.Width + 4 + If(CaptionImage IsNot Nothing, CaptionImage.Width + 4, 0), captionHeight)
            Using b As New SolidBrush(If(AppearanceCaption.Options.UseBackColor AndAlso Not AppearanceCaption.BackColor.IsEmpty, AppearanceCaption.BackColor, BackColor))
                g.FillRectangle(b, captionRect)
            End Using
            If CaptionImage IsNot Nothing Then
                g.DrawImage(CaptionImage, x, (captionHeight - CaptionImage.Height) \ 2, CaptionImage.Width, CaptionImage.Height)
                x += CaptionImage.Width + 4
            End If
            Dim fore As Color = If(AppearanceCaption.Options.UseForeColor AndAlso Not AppearanceCaption.ForeColor.IsEmpty, AppearanceCaption.ForeColor, ForeColor)
            TextRenderer.DrawText(g, Text, f, New Point(x, (captionHeight - textSize.Height) \ 2), If(Enabled, fore, SystemColors.GrayText))
        End Sub

        Public Event CustomButtonClick As DevExpress.XtraBars.Docking2010.BaseButtonEventHandler
    End Class

    ''' <summary>One side of a SplitContainerControl: a group with an optional caption.</summary>
    <ToolboxItem(False)>
    Public Class SplitGroupPanel
        Inherits GroupControl

        Public Sub New()
            ShowCaption = False
            BorderStyle = BorderStyles.NoBorder
            Dock = DockStyle.Fill
        End Sub

        ''' <summary>The smallest size the splitter leaves this side.</summary>
        Public Property MinSize As Integer
            Get
                Dim owner As SplitContainerControl = TryCast(Parent?.Parent, SplitContainerControl)
                If owner Is Nothing Then Return 0
                Return If(owner.Panel1 Is Me, owner.Panel1MinSize, owner.Panel2MinSize)
            End Get
            Set(value As Integer)
                Dim owner As SplitContainerControl = TryCast(Parent?.Parent, SplitContainerControl)
                If owner Is Nothing Then Return
                Try
                    If owner.Panel1 Is Me Then owner.Panel1MinSize = value Else owner.Panel2MinSize = value
                Catch ex As ArgumentOutOfRangeException
                    ' Larger than the container is now: the splitter keeps its present limit.
                End Try
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Two panels with a movable splitter. Panel1 and Panel2 are groups filling the two sides;
    ''' Horizontal (the default) puts them side by side.
    ''' </summary>
    Public Class SplitContainerControl
        Inherits SplitContainer

        Private ReadOnly _panel1 As New SplitGroupPanel()
        Private ReadOnly _panel2 As New SplitGroupPanel()
        Private _collapsePanel As SplitCollapsePanel

        Public Sub New()
            MyBase.Panel1.Controls.Add(_panel1)
            MyBase.Panel2.Controls.Add(_panel2)
            Orientation = Orientation.Vertical
        End Sub

        Public Shadows ReadOnly Property Panel1 As SplitGroupPanel
            Get
                Return _panel1
            End Get
        End Property

        Public Shadows ReadOnly Property Panel2 As SplitGroupPanel
            Get
                Return _panel2
            End Get
        End Property

        ''' <summary>True puts the panels side by side, False one above the other.</summary>
        Public Property Horizontal As Boolean
            Get
                Return Orientation = Orientation.Vertical
            End Get
            Set(value As Boolean)
                Orientation = If(value, Orientation.Vertical, Orientation.Horizontal)
            End Set
        End Property

        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(value As Integer)
                Try
                    SplitterDistance = Math.Max(0, value)
                Catch ex As ArgumentOutOfRangeException
                    ' Not room for it at the present size: go as near as the size allows.
                    Dim limit As Integer = If(Orientation = Orientation.Vertical, Width, Height) - SplitterWidth - Panel2MinSize
                    If limit > Panel1MinSize Then SplitterDistance = Math.Max(Panel1MinSize, Math.Min(limit, value))
                End Try
            End Set
        End Property

        Public Property ShowCaption As Boolean
            Get
                Return _panel1.ShowCaption
            End Get
            Set(value As Boolean)
                _panel1.ShowCaption = value
                _panel2.ShowCaption = value
            End Set
        End Property

        Public Property CollapsePanel As SplitCollapsePanel
            Get
                Return _collapsePanel
            End Get
            Set(value As SplitCollapsePanel)
                _collapsePanel = value
            End Set
        End Property

        Public Property Collapsed As Boolean
            Get
                Return Panel1Collapsed OrElse Panel2Collapsed
            End Get
            Set(value As Boolean)
                Panel1Collapsed = value AndAlso _collapsePanel = SplitCollapsePanel.Panel1
                Panel2Collapsed = value AndAlso _collapsePanel = SplitCollapsePanel.Panel2
            End Set
        End Property

        Public Property PanelVisibility As SplitPanelVisibility
            Get
                If Panel1Collapsed Then Return SplitPanelVisibility.Panel2
                If Panel2Collapsed Then Return SplitPanelVisibility.Panel1
                Return SplitPanelVisibility.Both
            End Get
            Set(value As SplitPanelVisibility)
                Panel1Collapsed = (value = SplitPanelVisibility.Panel2)
                Panel2Collapsed = (value = SplitPanelVisibility.Panel1)
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)
    End Class

    Public Enum SplitPanelVisibility
        Both = 0
        Panel1
        Panel2
    End Enum

    ''' <summary>A panel shown as the drop-down of a PopupContainerEdit.</summary>
    <ToolboxItem(True)>
    Public Class PopupContainerControl
        Inherits PanelControl

        Public Sub New()
            Visible = False
        End Sub

        ''' <summary>The editor whose popup is showing this control.</summary>
        <Browsable(False)>
        Public Property OwnerEdit As PopupContainerEdit
    End Class

    ''' <summary>A horizontal or vertical line that separates controls.</summary>
    Public Class SeparatorControl
        Inherits Control
        Implements ISupportInitialize

        Private _lineColor As Color = Color.Empty
        Private _lineThickness As Integer = 1
        Private _lineAlignment As Alignment = Alignment.Center
        Private _lineOrientation As Orientation = Orientation.Horizontal

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            Padding = New Padding(9)
            TabStop = False
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(value As Color)
                _lineColor = value
                Invalidate()
            End Set
        End Property

        Public Property LineThickness As Integer
            Get
                Return _lineThickness
            End Get
            Set(value As Integer)
                _lineThickness = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Public Property LineAlignment As Alignment
            Get
                Return _lineAlignment
            End Get
            Set(value As Alignment)
                _lineAlignment = value
                Invalidate()
            End Set
        End Property

        Public Property LineOrientation As Orientation
            Get
                Return _lineOrientation
            End Get
            Set(value As Orientation)
                _lineOrientation = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = New Rectangle(Padding.Left, Padding.Top, Width - Padding.Horizontal, Height - Padding.Vertical)
            Dim c As Color = If(_lineColor.IsEmpty, If(ForeColor.IsEmpty, SystemColors.ControlDark, ForeColor), _lineColor)
            Using b As New SolidBrush(c)
                If _lineOrientation = Orientation.Horizontal Then
                    Dim y As Integer = If(_lineAlignment = Alignment.Near, r.Top, If(_lineAlignment = Alignment.Far, r.Bottom - _lineThickness, r.Top + (r.Height - _lineThickness) \ 2))
                    e.Graphics.FillRectangle(b, r.Left, y, r.Width, _lineThickness)
                Else
                    Dim x As Integer = If(_lineAlignment = Alignment.Near, r.Left, If(_lineAlignment = Alignment.Far, r.Right - _lineThickness, r.Left + (r.Width - _lineThickness) \ 2))
                    e.Graphics.FillRectangle(b, x, r.Top, _lineThickness, r.Height)
                End If
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A selected range of a RangeControl.</summary>
    Public Class RangeControlRange
        Public Sub New()
        End Sub

        Public Sub New(minimum As Object, maximum As Object)
            Me.Minimum = minimum
            Me.Maximum = maximum
        End Sub

        Public Property Minimum As Object
        Public Property Maximum As Object
        Public Property Owner As RangeControl
    End Class

    Public Class RangeControlRangeEventArgs
        Inherits EventArgs

        Public Property Range As RangeControlRange
    End Class

    Public Delegate Sub RangeChangedEventHandler(sender As Object, range As RangeControlRangeEventArgs)

    ''' <summary>
    ''' A strip with a selected range between two handles that the user drags. The whole strip
    ''' spans the range first selected, widened when a later selection falls outside it.
    ''' </summary>
    Public Class RangeControl
        Inherits Control
        Implements ISupportInitialize

        Private _selectedRange As RangeControlRange
        Private _lowest As Double = 0
        Private _highest As Double = 1
        Private _dragHandle As Integer = -1
        Private Const HandleWidth As Integer = 6

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>
        ''' Client and VisibleRangeMaximumScaleFactor are only stored here: this stub draws a plain
        ''' strip and never queries a client, whereas a DevExpress RangeControl paints its strip
        ''' through the client it is given.
        ''' </summary>
        Public Property Client As Object
        Public Property VisibleRangeMaximumScaleFactor As Double = Double.PositiveInfinity

        Public Property SelectedRange As RangeControlRange
            Get
                Return _selectedRange
            End Get
            Set(value As RangeControlRange)
                _selectedRange = value
                If value IsNot Nothing Then
                    value.Owner = Me
                    Dim lo As Double = ToDouble(value.Minimum), hi As Double = ToDouble(value.Maximum)
                    If _highest <= _lowest OrElse (_lowest = 0 AndAlso _highest = 1) Then
                        _lowest = lo : _highest = hi
                    Else
                        _lowest = Math.Min(_lowest, lo) : _highest = Math.Max(_highest, hi)
                    End If
                End If
                Invalidate()
                RaiseEvent RangeChanged(Me, New RangeControlRangeEventArgs With {.Range = value})
            End Set
        End Property

        Private Shared Function ToDouble(v As Object) As Double
            If v Is Nothing Then Return 0
            If TypeOf v Is Date Then Return DirectCast(v, Date).ToOADate()
            Return Convert.ToDouble(v)
        End Function

        Private Function XOf(v As Double) As Integer
            If _highest <= _lowest Then Return 0
            Return CInt((v - _lowest) / (_highest - _lowest) * (Width - 2 * HandleWidth)) + HandleWidth
        End Function

        Private Function ValueOf(x As Integer) As Double
            Return _lowest + (Math.Max(HandleWidth, Math.Min(Width - HandleWidth, x)) - HandleWidth) / Math.Max(1, Width - 2 * HandleWidth) * (_highest - _lowest)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            If _selectedRange Is Nothing Then Return
            Dim x1 As Integer = XOf(ToDouble(_selectedRange.Minimum)), x2 As Integer = XOf(ToDouble(_selectedRange.Maximum))
            Using b As New SolidBrush(Color.FromArgb(60, SystemColors.Highlight))
                g.FillRectangle(b, x1, 1, Math.Max(1, x2 - x1), Height - 2)
            End Using
            g.FillRectangle(SystemBrushes.ControlDark, x1 - HandleWidth \ 2, 1, HandleWidth, Height - 2)
            g.FillRectangle(SystemBrushes.ControlDark, x2 - HandleWidth \ 2, 1, HandleWidth, Height - 2)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If _selectedRange Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            Dim x1 As Integer = XOf(ToDouble(_selectedRange.Minimum)), x2 As Integer = XOf(ToDouble(_selectedRange.Maximum))
            If Math.Abs(e.X - x1) <= HandleWidth Then
                _dragHandle = 0
            ElseIf Math.Abs(e.X - x2) <= HandleWidth Then
                _dragHandle = 1
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _dragHandle < 0 Then Return
            Dim v As Double = ValueOf(e.X)
            If _dragHandle = 0 Then
                _selectedRange.Minimum = Math.Min(v, ToDouble(_selectedRange.Maximum))
            Else
                _selectedRange.Maximum = Math.Max(v, ToDouble(_selectedRange.Minimum))
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If _dragHandle >= 0 Then
                _dragHandle = -1
                RaiseEvent RangeChanged(Me, New RangeControlRangeEventArgs With {.Range = _selectedRange})
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Event RangeChanged As RangeChangedEventHandler
    End Class

    ''' <summary>A box that shows a vector image (drawn from its raster rendering).</summary>
    Public Class SvgImageBox
        Inherits PictureBox
        Implements ISupportInitialize

        Private _svgImage As DevExpress.Utils.Svg.SvgImage
        Private _sizeMode As SvgImageSizeMode

        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
            Get
                Return _svgImage
            End Get
            Set(value As DevExpress.Utils.Svg.SvgImage)
                _svgImage = value
                Image = If(value Is Nothing, Nothing, value.Render(Nothing))
            End Set
        End Property

        Public Shadows Property SizeMode As SvgImageSizeMode
            Get
                Return _sizeMode
            End Get
            Set(value As SvgImageSizeMode)
                _sizeMode = value
                Select Case value
                    Case SvgImageSizeMode.Stretch : MyBase.SizeMode = PictureBoxSizeMode.StretchImage
                    ' Squeeze is mapped to Zoom here, so a small image is enlarged to fill the
                    ' box, whereas DevExpress Squeeze only shrinks an image larger than the box
                    ' and shows a smaller one at its actual size.
                    Case SvgImageSizeMode.Zoom, SvgImageSizeMode.Squeeze : MyBase.SizeMode = PictureBoxSizeMode.Zoom
                    Case Else : MyBase.SizeMode = PictureBoxSizeMode.Normal
                End Select
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A group of tiles; it keeps its name and items.</summary>
    <ToolboxItem(False)>
    Public Class TileGroup
        Inherits Component

        Public Property Name As String = ""
        Public Property Text As String = ""
        Public ReadOnly Property Items As New List(Of Object)
    End Class

    ''' <summary>Message boxes; they hand on to the Windows Forms message box.</summary>
    Public NotInheritable Class XtraMessageBox
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Each overload passes its arguments straight to the Windows Forms MessageBox, so the box
        ''' has the standard Windows look rather than the skinned DevExpress dialog that
        ''' XtraMessageBox shows.
        ''' </summary>
        Public Shared Function Show(text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function

        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return MessageBox.Show(text, caption)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String) As DialogResult
            Return MessageBox.Show(owner, text)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String) As DialogResult
            Return MessageBox.Show(owner, text, caption)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
    End Class

    ''' <summary>The text box inside a text editor (here the editor is the text box itself).</summary>
    <ToolboxItem(False)>
    Public Class TextBoxMaskBox
        Inherits TextBox
    End Class

    ''' <summary>Global settings of the editors.</summary>
    Public NotInheritable Class WindowsFormsSettings
        Private Sub New()
        End Sub

        Public Shared Property AllowHoverAnimation As DefaultBoolean = DefaultBoolean.Default
        Public Shared Property DefaultFont As Font
            Get
                Return AppearanceObject.DefaultFont
            End Get
            Set(value As Font)
                AppearanceObject.DefaultFont = value
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    ''' <summary>A picture box that shows one of its images at a time.</summary>
    Public Class ImageSlider
        Inherits PictureBox

        Private _index As Integer = -1

        Public ReadOnly Property Images As New List(Of Image)

        Public Property CurrentImageIndex As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Images.Count Then Return
                _index = value
                Image = Images(value)
            End Set
        End Property

        Public Sub SlideNext()
            If Images.Count > 0 Then CurrentImageIndex = (_index + 1) Mod Images.Count
        End Sub

        Public Sub SlidePrev()
            If Images.Count > 0 Then CurrentImageIndex = (_index - 1 + Images.Count) Mod Images.Count
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.ViewInfo

    ''' <summary>What a check editor cell paints: its check box settings.</summary>
    Public Class CheckEditViewInfo
        Public Sub New(item As DevExpress.XtraEditors.Repository.RepositoryItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As DevExpress.XtraEditors.Repository.RepositoryItem
        Public Property CheckInfo As New CheckObjectInfoArgs()
        Public Property EditValue As Object
        Public Property Bounds As Rectangle
    End Class

End Namespace

Namespace DevExpress.XtraEditors.ButtonPanel

    Public Enum ButtonStyle
        PushButton = 0
        CheckButton
    End Enum

    ''' <summary>The settings of a header button.</summary>
    Public Interface IButtonProperties
        Property Caption As String
        Property Image As Image
        Property ToolTip As String
        Property Visible As Boolean
        Property Enabled As Boolean
        Property Checked As Boolean
        Property Tag As Object
        Property UseCaption As Boolean
        Property Style As ButtonStyle
        Property GroupIndex As Integer
    End Interface

    ''' <summary>A header button of a group, dock panel or document group.</summary>
    Public Interface IBaseButton
        ReadOnly Property Properties As IButtonProperties
    End Interface

    ''' <summary>The header buttons of a group.</summary>
    Public Class BaseButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of IBaseButton)

        Public Event CollectionChanged As EventHandler

        Public Sub AddRange(buttons As IBaseButton())
            If buttons Is Nothing Then Return
            For Each b As IBaseButton In buttons
                MyBase.Add(b)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As IBaseButton)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.ButtonsPanelControl

    Public Class ButtonImageOptions
        Public Property Image As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
        Public Property ImageIndex As Integer = -1
    End Class

    ''' <summary>A button in a group's caption bar.</summary>
    Public Class GroupBoxButton
        Implements IBaseButton, IButtonProperties

        Public Sub New()
        End Sub

        Public Sub New(caption As String, useCaption As Boolean, imageOptions As ButtonImageOptions, style As DevExpress.XtraBars.Docking2010.ButtonStyle,
                       toolTip As String, width As Integer, enabled As Boolean, superTip As SuperToolTip,
                       visible As Boolean, checked As Boolean, useImage As Boolean, tag As Object, groupIndex As Integer)
            Me.Caption = caption
            Me.UseCaption = useCaption
            If imageOptions IsNot Nothing Then Me.ImageOptions = imageOptions
            Me.Style = If(style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, ButtonStyle.CheckButton, ButtonStyle.PushButton)
            Me.ToolTip = toolTip
            Me.Width = width
            Me.Enabled = enabled
            Me.SuperTip = superTip
            Me.Visible = visible
            Me.Checked = checked AndAlso Me.Style = ButtonStyle.CheckButton
            Me.UseImage = useImage
            Me.Tag = tag
            Me.GroupIndex = groupIndex
        End Sub

        Public ReadOnly Property Properties As IButtonProperties Implements IBaseButton.Properties
            Get
                Return Me
            End Get
        End Property

        Public Property ImageOptions As New ButtonImageOptions()
        Public Property Caption As String = "" Implements IButtonProperties.Caption
        Public Property ToolTip As String = "" Implements IButtonProperties.ToolTip
        Public Property Visible As Boolean = True Implements IButtonProperties.Visible
        Public Property Enabled As Boolean = True Implements IButtonProperties.Enabled
        Public Property Checked As Boolean Implements IButtonProperties.Checked
        Public Property Tag As Object Implements IButtonProperties.Tag
        Public Property UseCaption As Boolean = True Implements IButtonProperties.UseCaption
        Public Property Style As ButtonStyle Implements IButtonProperties.Style
        Public Property GroupIndex As Integer = -1 Implements IButtonProperties.GroupIndex
        ''' <summary>
        ''' UseImage is only stored here: GroupControl's caption bar shows the button's image
        ''' whatever this says, whereas in DevExpress False hides the image.
        ''' </summary>
        Public Property UseImage As Boolean = True
        Public Property Width As Integer = -1
        Public Property SuperTip As SuperToolTip

        Public Property Image As Image Implements IButtonProperties.Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
    End Class

End Namespace
