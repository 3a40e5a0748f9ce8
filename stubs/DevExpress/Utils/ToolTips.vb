' Stand-in for the tooltip classes of DevExpress.Utils: ToolTipController (shows hints in a
' small top-most window and asks its owner for them on hover), SuperToolTip and its items,
' the event-argument classes and DefaultToolTipController.

Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace DevExpress.Utils

    ''' <summary>Image settings of a tooltip item or hint.</summary>
    Public Class ToolTipItemImageOptions
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property Images As Object
        Public Property Alignment As ToolTipImageAlignment
        Public Property ImageToTextDistance As Integer = 6
        Public Property SvgImage As Svg.SvgImage

        ''' <summary>The image to draw: Image, else Images(ImageIndex), else the SVG's picture.</summary>
        Public Function GetImage() As Image
            If Image IsNot Nothing Then Return Image
            If ImageIndex >= 0 AndAlso Images IsNot Nothing Then
                Dim list As ImageList = TryCast(Images, ImageList)
                If list IsNot Nothing AndAlso ImageIndex < list.Images.Count Then Return list.Images(ImageIndex)
                Dim coll As ImageCollection = TryCast(Images, ImageCollection)
                If coll IsNot Nothing AndAlso ImageIndex < coll.Images.Count Then Return coll.Images(ImageIndex)
            End If
            ' Render here yields only a blank bitmap of the SVG's size, so an SVG hint image shows
            ' as empty space, whereas DevExpress draws the picture.
            If SvgImage IsNot Nothing Then Return SvgImage.Render(Nothing)
            Return Nothing
        End Function
    End Class

    ''' <summary>One part of a SuperToolTip.</summary>
    Public MustInherit Class BaseToolTipItem
        Public Property Tag As Object
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
        Public Property Text As String = ""
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
        Public ReadOnly Property ImageOptions As New ToolTipItemImageOptions()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property LeftIndent As Integer

        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
    End Class

    Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class

    Public Class ToolTipSeparatorItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseToolTipItem)

        Public Overloads Function Add(text As String) As ToolTipItem
            Dim item As New ToolTipItem() With {.Text = text}
            Add(item)
            Return item
        End Function

        Public Function AddSeparator() As ToolTipSeparatorItem
            Dim item As New ToolTipSeparatorItem()
            Add(item)
            Return item
        End Function
    End Class

    ''' <summary>A tooltip made of a title, text items and separators.</summary>
    Public Class SuperToolTip
        Public ReadOnly Property Items As New ToolTipItemCollection()
        Public Property MaxWidth As Integer
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
        Public Property DistanceBetweenItems As Integer = 4
        Public Property FixedTooltipWidth As Boolean

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Items.Count = 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            Dim parts As New List(Of String)
            For Each it As BaseToolTipItem In Items
                Dim ti As ToolTipItem = TryCast(it, ToolTipItem)
                If ti IsNot Nothing AndAlso Not String.IsNullOrEmpty(ti.Text) Then parts.Add(ti.Text)
            Next
            Return String.Join(vbCrLf, parts)
        End Function
    End Class

    ''' <summary>What a controller shows for one object of a control.</summary>
    Public Class ToolTipControlInfo
        Public Sub New()
        End Sub
        Public Sub New(obj As Object, text As String)
            Me.Object = obj
            Me.Text = text
        End Sub
        Public Sub New(obj As Object, text As String, title As String)
            Me.New(obj, text)
            Me.Title = title
        End Sub

        Public Property [Object] As Object
        Public Property Text As String
        Public Property Title As String
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipType As ToolTipType
        Public Property ToolTipLocation As ToolTipLocation
        Public Property ToolTipPosition As Point = New Point(-10000, -10000)
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
        Public Property ImmediateToolTip As Boolean
        Public Property ToolTipImage As Image
    End Class

    ''' <summary>Everything a hint needs to be shown.</summary>
    Public Class ToolTipControllerShowEventArgs
        Inherits EventArgs

        Public Sub New()
        End Sub

        Public Property ToolTip As String = ""
        Public Property Title As String = ""
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipType As ToolTipType
        Public Property ToolTipLocation As ToolTipLocation
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
        Public Property AutoHide As Boolean = True
        Public Property ShowBeak As Boolean
        Public Property Rounded As Boolean
        Public Property SelectedControl As Control
        Public Property SelectedObject As Object
        Public ReadOnly Property ImageOptions As New ToolTipItemImageOptions()
    End Class

    Public Class ToolTipControllerGetActiveObjectInfoEventArgs
        Inherits EventArgs

        Public Sub New(control As Control, obj As Object, info As ToolTipControlInfo, controlMousePosition As Point)
            Me.SelectedControl = control
            Me.SelectedObject = obj
            Me.Info = info
            Me.ControlMousePosition = controlMousePosition
        End Sub

        Public ReadOnly Property SelectedControl As Control
        Public ReadOnly Property SelectedObject As Object
        Public Property Info As ToolTipControlInfo
        Public ReadOnly Property ControlMousePosition As Point
    End Class

    Public Class HyperlinkClickEventArgs
        Inherits EventArgs
        Public Property Link As String = ""
        Public Property Text As String = ""
        Public Property MouseArgs As MouseEventArgs
    End Class

    Public Class OpenHyperlinkEventArgs
        Inherits EventArgs
        Public Sub New(link As String)
            Me.Link = link
        End Sub
        Public ReadOnly Property Link As String
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub ToolTipControllerGetActiveObjectInfoEventHandler(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs)
    Public Delegate Sub HyperlinkClickEventHandler(sender As Object, e As HyperlinkClickEventArgs)
    Public Delegate Sub ToolTipControllerBeforeShowEventHandler(sender As Object, e As ToolTipControllerShowEventArgs)

    ''' <summary>Shows hints for its client controls and on request.</summary>
    Public Class ToolTipController
        Inherits Component

        Private Shared _default As ToolTipController

        ''' <summary>The controller that controls use when none is set.</summary>
        Public Shared ReadOnly Property DefaultController As ToolTipController
            Get
                If _default Is Nothing Then _default = New ToolTipController()
                Return _default
            End Get
        End Property

        Public Event GetActiveObjectInfo As ToolTipControllerGetActiveObjectInfoEventHandler
        Public Event HyperlinkClick As HyperlinkClickEventHandler
        Public Event BeforeShow As ToolTipControllerBeforeShowEventHandler

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property AppearanceTitle As New AppearanceObject()
        Public Property AutoPopDelay As Integer = 5000
        Public Property InitialDelay As Integer = 500
        ''' <summary>
        ''' ReshowDelay is never read here, so every new hint waits the full InitialDelay;
        ''' DevExpress uses the shorter ReshowDelay when the pointer moves from one shown hint to
        ''' the next.
        ''' </summary>
        Public Property ReshowDelay As Integer = 100
        Public Property KeepWhileHovered As Boolean
        ''' <summary>
        ''' Rounded, ShowBeak, ToolTipType and ToolTipLocation are stored but never read, so each
        ''' hint is drawn as a plain rectangle placed by the given point or the anchor rule in the
        ''' hover tick; DevExpress uses them to shape the hint and position it around the cursor or
        ''' control.
        ''' </summary>
        Public Property Rounded As Boolean
        Public Property ShowBeak As Boolean
        Public Property AllowHtmlText As Boolean
        Public Property Active As Boolean = True
        Public Property ToolTipType As ToolTipType
        Public Property ToolTipAnchor As ToolTipAnchor
        Public Property ToolTipLocation As ToolTipLocation

        Private ReadOnly _clients As New List(Of Control)
        Private ReadOnly _superTips As New Dictionary(Of Control, SuperToolTip)
        Private ReadOnly _texts As New Dictionary(Of Control, String)
        Private ReadOnly _titles As New Dictionary(Of Control, String)
        Private ReadOnly _anchors As New Dictionary(Of Control, ToolTipAnchor)
        Private ReadOnly _html As New Dictionary(Of Control, DefaultBoolean)
        Private WithEvents _hoverTimer As New Timer()
        Private WithEvents _hideTimer As New Timer()
        Private _hoverControl As Control
        Private _hoverPoint As Point
        Private _window As HintWindow
        Private _shownObject As Object

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Lets the controller raise GetActiveObjectInfo and show hints over this control.</summary>
        Public Sub AddClientControl(control As Control)
            If control Is Nothing OrElse _clients.Contains(control) Then Return
            _clients.Add(control)
            AddHandler control.MouseMove, AddressOf Client_MouseMove
            AddHandler control.MouseLeave, AddressOf Client_MouseLeave
            AddHandler control.MouseDown, AddressOf Client_MouseDown
        End Sub

        Public Sub RemoveClientControl(control As Control)
            If control Is Nothing OrElse Not _clients.Remove(control) Then Return
            RemoveHandler control.MouseMove, AddressOf Client_MouseMove
            RemoveHandler control.MouseLeave, AddressOf Client_MouseLeave
            RemoveHandler control.MouseDown, AddressOf Client_MouseDown
        End Sub

        Public Sub SetSuperTip(control As Control, value As SuperToolTip)
            If control Is Nothing Then Return
            _superTips(control) = value
            AddClientControl(control)
        End Sub

        Public Function GetSuperTip(control As Control) As SuperToolTip
            Dim st As SuperToolTip = Nothing
            If control IsNot Nothing Then _superTips.TryGetValue(control, st)
            Return st
        End Function

        Public Sub SetToolTip(control As Control, value As String)
            If control Is Nothing Then Return
            _texts(control) = value
            AddClientControl(control)
        End Sub

        Public Function GetToolTip(control As Control) As String
            Dim s As String = Nothing
            If control IsNot Nothing Then _texts.TryGetValue(control, s)
            Return s
        End Function

        Public Sub SetTitle(control As Control, value As String)
            If control Is Nothing Then Return
            _titles(control) = value
            AddClientControl(control)
        End Sub

        Public Sub SetToolTipAnchor(control As Control, value As ToolTipAnchor)
            If control Is Nothing Then Return
            _anchors(control) = value
        End Sub

        Public Sub SetAllowHtmlText(control As Control, value As DefaultBoolean)
            If control Is Nothing Then Return
            _html(control) = value
        End Sub

        Private Sub Client_MouseMove(sender As Object, e As MouseEventArgs)
            Dim c As Control = DirectCast(sender, Control)
            If c Is _hoverControl AndAlso e.Location = _hoverPoint Then Return
            _hoverControl = c
            _hoverPoint = e.Location
            If _window IsNot Nothing AndAlso _window.Visible AndAlso _window.AutoHideHint Then
                ' Moving onto another object hides the hint; the next pause shows the new one.
                Dim obj As Object = QueryObject(c, e.Location)
                If obj Is Nothing OrElse Not obj.Equals(_shownObject) Then HideHint()
            End If
            _hoverTimer.Stop()
            _hoverTimer.Interval = Math.Max(1, InitialDelay)
            If Active Then _hoverTimer.Start()
        End Sub

        Private Sub Client_MouseLeave(sender As Object, e As EventArgs)
            _hoverTimer.Stop()
            _hoverControl = Nothing
            If _window IsNot Nothing AndAlso _window.AutoHideHint Then
                If KeepWhileHovered AndAlso _window.Visible AndAlso _window.Bounds.Contains(Control.MousePosition) Then Return
                HideHint()
            End If
        End Sub

        Private Sub Client_MouseDown(sender As Object, e As MouseEventArgs)
            _hoverTimer.Stop()
            HideHint()
        End Sub

        Private Function QueryObject(c As Control, pt As Point) As Object
            Dim info As ToolTipControlInfo = QueryInfo(c, pt)
            If info Is Nothing Then Return Nothing
            Return If(info.Object, CObj(c))
        End Function

        Private Function QueryInfo(c As Control, pt As Point) As ToolTipControlInfo
            Dim args As New ToolTipControllerGetActiveObjectInfoEventArgs(c, Nothing, Nothing, pt)
            RaiseEvent GetActiveObjectInfo(Me, args)
            If args.Info IsNot Nothing Then Return args.Info
            Dim st As SuperToolTip = GetSuperTip(c)
            Dim text As String = GetToolTip(c)
            Dim title As String = Nothing
            _titles.TryGetValue(c, title)
            If (st Is Nothing OrElse st.IsEmpty) AndAlso String.IsNullOrEmpty(text) AndAlso String.IsNullOrEmpty(title) Then Return Nothing
            Dim info As New ToolTipControlInfo(c, text, title)
            info.SuperTip = st
            Dim html As DefaultBoolean
            If _html.TryGetValue(c, html) Then info.AllowHtmlText = html
            Return info
        End Function

        Private Sub _hoverTimer_Tick(sender As Object, e As EventArgs) Handles _hoverTimer.Tick
            _hoverTimer.Stop()
            Dim c As Control = _hoverControl
            If c Is Nothing OrElse c.IsDisposed OrElse Not c.Visible Then Return
            Dim info As ToolTipControlInfo = QueryInfo(c, _hoverPoint)
            If info Is Nothing Then Return
            Dim args As New ToolTipControllerShowEventArgs()
            args.ToolTip = If(info.Text, "")
            args.Title = If(info.Title, "")
            args.SuperTip = info.SuperTip
            args.ToolTipType = info.ToolTipType
            args.AllowHtmlText = info.AllowHtmlText
            args.ImageOptions.Image = info.ToolTipImage
            args.SelectedControl = c
            args.SelectedObject = info.Object
            Dim screenPt As Point
            If info.ToolTipPosition.X <> -10000 Then
                screenPt = info.ToolTipPosition
            Else
                Dim anchor As ToolTipAnchor = ToolTipAnchor
                _anchors.TryGetValue(c, anchor)
                If anchor = ToolTipAnchor.Object Then
                    screenPt = c.PointToScreen(New Point(0, c.Height))
                Else
                    screenPt = Control.MousePosition
                    screenPt.Offset(0, Cursor.Current.Size.Height \ 2 + 4)
                End If
            End If
            ShowHint(args, screenPt)
            _shownObject = If(info.Object, CObj(c))
        End Sub

        Private Sub _hideTimer_Tick(sender As Object, e As EventArgs) Handles _hideTimer.Tick
            _hideTimer.Stop()
            If KeepWhileHovered AndAlso _window IsNot Nothing AndAlso _window.Visible AndAlso _window.Bounds.Contains(Control.MousePosition) Then
                _hideTimer.Start()
                Return
            End If
            HideHint()
        End Sub

        ''' <summary>Shows a plain text hint at a screen point.</summary>
        Public Sub ShowHint(toolTip As String, location As Point)
            Dim args As New ToolTipControllerShowEventArgs() With {.ToolTip = toolTip}
            ShowHint(args, location)
        End Sub

        Public Sub ShowHint(toolTip As String, title As String, location As Point)
            Dim args As New ToolTipControllerShowEventArgs() With {.ToolTip = toolTip, .Title = title}
            ShowHint(args, location)
        End Sub

        Public Sub ShowHint(info As ToolTipControlInfo, location As Point)
            If info Is Nothing Then Return
            Dim args As New ToolTipControllerShowEventArgs()
            args.ToolTip = If(info.Text, "") : args.Title = If(info.Title, "")
            args.SuperTip = info.SuperTip : args.AllowHtmlText = info.AllowHtmlText
            args.ImageOptions.Image = info.ToolTipImage
            ShowHint(args, location)
        End Sub

        Public Sub ShowHint(info As ToolTipControlInfo)
            ShowHint(info, Control.MousePosition)
        End Sub

        ''' <summary>Shows the hint the arguments describe, its top-left corner at a screen point.</summary>
        Public Sub ShowHint(args As ToolTipControllerShowEventArgs, location As Point)
            If args Is Nothing Then Return
            RaiseEvent BeforeShow(Me, args)
            HideHint()
            _window = New HintWindow(Me, args)
            If Not _window.HasContent Then
                ' Nothing to say: no window, as with an empty tooltip.
                _window.Dispose()
                _window = Nothing
                Return
            End If
            _window.ShowAt(location)
            If args.AutoHide AndAlso AutoPopDelay > 0 Then
                _hideTimer.Interval = AutoPopDelay
                _hideTimer.Start()
            End If
        End Sub

        Public Sub ShowHint(args As ToolTipControllerShowEventArgs)
            ShowHint(args, Control.MousePosition)
        End Sub

        ''' <summary>Closes the hint, if one is shown.</summary>
        Public Sub HideHint()
            _hideTimer.Stop()
            _shownObject = Nothing
            If _window IsNot Nothing Then
                Dim w As HintWindow = _window
                _window = Nothing
                w.Close()
                w.Dispose()
            End If
        End Sub

        Friend Sub OnLinkClicked(link As String, text As String, e As MouseEventArgs)
            RaiseEvent HyperlinkClick(Me, New HyperlinkClickEventArgs() With {.Link = link, .Text = text, .MouseArgs = e})
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                HideHint()
                For Each c As Control In _clients.ToArray()
                    RemoveClientControl(c)
                Next
                _hoverTimer.Dispose()
                _hideTimer.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The small top-most window that paints a hint.</summary>
    Friend Class HintWindow
        Inherits Form

        Private Const Pad As Integer = 6
        Private ReadOnly _owner As ToolTipController
        Private ReadOnly _args As ToolTipControllerShowEventArgs
        Private ReadOnly _blocks As New List(Of Block)
        Private _firstLink As String
        Private _firstLinkText As String

        Private Class Block
            Public Text As String
            Public Font As Font
            Public Color As Color
            Public Image As Image
            Public Separator As Boolean
            Public Bounds As Rectangle
            Public ImageBounds As Rectangle
        End Class

        Friend ReadOnly Property HasContent As Boolean
            Get
                Return _blocks.Exists(Function(b) Not b.Separator)
            End Get
        End Property

        Friend ReadOnly Property AutoHideHint As Boolean
            Get
                Return _args.AutoHide
            End Get
        End Property

        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property

        Public Sub New(owner As ToolTipController, args As ToolTipControllerShowEventArgs)
            _owner = owner
            _args = args
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            TopMost = True
            DoubleBuffered = True
            ' Without an explicit back color the hint takes the system info color, where
            ' DevExpress paints it with the active skin's colors.
            BackColor = If(owner.Appearance.Options.UseBackColor, owner.Appearance.BackColor, SystemColors.Info)
            BuildBlocks()
        End Sub

        Private Function Html(flag As DefaultBoolean) As Boolean
            If flag = DefaultBoolean.True Then Return True
            If flag = DefaultBoolean.False Then Return False
            Return _owner.AllowHtmlText
        End Function

        ''' <summary>Plain text of simple markup: br becomes a line break, href links are noted, tags go.</summary>
        Private Function PlainText(s As String, markup As Boolean) As String
            If s Is Nothing Then Return ""
            If Not markup Then Return s
            Dim m As Match = Regex.Match(s, "<href\s*=\s*""?([^"">]*)""?\s*>(.*?)</href>", RegexOptions.IgnoreCase)
            If m.Success AndAlso _firstLink Is Nothing Then
                _firstLink = m.Groups(1).Value
                _firstLinkText = Regex.Replace(m.Groups(2).Value, "<[^>]+>", "")
            End If
            Dim t As String = Regex.Replace(s, "<br\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
            ' Formatting tags such as b, i, u or color are removed and their effect is lost,
            ' whereas DevExpress renders them; only the first href found across the whole hint is
            ' kept as a link.
            t = Regex.Replace(t, "<[^>]+>", "")
            Return t.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&")
        End Function

        Private Sub AddText(text As String, font As Font, color As Color, image As Image)
            If String.IsNullOrEmpty(text) AndAlso image Is Nothing Then Return
            _blocks.Add(New Block() With {.Text = text, .Font = font, .Color = color, .Image = image})
        End Sub

        Private Sub BuildBlocks()
            Dim textFont As Font = _owner.Appearance.Font
            Dim titleFont As Font = _owner.AppearanceTitle.Font
            If Not _owner.AppearanceTitle.Options.UseFont Then titleFont = New Font(textFont, FontStyle.Bold)
            Dim textColor As Color = If(_owner.Appearance.Options.UseForeColor, _owner.Appearance.ForeColor, SystemColors.InfoText)
            Dim titleColor As Color = If(_owner.AppearanceTitle.Options.UseForeColor, _owner.AppearanceTitle.ForeColor, textColor)
            If _args.SuperTip IsNot Nothing AndAlso Not _args.SuperTip.IsEmpty Then
                For Each it As BaseToolTipItem In _args.SuperTip.Items
                    If TypeOf it Is ToolTipSeparatorItem Then
                        _blocks.Add(New Block() With {.Separator = True})
                        Continue For
                    End If
                    Dim ti As ToolTipItem = DirectCast(it, ToolTipItem)
                    Dim flag As DefaultBoolean = If(ti.AllowHtmlText <> DefaultBoolean.Default, ti.AllowHtmlText, _args.SuperTip.AllowHtmlText)
                    If TypeOf ti Is ToolTipTitleItem Then
                        AddText(PlainText(ti.Text, Html(flag)), titleFont, titleColor, ti.ImageOptions.GetImage())
                    Else
                        AddText(PlainText(ti.Text, Html(flag)), If(ti.Appearance.Options.UseFont, ti.Appearance.Font, textFont), If(ti.Appearance.Options.UseForeColor, ti.Appearance.ForeColor, textColor), ti.ImageOptions.GetImage())
                    End If
                Next
            Else
                AddText(PlainText(_args.Title, Html(_args.AllowHtmlText)), titleFont, titleColor, Nothing)
                AddText(PlainText(_args.ToolTip, Html(_args.AllowHtmlText)), textFont, textColor, _args.ImageOptions.GetImage())
            End If
        End Sub

        Friend Sub ShowAt(location As Point)
            ' FixedTooltipWidth is not read, so the window shrinks to its widest block even when
            ' it is set; DevExpress keeps such a tooltip at MaxWidth.
            Dim maxWidth As Integer = 350
            If _args.SuperTip IsNot Nothing AndAlso _args.SuperTip.MaxWidth > 0 Then maxWidth = _args.SuperTip.MaxWidth
            Dim gap As Integer = If(_args.SuperTip IsNot Nothing, _args.SuperTip.DistanceBetweenItems, 4)
            Dim y As Integer = Pad, width As Integer = 0
            For Each b As Block In _blocks
                If b.Separator Then
                    b.Bounds = New Rectangle(Pad, y, 0, 5)
                    y += 5 + gap
                    Continue For
                End If
                ' ToolTipItem.LeftIndent is not read, so text starts at the padding or just after
                ' its image; DevExpress indents the item by that amount.
                Dim x As Integer = Pad, h As Integer = 0
                If b.Image IsNot Nothing Then
                    b.ImageBounds = New Rectangle(x, y, b.Image.Width, b.Image.Height)
                    ' The image always sits left of the text with a fixed 6-pixel gap, because
                    ' ImageOptions.Alignment and ImageToTextDistance are not read; DevExpress
                    ' places the image by them.
                    x += b.Image.Width + 6
                    h = b.Image.Height
                End If
                Dim sz As Size = Size.Empty
                If Not String.IsNullOrEmpty(b.Text) Then
                    sz = TextRenderer.MeasureText(b.Text, b.Font, New Size(Math.Max(20, maxWidth - x - Pad), 0), TextFormatFlags.WordBreak)
                End If
                b.Bounds = New Rectangle(x, y, sz.Width, sz.Height)
                width = Math.Max(width, x + sz.Width)
                y += Math.Max(h, sz.Height) + gap
            Next
            Dim clientSize As New Size(Math.Max(20, width + Pad), Math.Max(16, y - gap + Pad))
            For Each b As Block In _blocks
                If b.Separator Then b.Bounds = New Rectangle(Pad, b.Bounds.Y, clientSize.Width - 2 * Pad, 5)
            Next
            Dim area As Rectangle = Screen.FromPoint(location).WorkingArea
            Dim pt As Point = location
            If pt.X + clientSize.Width > area.Right Then pt.X = Math.Max(area.Left, area.Right - clientSize.Width)
            If pt.Y + clientSize.Height > area.Bottom Then pt.Y = Math.Max(area.Top, location.Y - clientSize.Height - 8)
            Bounds = New Rectangle(pt, clientSize)
            Show()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim border As Color = If(_owner.Appearance.Options.UseBorderColor, _owner.Appearance.BorderColor, SystemColors.ControlDark)
            Using p As New Pen(border)
                g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
            For Each b As Block In _blocks
                If b.Separator Then
                    Using p As New Pen(SystemColors.ControlDark)
                        g.DrawLine(p, b.Bounds.Left, b.Bounds.Top + 2, b.Bounds.Right, b.Bounds.Top + 2)
                    End Using
                    Continue For
                End If
                If b.Image IsNot Nothing Then g.DrawImage(b.Image, b.ImageBounds)
                If Not String.IsNullOrEmpty(b.Text) Then
                    TextRenderer.DrawText(g, b.Text, b.Font, b.Bounds, b.Color, TextFormatFlags.WordBreak)
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            ' A click anywhere on the window raises HyperlinkClick for the first link, while
            ' DevExpress raises it only when the link text itself is clicked.
            If _firstLink IsNot Nothing Then _owner.OnLinkClicked(_firstLink, _firstLinkText, e)
        End Sub
    End Class

    ''' <summary>A component that gives its container's controls HTML and supertip settings.</summary>
    Public Class DefaultToolTipController
        Inherits Component

        Private ReadOnly _controller As New ToolTipController()

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property DefaultController As ToolTipController
            Get
                Return _controller
            End Get
        End Property

        Public Sub SetAllowHtmlText(control As Control, value As DefaultBoolean)
            _controller.SetAllowHtmlText(control, value)
        End Sub

        Public Sub SetSuperTip(control As Control, value As SuperToolTip)
            _controller.SetSuperTip(control, value)
        End Sub

        Public Sub SetToolTip(control As Control, value As String)
            _controller.SetToolTip(control, value)
        End Sub

        Public Sub SetTitle(control As Control, value As String)
            _controller.SetTitle(control, value)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _controller.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
