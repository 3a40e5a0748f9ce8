' Stand-in for DevExpress.XtraBars.Navigation: AccordionControl, AccordionControlElement,
' AccordionContentContainer and NavigationPage. The accordion is a scrolling panel that shows
' its root groups and their items as header rows; a click on a group header expands or
' collapses it, a click on an item raises the element's Click, and an item with a content
' container shows that container below its header while expanded.

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars.Navigation

    Public Class AccordionElementImageOptions
        Friend Event Changed As EventHandler
        Private _image As Image

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class AccordionControlElementCollection
        Inherits Collection(Of AccordionControlElement)

        Private ReadOnly _owner As AccordionControlElement
        Friend Event CollectionChanged As EventHandler
        Friend Property Control As AccordionControl

        Friend Sub New(owner As AccordionControlElement)
            _owner = owner
        End Sub

        Public Sub AddRange(elements As AccordionControlElement())
            For Each el As AccordionControlElement In elements
                Add(el)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As AccordionControlElement)
            MyBase.InsertItem(index, item)
            item.OwnerElement = _owner
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).OwnerElement = Nothing
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each el As AccordionControlElement In Me
                el.OwnerElement = Nothing
            Next
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A group or item of an accordion.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class AccordionControlElement
        Inherits Component

        Private _text As String = ""
        Private _visible As Boolean = True
        Private _expanded As Boolean
        Private _style As ElementStyle = ElementStyle.Group

        Friend Event Changed As EventHandler
        Public Event Click As EventHandler

        Public Sub New()
            Elements = New AccordionControlElementCollection(Me)
            AddHandler Elements.CollectionChanged, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
            AddHandler ImageOptions.Changed, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
            AddHandler Appearance.Changed, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub New(style As ElementStyle)
            Me.New()
            _style = style
        End Sub

        Public ReadOnly Property Elements As AccordionControlElementCollection
        Public ReadOnly Property Appearance As New StateAppearances()
        Public ReadOnly Property ImageOptions As New AccordionElementImageOptions()
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property HeaderIndent As Integer
        ''' <summary>
        ''' SuperTip and Hint are only stored here and never shown when the pointer rests on a
        ''' header, unlike DevExpress, where an element's hint or super tip appears as a tooltip.
        ''' </summary>
        Public Property SuperTip As SuperToolTip
        Public Property Hint As String = ""

        ''' <summary>The group that holds this element (Nothing for a root element).</summary>
        Public Property OwnerElement As AccordionControlElement

        ''' <summary>A control shown below the item's header while it is expanded.</summary>
        Public Property ContentContainer As AccordionContentContainer

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If _expanded = value Then Return
                _expanded = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Style As ElementStyle
            Get
                Return _style
            End Get
            Set(value As ElementStyle)
                _style = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property

        Friend Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The panel of an accordion item that holds the item's controls.</summary>
    <ToolboxItem(False)>
    Public Class AccordionContentContainer
        Inherits Panel
    End Class

    Public Class AccordionControlAppearances
        Public ReadOnly Property AccordionControl As New AppearanceObject()
        Public ReadOnly Property Group As New StateAppearances()
        Public ReadOnly Property Item As New StateAppearances()
        Public ReadOnly Property ItemWithContainer As New StateAppearances()
    End Class

    ''' <summary>
    ''' A vertical list of collapsible groups and their items, laid out as header rows in a
    ''' scrolling panel.
    ''' </summary>
    <ToolboxItem(False)>
    Public Class AccordionControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _rootOwner As New AccordionControlElement()
        Private ReadOnly _headers As New List(Of Label)
        Private ReadOnly _hooked As New HashSet(Of AccordionControlElement)
        Private _updateCount As Integer
        Private _scrollBarMode As ScrollBarMode = ScrollBarMode.Default

        Public Sub New()
            Elements = _rootOwner.Elements
            AddHandler _rootOwner.Changed, Sub(s, e) RefreshLayout()
            ' The look-and-feel object is created here but takes no part in painting, unlike
            ' DevExpress, where the accordion draws its groups and items with the active skin.
            LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Elements As AccordionControlElementCollection
        Public ReadOnly Property Appearance As New AccordionControlAppearances()
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public Property DistanceBetweenRootGroups As Integer
        Public Property ExpandGroupOnHeaderClick As Boolean = True
        Public Property ExpandItemOnHeaderClick As Boolean = True
        Public Property GroupHeight As Integer = 32
        Public Property ItemHeight As Integer = 26
        ''' <summary>
        ''' AnimationType is only stored here, and expanding or collapsing lays the rows out again
        ''' at once, unlike DevExpress, which can animate the change.
        ''' </summary>
        Public Property AnimationType As AnimationType

        Public Property ScrollBarMode As ScrollBarMode
            Get
                Return _scrollBarMode
            End Get
            Set(value As ScrollBarMode)
                _scrollBarMode = value
                AutoScroll = value <> ScrollBarMode.Hidden
            End Set
        End Property

        Public Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            RefreshLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Private Sub Hook(el As AccordionControlElement)
            If Not _hooked.Add(el) Then Return
            AddHandler el.Changed, Sub(s, e) RefreshLayout()
        End Sub

        ''' <summary>Lays the visible elements out as header rows, with expanded content below them.</summary>
        Friend Sub RefreshLayout()
            If _updateCount > 0 OrElse IsDisposed Then Return
            SuspendLayout()
            For Each h As Label In _headers
                Controls.Remove(h)
                h.Dispose()
            Next
            _headers.Clear()
            Dim scroll As Point = AutoScrollPosition
            Dim y As Integer = scroll.Y
            Dim containers As New HashSet(Of Control)
            LayoutLevel(Elements, 0, y, containers)
            ' Content containers of collapsed or hidden items are not shown.
            For Each c As Control In Controls
                If TypeOf c Is AccordionContentContainer AndAlso Not containers.Contains(c) Then c.Visible = False
            Next
            ResumeLayout()
        End Sub

        Private Sub LayoutLevel(items As IEnumerable(Of AccordionControlElement), level As Integer, ByRef y As Integer, containers As HashSet(Of Control))
            Dim first As Boolean = True
            For Each el As AccordionControlElement In items
                Hook(el)
                If Not el.Visible Then Continue For
                If level = 0 AndAlso Not first Then y += DistanceBetweenRootGroups
                first = False
                Dim isGroup As Boolean = el.Style = ElementStyle.Group
                Dim h As New Label()
                h.AutoSize = False
                h.Text = If(isGroup OrElse el.ContentContainer IsNot Nothing, If(el.Expanded, "▾ ", "▸ "), "   ") & el.Text
                h.Image = el.ImageOptions.Image
                h.ImageAlign = ContentAlignment.MiddleRight
                h.TextAlign = ContentAlignment.MiddleLeft
                h.Padding = New Padding(4 + 14 * level + el.HeaderIndent, 0, 0, 0)
                h.SetBounds(0, y, ClientSize.Width, If(isGroup, GroupHeight, ItemHeight))
                h.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                Dim state As StateAppearances = If(isGroup, Appearance.Group, If(el.ContentContainer IsNot Nothing, Appearance.ItemWithContainer, Appearance.Item))
                ' Only the Normal state of each appearance is read, so hovered and pressed
                ' appearances have no effect here, unlike DevExpress, which switches to them as
                ' the pointer moves over or presses a header.
                Dim a As AppearanceObject = el.Appearance.Normal
                h.Font = If(a.Font IsNot Nothing AndAlso a.Font IsNot AppearanceObject.DefaultFont, a.Font, If(isGroup, New Font(Font, FontStyle.Bold), Font))
                h.ForeColor = If(a.ForeColor <> Color.Empty, a.ForeColor, If(state.Normal.ForeColor <> Color.Empty, state.Normal.ForeColor, ForeColor))
                h.BackColor = If(a.BackColor <> Color.Empty, a.BackColor, If(state.Normal.BackColor <> Color.Empty, state.Normal.BackColor, If(isGroup, SystemColors.Control, BackColor)))
                Dim target As AccordionControlElement = el
                AddHandler h.Click, Sub(s, e) OnHeaderClick(target)
                Controls.Add(h)
                _headers.Add(h)
                y += h.Height
                If el.Expanded Then
                    If el.ContentContainer IsNot Nothing Then
                        Dim c As AccordionContentContainer = el.ContentContainer
                        If c.Parent IsNot Me Then Controls.Add(c)
                        c.SetBounds(0, y, ClientSize.Width, c.Height)
                        c.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        c.Visible = True
                        containers.Add(c)
                        y += c.Height
                    End If
                    If el.Elements.Count > 0 Then LayoutLevel(el.Elements, level + 1, y, containers)
                End If
            Next
        End Sub

        Private Sub OnHeaderClick(el As AccordionControlElement)
            If el.Style = ElementStyle.Group Then
                If ExpandGroupOnHeaderClick Then el.Expanded = Not el.Expanded
            ElseIf el.ContentContainer IsNot Nothing AndAlso ExpandItemOnHeaderClick Then
                el.Expanded = Not el.Expanded
            End If
            el.RaiseClick()
        End Sub

        Protected Overrides Sub OnResize(eventargs As EventArgs)
            MyBase.OnResize(eventargs)
            RefreshLayout()
        End Sub
    End Class

    ''' <summary>A page of a navigation frame or pane.</summary>
    <ToolboxItem(False)>
    Public Class NavigationPage
        Inherits Panel

        Public Property Caption As String = ""
    End Class

End Namespace
