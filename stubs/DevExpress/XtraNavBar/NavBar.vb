' Stand-in for DevExpress.XtraNavBar: NavBarControl (a panel that stacks its groups, each a caption
' bar over either a list of item links or a control container, expanding and collapsing on a
' caption click), NavBarGroup, NavBarItem, NavBarItemLink, NavBarGroupControlContainer, the hit-test
' and event types, and ViewInfo.CustomDrawObjectEventArgs.

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraNavBar

    ''' <summary>
    ''' Groups and items of a navigation bar are mimicked by a Panel subclass that lays out and
    ''' paints them itself. Adding a group or link to its collection sets the element's
    ''' back-reference (NavBar or Group) and calls NavBarControl.LayoutGroups; changing a caption,
    ''' visibility, image, appearance, style or client height does the same through
    ''' NavElement.OnChanged. LayoutGroups does nothing while BeginUpdate or BeginInit calls
    ''' outnumber EndUpdate or EndInit calls, or while it is already running. Otherwise it stacks
    ''' visible groups from the scroll offset downward, stores CaptionBounds, ClientBounds and each
    ''' link's Bounds, shows only the containers of expanded control-container groups, and sets
    ''' AutoScrollMinSize. OnPaint, CalcHitInfo and OnMouseDown all read those stored bounds, so
    ''' they stay correct only after a layout pass.
    ''' </summary>
    Public Enum NavBarGroupStyle
        [Default] = 0
        LargeIconsText = 1
        SmallIconsText = 2
        SmallIconsList = 3
        LargeIconsList = 4
        ControlContainer = 5
    End Enum

    Public Enum NavBarHitTest
        None = 0
        GroupCaption = 1
        GroupCaptionButton = 2
        Link = 3
        LinkCaption = 4
        LinkImage = 5
        GroupClient = 6
        GroupTopButton = 7
        GroupBottomButton = 8
    End Enum

    ''' <summary>The small and large image of a group or item.</summary>
    Public Class NavBarImageOptions
        Public Event Changed As EventHandler
        Private _small, _large As Image
        Public Property SmallImage As Image
            Get
                Return _small
            End Get
            Set(value As Image)
                _small = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property LargeImage As Image
            Get
                Return _large
            End Get
            Set(value As Image)
                _large = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>What groups and items share: caption, images, appearance and the owning nav bar.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public MustInherit Class NavElement
        Inherits Component
        Private _caption As String = ""
        Private _visible As Boolean = True
        Private ReadOnly _appearance As New AppearanceObject()
        Private ReadOnly _imageOptions As New NavBarImageOptions()

        Protected Sub New()
            AddHandler _appearance.Changed, AddressOf PartChanged
            AddHandler _imageOptions.Changed, AddressOf PartChanged
        End Sub

        Private Sub PartChanged(sender As Object, e As EventArgs)
            OnChanged()
        End Sub

        Friend Property NavBar As NavBarControl

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Hint As String = ""

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                OnChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                OnChanged()
            End Set
        End Property

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property ImageOptions As NavBarImageOptions
            Get
                Return _imageOptions
            End Get
        End Property

        Public Property SmallImage As Image
            Get
                Return _imageOptions.SmallImage
            End Get
            Set(value As Image)
                _imageOptions.SmallImage = value
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return _imageOptions.LargeImage
            End Get
            Set(value As Image)
                _imageOptions.LargeImage = value
            End Set
        End Property

        Protected Sub OnChanged()
            If NavBar IsNot Nothing Then NavBar.LayoutGroups()
        End Sub

        Public Overrides Function ToString() As String
            Return _caption
        End Function
    End Class

    ''' <summary>An item that can be linked into groups.</summary>
    Public Class NavBarItem
        Inherits NavElement
        Public Event LinkClicked As NavBarLinkEventHandler
        Public Event LinkPressed As NavBarLinkEventHandler

        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub

        Public Property Enabled As Boolean = True

        Friend Sub RaiseLinkClicked(link As NavBarItemLink)
            RaiseEvent LinkPressed(Me, New NavBarLinkEventArgs(link))
            RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs(link))
        End Sub
    End Class

    ''' <summary>An item shown in one group.</summary>
    Public Class NavBarItemLink
        Public Sub New(item As NavBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As NavBarItem
        Public Property Group As NavBarGroup
        Public ReadOnly Property Caption As String
            Get
                Return If(Item Is Nothing, "", Item.Caption)
            End Get
        End Property
        Friend Property Bounds As Rectangle
    End Class

    Public Class NavLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItemLink)
        Private ReadOnly _group As NavBarGroup
        Friend Sub New(group As NavBarGroup)
            _group = group
        End Sub
        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim l As New NavBarItemLink(item)
            Add(l)
            Return l
        End Function
        Public Sub AddRange(links As NavBarItemLink())
            For Each l In links
                Add(l)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As NavBarItemLink)
            item.Group = _group
            MyBase.InsertItem(index, item)
            If _group.NavBar IsNot Nothing Then _group.NavBar.LayoutGroups()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If _group.NavBar IsNot Nothing Then _group.NavBar.LayoutGroups()
        End Sub
    End Class

    ''' <summary>A group: a caption bar over its links or its control container.</summary>
    Public Class NavBarGroup
        Inherits NavElement
        Private _expanded As Boolean
        Private _groupStyle As NavBarGroupStyle = NavBarGroupStyle.Default
        Private _clientHeight As Integer = 100
        Private _container As NavBarGroupControlContainer
        Private ReadOnly _links As NavLinkCollection
        Private ReadOnly _appearanceBackground As New AppearanceObject()
        Private ReadOnly _appearanceHotTracked As New AppearanceObject()
        Private ReadOnly _appearancePressed As New AppearanceObject()

        Public Sub New()
            _links = New NavLinkCollection(Me)
        End Sub

        Public Sub New(caption As String)
            Me.New()
            Me.Caption = caption
        End Sub

        Public ReadOnly Property ItemLinks As NavLinkCollection
            Get
                Return _links
            End Get
        End Property

        Public ReadOnly Property AppearanceBackground As AppearanceObject
            Get
                Return _appearanceBackground
            End Get
        End Property

        Public ReadOnly Property AppearanceHotTracked As AppearanceObject
            Get
                Return _appearanceHotTracked
            End Get
        End Property

        Public ReadOnly Property AppearancePressed As AppearanceObject
            Get
                Return _appearancePressed
            End Get
        End Property

        ''' <summary>Whether the group's client area shows; changing it raises GroupExpanded or GroupCollapsed.</summary>
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                ' The state changes at once and only GroupExpanded or GroupCollapsed follows;
                ' DevExpress first raises the cancelable GroupExpanding or GroupCollapsing, and
                ' this stub has no such events.
                If _expanded = value Then Return
                _expanded = value
                If NavBar IsNot Nothing Then NavBar.OnGroupExpandedChanged(Me)
            End Set
        End Property

        Public Property GroupStyle As NavBarGroupStyle
            Get
                Return _groupStyle
            End Get
            Set(value As NavBarGroupStyle)
                _groupStyle = value
                OnChanged()
            End Set
        End Property

        ''' <summary>Height of the client area of a control-container group.</summary>
        Public Property GroupClientHeight As Integer
            Get
                Return _clientHeight
            End Get
            Set(value As Integer)
                _clientHeight = Math.Max(0, value)
                OnChanged()
            End Set
        End Property

        Public Property ControlContainer As NavBarGroupControlContainer
            Get
                Return _container
            End Get
            Set(value As NavBarGroupControlContainer)
                _container = value
                If value IsNot Nothing Then value.OwnerGroup = Me
                OnChanged()
            End Set
        End Property

        Public Property GroupCaptionUseImage As NavBarImage = NavBarImage.Default

        Friend Property CaptionBounds As Rectangle
        Friend Property ClientBounds As Rectangle
    End Class

    Public Enum NavBarImage
        [Default] = 0
        Small = 1
        Large = 2
    End Enum

    Public Class NavBarGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarGroup)
        Private ReadOnly _owner As NavBarControl
        Friend Sub New(owner As NavBarControl)
            _owner = owner
        End Sub
        Public Sub AddRange(groups As NavBarGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
        Public Overloads Function Add() As NavBarGroup
            Dim g As New NavBarGroup("Group " & (Count + 1))
            Add(g)
            Return g
        End Function
        Default Public Overloads ReadOnly Property Item(name As String) As NavBarGroup
            Get
                Return Me.FirstOrDefault(Function(g) g.Name = name)
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As NavBarGroup)
            item.NavBar = _owner
            MyBase.InsertItem(index, item)
            _owner.LayoutGroups()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.LayoutGroups()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.LayoutGroups()
        End Sub
    End Class

    Public Class NavItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItem)
        Private ReadOnly _owner As NavBarControl
        Friend Sub New(owner As NavBarControl)
            _owner = owner
        End Sub
        Public Sub AddRange(items As NavBarItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As NavBarItem)
            item.NavBar = _owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>The panel shown as the client area of a control-container group.</summary>
    <ToolboxItem(False)>
    Public Class NavBarGroupControlContainer
        Inherits Panel
        Private ReadOnly _appearance As New AppearanceObject()
        Private ReadOnly _lookAndFeel As UserLookAndFeel

        Public Sub New()
            _lookAndFeel = New UserLookAndFeel(Me)
            AddHandler _appearance.Changed, AddressOf AppearanceChanged
        End Sub

        Private Sub AppearanceChanged(sender As Object, e As EventArgs)
            If _appearance.Options.UseBackColor Then BackColor = _appearance.BackColor
            If _appearance.Options.UseForeColor Then ForeColor = _appearance.ForeColor
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public Property OwnerGroup As NavBarGroup
    End Class

    ''' <summary>The navigation-pane settings.</summary>
    Public Class OptionsNavPane
        ''' <summary>
        ''' These settings are only stored, and nothing in this stub reads them; DevExpress uses
        ''' them in its navigation-pane view.
        ''' </summary>
        Public Property ExpandedWidth As Integer = 200
        Public Property ShowOverflowPanel As Boolean = True
        Public Property ShowExpandButton As Boolean = True
        Public Property NavPaneState As Integer
    End Class

    ''' <summary>Appearances of the nav bar's parts.</summary>
    Public Class NavBarAppearances
        Public ReadOnly Property Background As New AppearanceObject()
        Public ReadOnly Property GroupBackground As New AppearanceObject()
        Public ReadOnly Property GroupHeader As New AppearanceObject()
        Public ReadOnly Property GroupHeaderActive As New AppearanceObject()
        Public ReadOnly Property GroupHeaderHotTracked As New AppearanceObject()
        Public ReadOnly Property GroupHeaderPressed As New AppearanceObject()
        Public ReadOnly Property Item As New AppearanceObject()
        Public ReadOnly Property ItemHotTracked As New AppearanceObject()
        Public ReadOnly Property ItemPressed As New AppearanceObject()
        Public ReadOnly Property Hint As New AppearanceObject()
    End Class

    ''' <summary>A group changed state.</summary>
    Public Class NavBarGroupEventArgs
        Inherits EventArgs
        Public Sub New(group As NavBarGroup)
            Me.Group = group
        End Sub
        Public ReadOnly Property Group As NavBarGroup
    End Class
    Public Delegate Sub NavBarGroupEventHandler(sender As Object, e As NavBarGroupEventArgs)

    Public Class NavBarGroupCancelEventArgs
        Inherits NavBarGroupEventArgs
        Public Sub New(group As NavBarGroup)
            MyBase.New(group)
        End Sub
        Public Property Cancel As Boolean
    End Class
    Public Delegate Sub NavBarGroupCancelEventHandler(sender As Object, e As NavBarGroupCancelEventArgs)

    ''' <summary>An item link was clicked.</summary>
    Public Class NavBarLinkEventArgs
        Inherits EventArgs
        Public Sub New(link As NavBarItemLink)
            Me.Link = link
        End Sub
        Public ReadOnly Property Link As NavBarItemLink
    End Class
    Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

    ''' <summary>What lies under a point of the nav bar.</summary>
    Public Class NavBarHitInfo
        Friend Sub New(p As Point, test As NavBarHitTest, group As NavBarGroup, link As NavBarItemLink)
            HitPoint = p
            HitTest = test
            Me.Group = group
            Me.Link = link
        End Sub
        Public ReadOnly Property HitPoint As Point
        Public ReadOnly Property HitTest As NavBarHitTest
        Public ReadOnly Property Group As NavBarGroup
        Public ReadOnly Property Link As NavBarItemLink
        Public ReadOnly Property InGroupCaption As Boolean
            Get
                Return HitTest = NavBarHitTest.GroupCaption
            End Get
        End Property
        Public ReadOnly Property InLink As Boolean
            Get
                Return HitTest = NavBarHitTest.Link
            End Get
        End Property
        Public ReadOnly Property InGroup As Boolean
            Get
                Return Group IsNot Nothing
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A panel that stacks its groups top to bottom: each group has a caption bar and, while
    ''' expanded, its client area (the links, or the group's control container sized to
    ''' GroupClientHeight). A caption click expands or collapses the group and makes it active.
    ''' </summary>
    Public Class NavBarControl
        Inherits Panel
        Implements ISupportInitialize

        Private Const CaptionHeight As Integer = 24
        Private Const LinkHeight As Integer = 22
        Private ReadOnly _groups As NavBarGroupCollection
        Private ReadOnly _items As NavItemCollection
        Private ReadOnly _appearance As New NavBarAppearances()
        Private ReadOnly _lookAndFeel As UserLookAndFeel
        Private ReadOnly _optionsNavPane As New OptionsNavPane()
        Private _activeGroup As NavBarGroup
        Private _updateCount As Integer
        Private _borderStyle As XtraEditors.Controls.BorderStyles = XtraEditors.Controls.BorderStyles.Default
        Private _layingOut As Boolean
        Private _captionFont As Font

        Public Event ActiveGroupChanged As NavBarGroupEventHandler
        Public Event GroupExpanded As NavBarGroupEventHandler
        Public Event GroupCollapsed As NavBarGroupEventHandler
        Public Event LinkClicked As NavBarLinkEventHandler
        Public Event LinkPressed As NavBarLinkEventHandler
        Public Event CustomDrawBackground As ViewInfo.CustomDrawObjectEventHandler
        Public Event CustomDrawGroupClientBackground As ViewInfo.CustomDrawObjectEventHandler
        Public Event CustomDrawGroupCaption As ViewInfo.CustomDrawObjectEventHandler
        Public Event CustomDrawLink As ViewInfo.CustomDrawObjectEventHandler

        Public Sub New()
            _groups = New NavBarGroupCollection(Me)
            _items = New NavItemCollection(Me)
            _lookAndFeel = New UserLookAndFeel(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            AutoScroll = True
        End Sub

        Public ReadOnly Property Groups As NavBarGroupCollection
            Get
                Return _groups
            End Get
        End Property

        Public ReadOnly Property Items As NavItemCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Appearance As NavBarAppearances
            Get
                Return _appearance
            End Get
        End Property

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return _lookAndFeel
            End Get
        End Property

        Public ReadOnly Property OptionsNavPane As OptionsNavPane
            Get
                Return _optionsNavPane
            End Get
        End Property

        Public Shadows Property BorderStyle As XtraEditors.Controls.BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As XtraEditors.Controls.BorderStyles)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Public Property ShowIcons As DefaultBoolean = DefaultBoolean.Default
        Public Property ExplorerBarGroupInterval As Integer = 4
        Public Property ExplorerBarGroupOuterIndent As Integer = 4
        Public Property SkinExplorerBarViewScrollStyle As Integer

        ''' <summary>The group last chosen; setting it expands the group and raises ActiveGroupChanged.</summary>
        Public Property ActiveGroup As NavBarGroup
            Get
                Return _activeGroup
            End Get
            Set(value As NavBarGroup)
                If _activeGroup Is value Then Return
                _activeGroup = value
                If value IsNot Nothing Then RaiseEvent ActiveGroupChanged(Me, New NavBarGroupEventArgs(value))
                Invalidate()
            End Set
        End Property

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            If _updateCount = 0 Then LayoutGroups()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Friend Sub OnGroupExpandedChanged(group As NavBarGroup)
            LayoutGroups()
            If group.Expanded Then
                RaiseEvent GroupExpanded(Me, New NavBarGroupEventArgs(group))
            Else
                RaiseEvent GroupCollapsed(Me, New NavBarGroupEventArgs(group))
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            LayoutGroups()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            LayoutGroups()
        End Sub

        ''' <summary>Places caption bars, links and control containers top to bottom.</summary>
        Friend Sub LayoutGroups()
            ' Sizes are fixed here, with 24 pixels per caption and 22 per link, and every style
            ' except ControlContainer gets the same single column of links; DevExpress sizes
            ' groups and links from the active view, skin and image sizes.
            If _updateCount > 0 OrElse _layingOut Then Return
            _layingOut = True
            Try
                Dim indent = 0
                Dim y = AutoScrollPosition.Y + indent
                Dim w = Math.Max(10, ClientSize.Width - 2 * indent)
                Dim shownContainers As New HashSet(Of Control)
                For Each g As NavBarGroup In _groups
                    If Not g.Visible Then
                        g.CaptionBounds = Rectangle.Empty : g.ClientBounds = Rectangle.Empty
                        Continue For
                    End If
                    g.CaptionBounds = New Rectangle(indent, y, w, CaptionHeight)
                    y += CaptionHeight
                    If g.Expanded Then
                        Dim h As Integer
                        If g.GroupStyle = NavBarGroupStyle.ControlContainer AndAlso g.ControlContainer IsNot Nothing Then
                            h = g.GroupClientHeight
                            g.ControlContainer.Bounds = New Rectangle(indent, y, w, h)
                            shownContainers.Add(g.ControlContainer)
                        Else
                            Dim ly = y + 2
                            For Each l As NavBarItemLink In g.ItemLinks
                                If l.Item Is Nothing OrElse Not l.Item.Visible Then l.Bounds = Rectangle.Empty : Continue For
                                l.Bounds = New Rectangle(indent + 8, ly, w - 16, LinkHeight)
                                ly += LinkHeight
                            Next
                            h = ly - y + 2
                        End If
                        g.ClientBounds = New Rectangle(indent, y, w, h)
                        y += h
                    Else
                        g.ClientBounds = Rectangle.Empty
                    End If
                    y += ExplorerBarGroupInterval
                Next
                For Each g As NavBarGroup In _groups
                    If g.ControlContainer IsNot Nothing Then g.ControlContainer.Visible = shownContainers.Contains(g.ControlContainer)
                Next
                AutoScrollMinSize = New Size(0, y - AutoScrollPosition.Y)
            Finally
                _layingOut = False
            End Try
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim bg = If(_appearance.Background.Options.UseBackColor AndAlso Not _appearance.Background.BackColor.IsEmpty, _appearance.Background.BackColor, BackColor)
            Dim args As New ViewInfo.CustomDrawObjectEventArgs(g, ClientRectangle, _appearance.Background)
            RaiseEvent CustomDrawBackground(Me, args)
            If Not args.Handled Then
                Using b As New SolidBrush(bg)
                    g.FillRectangle(b, ClientRectangle)
                End Using
            End If
            For Each grp As NavBarGroup In _groups
                If grp.CaptionBounds.IsEmpty Then Continue For
                DrawGroup(g, grp)
            Next
            If _borderStyle <> XtraEditors.Controls.BorderStyles.NoBorder Then
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Shared Function Pick(a As AppearanceObject, fallback As AppearanceObject, fallbackColor As Color, useFore As Boolean) As Color
            For Each ap In {a, fallback}
                If ap Is Nothing Then Continue For
                If useFore AndAlso ap.Options.UseForeColor AndAlso Not ap.ForeColor.IsEmpty Then Return ap.ForeColor
                If Not useFore AndAlso ap.Options.UseBackColor AndAlso Not ap.BackColor.IsEmpty Then Return ap.BackColor
            Next
            Return fallbackColor
        End Function

        Private Sub DrawGroup(g As Graphics, grp As NavBarGroup)
            Dim cap = grp.CaptionBounds
            Dim capArgs As New ViewInfo.CustomDrawObjectEventArgs(g, cap, _appearance.GroupHeader) With {.Caption = grp.Caption}
            RaiseEvent CustomDrawGroupCaption(Me, capArgs)
            If Not capArgs.Handled Then
                Dim back = Pick(grp.Appearance, _appearance.GroupHeader, SystemColors.ControlLight, False)
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, cap)
                End Using
                Dim borderColor = If(_appearance.GroupHeader.Options.UseBorderColor, _appearance.GroupHeader.BorderColor, SystemColors.ControlDark)
                Using p As New Pen(borderColor)
                    g.DrawRectangle(p, cap.X, cap.Y, cap.Width - 1, cap.Height - 1)
                End Using
                Dim x = cap.Left + 6
                If ShowIcons <> DefaultBoolean.False AndAlso grp.SmallImage IsNot Nothing Then
                    g.DrawImage(grp.SmallImage, New Rectangle(x, cap.Top + (cap.Height - 16) \ 2, 16, 16))
                    x += 20
                End If
                If _captionFont Is Nothing OrElse _captionFont.FontFamily.Name <> Me.Font.FontFamily.Name OrElse _captionFont.Size <> Me.Font.Size Then _captionFont = New Font(Me.Font, FontStyle.Bold)
                Dim font = If(grp.Appearance.Options.UseFont, grp.Appearance.Font, _captionFont)
                TextRenderer.DrawText(g, grp.Caption, font, New Rectangle(x, cap.Top, cap.Right - x - 20, cap.Height), Pick(grp.Appearance, _appearance.GroupHeader, ForeColor, True), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                ' Expand/collapse chevron.
                Dim cx = cap.Right - 12, cy = cap.Top + cap.Height \ 2
                Dim pts = If(grp.Expanded, {New Point(cx - 4, cy + 2), New Point(cx, cy - 2), New Point(cx + 4, cy + 2)}, {New Point(cx - 4, cy - 2), New Point(cx, cy + 2), New Point(cx + 4, cy - 2)})
                Using p As New Pen(ForeColor, 1.5F)
                    g.DrawLines(p, pts)
                End Using
            End If
            If grp.ClientBounds.IsEmpty Then Return
            Dim clientArgs As New ViewInfo.CustomDrawObjectEventArgs(g, grp.ClientBounds, _appearance.GroupBackground)
            RaiseEvent CustomDrawGroupClientBackground(Me, clientArgs)
            If Not clientArgs.Handled Then
                Using b As New SolidBrush(Pick(grp.AppearanceBackground, _appearance.GroupBackground, BackColor, False))
                    g.FillRectangle(b, grp.ClientBounds)
                End Using
            End If
            For Each l As NavBarItemLink In grp.ItemLinks
                If l.Bounds.IsEmpty OrElse grp.GroupStyle = NavBarGroupStyle.ControlContainer Then Continue For
                Dim it = l.Item
                Dim linkArgs As New ViewInfo.CustomDrawObjectEventArgs(g, l.Bounds, it.Appearance) With {.Caption = it.Caption}
                RaiseEvent CustomDrawLink(Me, linkArgs)
                If linkArgs.Handled Then Continue For
                If it.Appearance.Options.UseBackColor AndAlso Not it.Appearance.BackColor.IsEmpty Then
                    Using b As New SolidBrush(it.Appearance.BackColor)
                        g.FillRectangle(b, l.Bounds)
                    End Using
                End If
                Dim x = l.Bounds.Left
                ' Only the 16-pixel small image is drawn, whatever GroupStyle says; DevExpress
                ' draws the large image for the large-icon group styles.
                If ShowIcons <> DefaultBoolean.False AndAlso it.SmallImage IsNot Nothing Then
                    g.DrawImage(it.SmallImage, New Rectangle(x, l.Bounds.Top + (l.Bounds.Height - 16) \ 2, 16, 16))
                    x += 20
                End If
                TextRenderer.DrawText(g, it.Caption, If(it.Appearance.Options.UseFont, it.Appearance.Font, Font), New Rectangle(x, l.Bounds.Top, l.Bounds.Right - x, l.Bounds.Height),
                                      Pick(it.Appearance, _appearance.Item, Color.FromArgb(0, 70, 160), True), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            Next
        End Sub

        ''' <summary>What lies under a point of the control.</summary>
        Public Function CalcHitInfo(p As Point) As NavBarHitInfo
            For Each g As NavBarGroup In _groups
                If g.CaptionBounds.Contains(p) Then Return New NavBarHitInfo(p, NavBarHitTest.GroupCaption, g, Nothing)
                If g.ClientBounds.Contains(p) Then
                    For Each l As NavBarItemLink In g.ItemLinks
                        If l.Bounds.Contains(p) AndAlso g.GroupStyle <> NavBarGroupStyle.ControlContainer Then Return New NavBarHitInfo(p, NavBarHitTest.Link, g, l)
                    Next
                    Return New NavBarHitInfo(p, NavBarHitTest.GroupClient, g, Nothing)
                End If
            Next
            Return New NavBarHitInfo(p, NavBarHitTest.None, Nothing, Nothing)
        End Function

        ''' <summary>
        ''' A caption click makes the group active and expands or collapses it, unless a MouseDown
        ''' handler already changed it; a link click raises LinkClicked.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim hit = CalcHitInfo(e.Location)
            Dim wasExpanded = If(hit.Group IsNot Nothing, hit.Group.Expanded, False)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Select Case hit.HitTest
                Case NavBarHitTest.GroupCaption
                    ActiveGroup = hit.Group
                    If hit.Group.Expanded = wasExpanded Then hit.Group.Expanded = Not wasExpanded
                Case NavBarHitTest.Link
                    ' LinkPressed and LinkClicked, on both the control and the item, all fire here
                    ' on mouse down; DevExpress raises LinkClicked only after the button is
                    ' released over the link.
                    If hit.Link.Item.Enabled Then
                        RaiseEvent LinkPressed(Me, New NavBarLinkEventArgs(hit.Link))
                        RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs(hit.Link))
                        hit.Link.Item.RaiseLinkClicked(hit.Link)
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            LayoutGroups()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraNavBar.ViewInfo

    ''' <summary>Lets the program paint a part of the nav bar itself (set Handled to skip the default painting).</summary>
    Public Class CustomDrawObjectEventArgs
        Inherits EventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, appearance As AppearanceObject)
            Me.Graphics = graphics
            Me.RealBounds = bounds
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property RealBounds As Rectangle
        Public ReadOnly Property Appearance As AppearanceObject
        Public Property Caption As String = ""
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub CustomDrawObjectEventHandler(sender As Object, e As CustomDrawObjectEventArgs)

End Namespace
