' Stand-in for DevExpress.XtraBars bar items and their links: BarItem, BarButtonItem,
' BarSubItem, BarStaticItem, BarEditItem, BarCheckItem, BarToggleSwitchItem and the list items,
' BarItemLink and its collections, LinkPersistInfo, BarShortcut and the click event arguments.
' Each link shows as a Windows Forms ToolStripItem (a menu item, toolbar button, label or
' hosted editor); a click raises ItemClick on the item and on its BarManager.

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    ''' <summary>
    ''' Models bar items as components whose links each keep a list of live ToolStripItems. A link
    ''' collection makes a link through the item's CreateLink, records the link's owner and calls
    ''' that owner's OnLinksChanged; a sub-item owner then refills its drop-downs through
    ''' FillToolItems, which asks the item to create and style each ToolStripItem. Most item and
    ''' link setters end in UpdateLinks or UpdateToolItems, which run ApplyState again on each
    ''' ToolStripItem still listed in a link's ToolItems; a disposed ToolStripItem drops out of that
    ''' list. Sub-items and drop-down buttons rebuild their menus each time they open, and an edit
    ''' item copies EditValue into and out of its hosted editors by reflection.
    ''' </summary>
    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub

        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
    End Class

    Public Delegate Sub ShortcutItemClickEventHandler(sender As Object, e As ShortcutItemClickEventArgs)

    Public Class ShortcutItemClickEventArgs
        Inherits CancelEventArgs

        Public Sub New(item As BarItem, shortcut As BarShortcut)
            Me.Item = item
            Me.Shortcut = shortcut
        End Sub

        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Shortcut As BarShortcut
    End Class

    ''' <summary>A key combination that performs a bar item.</summary>
    Public Class BarShortcut
        Public Shared ReadOnly Empty As New BarShortcut(Keys.None)

        Public Sub New()
            Me.New(Keys.None)
        End Sub

        Public Sub New(key As Keys)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As Keys

        Public ReadOnly Property IsExist As Boolean
            Get
                Return Key <> Keys.None
            End Get
        End Property

        Public Overrides Function ToString() As String
            If Not IsExist Then Return ""
            Return New KeysConverter().ConvertToString(Key)
        End Function
    End Class

    ''' <summary>The images of a bar item.</summary>
    Public Class BarItemImageOptions
        Private _image, _largeImage As Image
        Private _imageIndex As Integer = -1
        Private _svgImage As DevExpress.Utils.Svg.SvgImage

        Friend Event Changed As EventHandler

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return _largeImage
            End Get
            Set(value As Image)
                _largeImage = value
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

        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
            Get
                Return _svgImage
            End Get
            Set(value As DevExpress.Utils.Svg.SvgImage)
                _svgImage = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>Appearances of a bar or item in its normal, hovered, pressed and disabled states.</summary>
    Public Class StateAppearances
        Friend Event Changed As EventHandler

        Public Sub New()
            For Each a As AppearanceObject In {Normal, Hovered, Pressed, Disabled}
                AddHandler a.Changed, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
            Next
        End Sub

        Public ReadOnly Property Normal As New AppearanceObject()
        Public ReadOnly Property Hovered As New AppearanceObject()
        Public ReadOnly Property Pressed As New AppearanceObject()
        Public ReadOnly Property Disabled As New AppearanceObject()
    End Class

    ''' <summary>Where a link's ToolStripItem is shown.</summary>
    Friend Enum LinkHost
        Menu
        MainMenu
        ToolBar
        StatusBar
    End Enum

    ''' <summary>Something that holds item links: a bar, a sub-item or a popup menu.</summary>
    Friend Interface ILinkOwner
        ReadOnly Property OwnerManager As BarManager
        Sub OnLinksChanged()
    End Interface

    ''' <summary>The base of all bar items.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BarItem
        Inherits Component

        Private ReadOnly _itemLinks As New List(Of BarItemLink)
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visibility As BarItemVisibility = BarItemVisibility.Always
        Private _hint As String = ""
        Private _superTip As SuperToolTip
        Private _shortcut As BarShortcut = BarShortcut.Empty
        Private _paintStyle As BarItemPaintStyle = BarItemPaintStyle.Standard
        Private _alignment As BarItemLinkAlignment = BarItemLinkAlignment.Default

        Public Event ItemClick As ItemClickEventHandler
        Public Event ItemPress As ItemClickEventHandler

        Public Sub New()
            Links = New BarItemLinkReadOnlyCollection(_itemLinks)
            AddHandler ImageOptions.Changed, Sub(s, e) UpdateLinks()
            AddHandler ItemAppearance.Changed, Sub(s, e) UpdateLinks()
        End Sub

        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property Tag As Object
        Public Property Description As String = ""
        Public Property AccessibleDescription As String = ""
        ''' <summary>
        ''' In this stub, AllowHtmlText, CausesValidation and ImageToTextAlignment are only stored.
        ''' Captions show as plain text with no HTML formatting, a click validates no control, and
        ''' the image sits wherever the ToolStripItem puts it. DevExpress applies each of these
        ''' settings.
        ''' </summary>
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
        Public Property CausesValidation As Boolean
        Public Property ImageToTextAlignment As BarItemImageToTextAlignment
        Public ReadOnly Property ImageOptions As New BarItemImageOptions()
        Public ReadOnly Property ItemAppearance As New StateAppearances()
        ''' <summary>
        ''' ItemInMenuAppearance is never read here, and changing it refreshes nothing. Links in
        ''' menus are styled from ItemAppearance like any other link, whereas DevExpress applies
        ''' ItemInMenuAppearance to links shown in menus.
        ''' </summary>
        Public ReadOnly Property ItemInMenuAppearance As New StateAppearances()

        ''' <summary>The links that show this item, on bars, sub-items and popup menus.</summary>
        Public ReadOnly Property Links As BarItemLinkReadOnlyCollection

        ''' <summary>The manager that owns the item (set when the item is added to its Items).</summary>
        <Browsable(False)>
        Public Property Manager As BarManager

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                UpdateLinks()
            End Set
        End Property

        Public Overridable Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                UpdateLinks()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                UpdateLinks()
            End Set
        End Property

        Public Property Hint As String
            Get
                Return _hint
            End Get
            Set(value As String)
                _hint = If(value, "")
                UpdateLinks()
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                UpdateLinks()
            End Set
        End Property

        Public Property ItemShortcut As BarShortcut
            Get
                Return _shortcut
            End Get
            Set(value As BarShortcut)
                _shortcut = If(value, BarShortcut.Empty)
                UpdateLinks()
            End Set
        End Property

        Public Property PaintStyle As BarItemPaintStyle
            Get
                Return _paintStyle
            End Get
            Set(value As BarItemPaintStyle)
                _paintStyle = value
                UpdateLinks()
            End Set
        End Property

        Public Property Alignment As BarItemLinkAlignment
            Get
                Return _alignment
            End Get
            Set(value As BarItemLinkAlignment)
                _alignment = value
                UpdateLinks()
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return ImageOptions.ImageIndex
            End Get
            Set(value As Integer)
                ImageOptions.ImageIndex = value
            End Set
        End Property

        ''' <summary>Performs the item as a click on it does.</summary>
        Public Sub PerformClick()
            OnClick(If(_itemLinks.Count > 0, _itemLinks(0), Nothing))
        End Sub

        ''' <summary>Shows the item's current settings on all its links.</summary>
        Public Sub Refresh()
            UpdateLinks()
        End Sub

        Friend Sub AddLink(link As BarItemLink)
            If Not _itemLinks.Contains(link) Then _itemLinks.Add(link)
        End Sub

        Friend Sub RemoveLink(link As BarItemLink)
            _itemLinks.Remove(link)
        End Sub

        ''' <summary>Raises ItemClick on the item, then on its manager (or the manager of the link's owner).</summary>
        Friend Overridable Sub OnClick(link As BarItemLink)
            Dim e As New ItemClickEventArgs(Me, link)
            RaiseEvent ItemClick(Me, e)
            Dim m As BarManager = Manager
            If m Is Nothing AndAlso link IsNot Nothing AndAlso link.Owner IsNot Nothing Then m = link.Owner.OwnerManager
            If m IsNot Nothing Then m.RaiseItemClick(e)
        End Sub

        Friend Sub OnPress(link As BarItemLink)
            RaiseEvent ItemPress(Me, New ItemClickEventArgs(Me, link))
        End Sub

        Friend Overridable Function CreateLink() As BarItemLink
            Return New BarItemLink(Me)
        End Function

        ''' <summary>The picture shown for the item: its own image, else its entry in the manager's Images.</summary>
        Friend Function GetImage() As Image
            ' LargeImage is never read, so a link always shows the small image or the indexed
            ' image. DevExpress shows LargeImage where large glyphs are used.
            If ImageOptions.Image IsNot Nothing Then Return ImageOptions.Image
            If ImageOptions.SvgImage IsNot Nothing Then Return ImageOptions.SvgImage.Render(Nothing)
            Dim idx As Integer = ImageOptions.ImageIndex
            Dim m As BarManager = Manager
            If idx < 0 OrElse m Is Nothing OrElse m.Images Is Nothing Then Return Nothing
            Try
                Dim imgs As Object = m.Images
                If idx < imgs.Images.Count Then Return CType(imgs.Images(idx), Image)
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>Makes the ToolStripItem that shows a link of this item in the given place.</summary>
        Friend Overridable Function CreateToolItem(link As BarItemLink, host As LinkHost) As ToolStripItem
            Dim ti As ToolStripItem
            If host = LinkHost.Menu OrElse host = LinkHost.MainMenu Then
                ti = New ToolStripMenuItem()
            Else
                ti = New ToolStripButton()
            End If
            AddHandler ti.Click, Sub(s, e) OnClick(link)
            AddHandler ti.MouseDown, Sub(s, e) OnPress(link)
            Return ti
        End Function

        ''' <summary>Shows the item's caption, picture, states and tooltip on one ToolStripItem of a link.</summary>
        Friend Overridable Sub ApplyState(link As BarItemLink, ti As ToolStripItem, host As LinkHost)
            ti.Text = link.Caption
            ti.Image = GetImage()
            ti.Enabled = Enabled
            ti.Available = link.IsShown
            ti.Alignment = If(Alignment = BarItemLinkAlignment.Right OrElse Alignment = BarItemLinkAlignment.Far, ToolStripItemAlignment.Right, ToolStripItemAlignment.Left)
            If Hint <> "" Then
                ti.ToolTipText = Hint
            ElseIf SuperTip IsNot Nothing AndAlso Not SuperTip.IsEmpty Then
                ' A SuperTip shows here only as the text its ToString returns, in an ordinary
                ' ToolStrip tooltip. DevExpress shows a super tooltip with its own separate title,
                ' content and image parts.
                ti.ToolTipText = SuperTip.ToString()
            Else
                ti.ToolTipText = link.Caption.Replace("&&", ChrW(1)).Replace("&", "").Replace(ChrW(1), "&")
            End If
            Dim style As BarItemPaintStyle = If(link.UserPaintStyle.HasValue, link.UserPaintStyle.Value, PaintStyle)
            If host = LinkHost.Menu Then
                ti.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            ElseIf ti.Image Is Nothing Then
                ti.DisplayStyle = ToolStripItemDisplayStyle.Text
            Else
                Select Case style
                    Case BarItemPaintStyle.CaptionGlyph
                        ti.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    Case BarItemPaintStyle.Caption
                        ti.DisplayStyle = ToolStripItemDisplayStyle.Text
                    Case Else
                        ti.DisplayStyle = If(host = LinkHost.MainMenu, ToolStripItemDisplayStyle.ImageAndText, ToolStripItemDisplayStyle.Image)
                End Select
            End If
            ' Only the Normal appearance is copied onto the ToolStripItem. The Hovered, Pressed
            ' and Disabled appearances have no effect in this stub, while DevExpress uses each one
            ' in its own state.
            Dim a As AppearanceObject = ItemAppearance.Normal
            If a.BackColor <> Color.Empty Then ti.BackColor = a.BackColor
            If a.ForeColor <> Color.Empty Then ti.ForeColor = a.ForeColor
            If a.Font IsNot Nothing AndAlso a.Font IsNot AppearanceObject.DefaultFont Then ti.Font = a.Font
            If link.UserWidth > 0 Then
                ti.AutoSize = False
                ti.Width = link.UserWidth
            End If
            Dim mi As ToolStripMenuItem = TryCast(ti, ToolStripMenuItem)
            If mi IsNot Nothing AndAlso ItemShortcut.IsExist Then mi.ShortcutKeyDisplayString = ItemShortcut.ToString()
        End Sub

        ''' <summary>Shows the current settings on every live ToolStripItem of every link.</summary>
        Friend Sub UpdateLinks()
            For Each l As BarItemLink In _itemLinks.ToArray()
                l.UpdateToolItems()
            Next
        End Sub

        ''' <summary>Whether the item is shown at run time.</summary>
        Friend ReadOnly Property IsVisibleAtRuntime As Boolean
            Get
                Return _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each l As BarItemLink In _itemLinks.ToArray()
                    If l.Owner IsNot Nothing Then l.OwnerLinks?.Remove(l)
                Next
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>One appearance of an item on a bar, sub-item or popup menu.</summary>
    Public Class BarItemLink
        Private _visible As Boolean = True
        Private _caption As String
        Private _beginGroup As Boolean

        Friend Sub New(item As BarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As BarItem

        Friend Property Owner As ILinkOwner
        Friend Property OwnerLinks As BarItemLinkCollection
        Friend Property UserPaintStyle As BarItemPaintStyle?
        Friend Property UserWidth As Integer

        ''' <summary>The ToolStripItems that currently show this link.</summary>
        Friend ReadOnly ToolItems As New List(Of ToolStripItem)

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                UpdateToolItems()
            End Set
        End Property

        ''' <summary>The link's own caption, or the item's when none is set.</summary>
        Public Property Caption As String
            Get
                Return If(_caption, Item.Caption)
            End Get
            Set(value As String)
                _caption = value
                UpdateToolItems()
            End Set
        End Property

        Public Property BeginGroup As Boolean
            Get
                Return _beginGroup
            End Get
            Set(value As Boolean)
                If _beginGroup = value Then Return
                _beginGroup = value
                If Owner IsNot Nothing Then Owner.OnLinksChanged()
            End Set
        End Property

        Public ReadOnly Property Manager As BarManager
            Get
                If Item.Manager IsNot Nothing Then Return Item.Manager
                Return Owner?.OwnerManager
            End Get
        End Property

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _visible AndAlso Item.IsVisibleAtRuntime
            End Get
        End Property

        ''' <summary>The screen rectangle of the link where it is shown, else empty.</summary>
        Public ReadOnly Property ScreenBounds As Rectangle
            Get
                For Each ti As ToolStripItem In ToolItems
                    If ti.Owner IsNot Nothing AndAlso ti.Owner.IsHandleCreated AndAlso ti.Visible Then
                        Return New Rectangle(ti.Owner.PointToScreen(ti.Bounds.Location), ti.Bounds.Size)
                    End If
                Next
                Return Rectangle.Empty
            End Get
        End Property

        ''' <summary>Moves the keyboard focus to the link.</summary>
        Public Overridable Sub Focus()
            For Each ti As ToolStripItem In ToolItems
                Dim host As ToolStripControlHost = TryCast(ti, ToolStripControlHost)
                If host IsNot Nothing Then
                    host.Control.Focus()
                    Return
                End If
                If ti.Owner IsNot Nothing AndAlso ti.Visible Then
                    ti.Select()
                    Return
                End If
            Next
        End Sub

        Public Sub Refresh()
            UpdateToolItems()
        End Sub

        ''' <summary>Makes a ToolStripItem for this link, remembers it and shows the item's settings on it.</summary>
        Friend Function CreateToolItem(host As LinkHost) As ToolStripItem
            Dim ti As ToolStripItem = Item.CreateToolItem(Me, host)
            ti.Tag = Me
            ToolItems.Add(ti)
            AddHandler ti.Disposed, Sub(s, e) ToolItems.Remove(ti)
            Item.ApplyState(Me, ti, host)
            Return ti
        End Function

        Friend Sub UpdateToolItems()
            For Each ti As ToolStripItem In ToolItems.ToArray()
                Item.ApplyState(Me, ti, HostOf(ti))
            Next
        End Sub

        Friend Shared Function HostOf(ti As ToolStripItem) As LinkHost
            Dim o As ToolStrip = ti.Owner
            If TypeOf o Is ToolStripDropDown Then Return LinkHost.Menu
            If TypeOf o Is StatusStrip Then Return LinkHost.StatusBar
            If TypeOf o Is MenuStrip Then Return LinkHost.MainMenu
            Return LinkHost.ToolBar
        End Function

        ''' <summary>Fills a ToolStrip collection with items for the links, with separators before groups.</summary>
        Friend Shared Sub FillToolItems(target As ToolStripItemCollection, links As IEnumerable(Of BarItemLink), host As LinkHost)
            ClearToolItems(target)
            For Each l As BarItemLink In links
                If l.BeginGroup AndAlso target.Count > 0 Then
                    Dim sep As New ToolStripSeparator()
                    sep.Tag = l
                    target.Add(sep)
                End If
                target.Add(l.CreateToolItem(host))
            Next
        End Sub

        ''' <summary>Removes and disposes the items of a ToolStrip collection, and those of their drop-downs.</summary>
        Friend Shared Sub ClearToolItems(target As ToolStripItemCollection)
            Dim old As New List(Of ToolStripItem)
            For Each ti As ToolStripItem In target
                old.Add(ti)
            Next
            target.Clear()
            For Each ti As ToolStripItem In old
                Dim dd As ToolStripDropDownItem = TryCast(ti, ToolStripDropDownItem)
                If dd IsNot Nothing AndAlso dd.HasDropDownItems Then ClearToolItems(dd.DropDownItems)
                ti.Dispose()
            Next
        End Sub
    End Class

    Public Class BarButtonItemLink
        Inherits BarItemLink

        Friend Sub New(item As BarItem)
            MyBase.New(item)
        End Sub
    End Class

    Public Class BarEditItemLink
        Inherits BarItemLink

        Friend Sub New(item As BarItem)
            MyBase.New(item)
        End Sub

        ''' <summary>The editor control that shows the link, if it is shown.</summary>
        Friend ReadOnly Property Editor As Control
            Get
                For Each ti As ToolStripItem In ToolItems
                    Dim host As ToolStripControlHost = TryCast(ti, ToolStripControlHost)
                    If host IsNot Nothing Then Return host.Control
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>Focuses the link's editor, makes it the manager's active editor and raises ShownEditor.</summary>
        Public Sub ShowEditor()
            Dim ed As Control = Editor
            If ed Is Nothing Then Return
            ed.Focus()
            If Manager IsNot Nothing Then Manager.SetActiveEditor(ed)
            DirectCast(Item, BarEditItem).RaiseShownEditor(Me)
        End Sub

        ''' <summary>Shows the item's tooltip below the link.</summary>
        Public Sub ShowHint()
            Dim ed As Control = Editor
            If ed Is Nothing Then Return
            Dim text As String = If(Item.SuperTip IsNot Nothing, Item.SuperTip.ToString(), Item.Hint)
            If String.IsNullOrEmpty(text) Then Return
            Dim tip As New ToolTip()
            tip.Show(text, ed, 0, ed.Height, 5000)
            AddHandler ed.Leave, Sub(s, e) tip.Dispose()
        End Sub
    End Class

    ''' <summary>The links of one owner (a bar, a sub-item or a popup menu).</summary>
    Public Class BarItemLinkCollection
        Implements IEnumerable

        Private ReadOnly _list As New List(Of BarItemLink)
        Private ReadOnly _owner As ILinkOwner

        Friend Sub New(owner As ILinkOwner)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As BarItemLink
            Get
                Return _list(index)
            End Get
        End Property

        Public Function Add(item As BarItem) As BarItemLink
            Return Insert(_list.Count, item)
        End Function

        Public Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim l As BarItemLink = item.CreateLink()
            l.BeginGroup = beginGroup
            InsertLink(_list.Count, l)
            Return l
        End Function

        Public Function Insert(index As Integer, item As BarItem) As BarItemLink
            Dim l As BarItemLink = item.CreateLink()
            InsertLink(index, l)
            Return l
        End Function

        Public Function Insert(beforeLink As BarItemLink, item As BarItem) As BarItemLink
            Dim i As Integer = _list.IndexOf(beforeLink)
            Return Insert(If(i < 0, _list.Count, i), item)
        End Function

        Friend Sub InsertLink(index As Integer, link As BarItemLink)
            link.Owner = _owner
            link.OwnerLinks = Me
            link.Item.AddLink(link)
            _list.Insert(Math.Max(0, Math.Min(index, _list.Count)), link)
            _owner.OnLinksChanged()
        End Sub

        Public Function IndexOf(link As BarItemLink) As Integer
            Return _list.IndexOf(link)
        End Function

        Public Function Contains(link As BarItemLink) As Boolean
            Return _list.Contains(link)
        End Function

        Public Sub Remove(link As BarItemLink)
            Dim i As Integer = _list.IndexOf(link)
            If i >= 0 Then RemoveAt(i)
        End Sub

        Public Sub RemoveAt(index As Integer)
            Detach(_list(index))
            _list.RemoveAt(index)
            _owner.OnLinksChanged()
        End Sub

        Public Sub Clear()
            For Each l As BarItemLink In _list
                Detach(l)
            Next
            _list.Clear()
            _owner.OnLinksChanged()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

        Friend Function ToList() As List(Of BarItemLink)
            Return New List(Of BarItemLink)(_list)
        End Function

        Private Shared Sub Detach(l As BarItemLink)
            l.Item.RemoveLink(l)
            l.Owner = Nothing
            l.OwnerLinks = Nothing
        End Sub
    End Class

    ''' <summary>The links of an item (read only).</summary>
    Public Class BarItemLinkReadOnlyCollection
        Inherits ReadOnlyCollection(Of BarItemLink)

        Friend Sub New(list As IList(Of BarItemLink))
            MyBase.New(list)
        End Sub
    End Class

    ''' <summary>How a designer describes one link: its item, group start and user settings.</summary>
    Public Class LinkPersistInfo
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub

        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub

        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, caption As String, beginGroup As Boolean)
            Me.New(item, beginGroup)
            Me.UserDefine = userDefine
            Me.UserCaption = caption
        End Sub

        Public Sub New(userDefine As BarLinkUserDefines, mostRecentlyUsed As Boolean, item As BarItem, beginGroup As Boolean)
            Me.New(item, beginGroup)
            Me.UserDefine = userDefine
            Me.MostRecentlyUsed = mostRecentlyUsed
        End Sub

        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, paintStyle As BarItemPaintStyle)
            Me.New(item)
            Me.UserDefine = userDefine
            Me.UserPaintStyle = paintStyle
        End Sub

        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, caption As String, beginGroup As Boolean, mostRecentlyUsed As Boolean, visible As Boolean, width As Integer)
            Me.New(userDefine, item, caption, beginGroup)
            Me.MostRecentlyUsed = mostRecentlyUsed
            Me.Visible = visible
            Me.UserWidth = width
        End Sub

        Public Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Property UserDefine As BarLinkUserDefines
        Public Property UserCaption As String = ""
        Public Property UserPaintStyle As BarItemPaintStyle
        Public Property UserWidth As Integer
        Public Property MostRecentlyUsed As Boolean = True
        Public Property Visible As Boolean = True

        ''' <summary>Makes the link that this information describes.</summary>
        Friend Function CreateLink() As BarItemLink
            Dim l As BarItemLink = Item.CreateLink()
            l.BeginGroup = BeginGroup
            l.Visible = Visible
            If (UserDefine And BarLinkUserDefines.Caption) <> 0 Then l.Caption = UserCaption
            If (UserDefine And BarLinkUserDefines.PaintStyle) <> 0 Then l.UserPaintStyle = UserPaintStyle
            If (UserDefine And BarLinkUserDefines.Width) <> 0 Then l.UserWidth = UserWidth
            Return l
        End Function
    End Class

    ''' <summary>The link descriptions of an owner; each one added makes its link at once.</summary>
    Public Class LinksInfo
        Inherits Collection(Of LinkPersistInfo)

        Private ReadOnly _itemLinks As BarItemLinkCollection

        Friend Sub New(links As BarItemLinkCollection)
            _itemLinks = links
        End Sub

        Public Sub AddRange(infos As LinkPersistInfo())
            If infos Is Nothing Then Return
            For Each info As LinkPersistInfo In infos
                Add(info)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, info As LinkPersistInfo)
            MyBase.InsertItem(index, info)
            If info IsNot Nothing AndAlso info.Item IsNot Nothing Then _itemLinks.InsertLink(_itemLinks.Count, info.CreateLink())
        End Sub
    End Class

    ''' <summary>A button: a toolbar button or menu command, optionally a check button or drop-down.</summary>
    Public Class BarButtonItem
        Inherits BarItem

        Private _down As Boolean
        Private _buttonStyle As BarButtonStyle = BarButtonStyle.Default

        Public Event DownChanged As ItemClickEventHandler

        Public Sub New()
        End Sub

        Public Sub New(manager As BarManager, caption As String)
            Me.Caption = caption
            If manager IsNot Nothing Then manager.Items.Add(Me)
        End Sub

        Public Property ActAsDropDown As Boolean
        ''' <summary>
        ''' AllowDrawArrow is stored but never read. A drop-down or split button keeps its ToolStrip
        ''' arrow whatever the value, whereas DevExpress hides the drop-down arrow when this is
        ''' False.
        ''' </summary>
        Public Property AllowDrawArrow As Boolean = True

        ''' <summary>The popup menu that drops down from the button (ButtonStyle DropDown).</summary>
        Public Property DropDownControl As PopupMenuBase

        Public Property ButtonStyle As BarButtonStyle
            Get
                Return _buttonStyle
            End Get
            Set(value As BarButtonStyle)
                If _buttonStyle = value Then Return
                _buttonStyle = value
                RebuildOwners()
            End Set
        End Property

        ''' <summary>Whether a check button is pressed.</summary>
        Public Property Down As Boolean
            Get
                Return _down
            End Get
            Set(value As Boolean)
                If _down = value Then Return
                _down = value
                UpdateLinks()
                RaiseEvent DownChanged(Me, New ItemClickEventArgs(Me, If(Links.Count > 0, Links(0), Nothing)))
            End Set
        End Property

        Private ReadOnly Property IsCheck As Boolean
            Get
                Return _buttonStyle = BarButtonStyle.Check OrElse _buttonStyle = BarButtonStyle.CheckDropDown
            End Get
        End Property

        Private ReadOnly Property HasDropDown As Boolean
            Get
                Return (_buttonStyle = BarButtonStyle.DropDown OrElse _buttonStyle = BarButtonStyle.CheckDropDown) AndAlso DropDownControl IsNot Nothing
            End Get
        End Property

        Private Sub RebuildOwners()
            For Each l As BarItemLink In Links.ToArray()
                If l.ToolItems.Count > 0 AndAlso l.Owner IsNot Nothing Then l.Owner.OnLinksChanged()
            Next
        End Sub

        ''' <summary>A check button toggles Down, then ItemClick is raised.</summary>
        Friend Overrides Sub OnClick(link As BarItemLink)
            If IsCheck Then Down = Not Down
            MyBase.OnClick(link)
        End Sub

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarButtonItemLink(Me)
        End Function

        Friend Overrides Function CreateToolItem(link As BarItemLink, host As LinkHost) As ToolStripItem
            If Not HasDropDown Then Return MyBase.CreateToolItem(link, host)
            Dim dd As ToolStripDropDownItem
            If host = LinkHost.Menu OrElse host = LinkHost.MainMenu Then
                dd = New ToolStripMenuItem()
            ElseIf ActAsDropDown Then
                dd = New ToolStripDropDownButton()
            Else
                Dim sb As New ToolStripSplitButton()
                AddHandler sb.ButtonClick, Sub(s, e) OnClick(link)
                dd = sb
            End If
            dd.DropDownItems.Add(New ToolStripMenuItem(""))
            AddHandler dd.DropDownOpening, Sub(s, e)
                                               Dim pm As PopupMenuBase = DropDownControl
                                               If pm Is Nothing Then Return
                                               If Not pm.RaiseBeforePopup() Then
                                                   BarItemLink.ClearToolItems(dd.DropDownItems)
                                                   Return
                                               End If
                                               BarItemLink.FillToolItems(dd.DropDownItems, pm.VisibleLinks, LinkHost.Menu)
                                           End Sub
            AddHandler dd.DropDownClosed, Sub(s, e) DropDownControl?.RaiseCloseUp()
            Return dd
        End Function

        Friend Overrides Sub ApplyState(link As BarItemLink, ti As ToolStripItem, host As LinkHost)
            MyBase.ApplyState(link, ti, host)
            Dim b As ToolStripButton = TryCast(ti, ToolStripButton)
            If b IsNot Nothing Then b.Checked = IsCheck AndAlso _down
            Dim mi As ToolStripMenuItem = TryCast(ti, ToolStripMenuItem)
            If mi IsNot Nothing Then mi.Checked = IsCheck AndAlso _down
        End Sub
    End Class

    ''' <summary>A check button: a click toggles Checked (the same state as Down).</summary>
    Public Class BarCheckItem
        Inherits BarButtonItem

        Public Event CheckedChanged As ItemClickEventHandler

        Public Sub New()
            ButtonStyle = BarButtonStyle.Check
            AddHandler DownChanged, Sub(s, e) RaiseEvent CheckedChanged(Me, e)
        End Sub

        Public Property Checked As Boolean
            Get
                Return Down
            End Get
            Set(value As Boolean)
                Down = value
            End Set
        End Property
    End Class

    ''' <summary>An on/off switch shown as a check button.</summary>
    Public Class BarToggleSwitchItem
        Inherits BarCheckItem
    End Class

    ''' <summary>A sub-menu: a menu item or drop-down button that opens its own links.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Implements ILinkOwner

        Public Event Popup As EventHandler
        Public Event CloseUp As EventHandler

        Public Sub New()
            ItemLinks = New BarItemLinkCollection(Me)
            LinksPersistInfo = New LinksInfo(ItemLinks)
        End Sub

        Public Sub New(manager As BarManager, caption As String)
            Me.New()
            Me.Caption = caption
            If manager IsNot Nothing Then manager.Items.Add(Me)
        End Sub

        Public ReadOnly Property ItemLinks As BarItemLinkCollection
        Public ReadOnly Property LinksPersistInfo As LinksInfo

        Public Function AddItem(item As BarItem) As BarItemLink
            Return ItemLinks.Add(item)
        End Function

        Public Sub AddItems(items As BarItem())
            For Each it As BarItem In items
                ItemLinks.Add(it)
            Next
        End Sub

        Public Function InsertItem(beforeLink As BarItemLink, item As BarItem) As BarItemLink
            Return ItemLinks.Insert(beforeLink, item)
        End Function

        Public Sub ClearLinks()
            ItemLinks.Clear()
        End Sub

        ''' <summary>Whether one of the links opens the item (looking into nested sub-items too).</summary>
        Public Function ContainsItem(item As BarItem) As Boolean
            For Each l As BarItemLink In ItemLinks
                If l.Item Is item Then Return True
                Dim sub1 As BarSubItem = TryCast(l.Item, BarSubItem)
                If sub1 IsNot Nothing AndAlso sub1 IsNot Me AndAlso sub1.ContainsItem(item) Then Return True
            Next
            Return False
        End Function

        Private ReadOnly Property OwnerManager As BarManager Implements ILinkOwner.OwnerManager
            Get
                If Manager IsNot Nothing Then Return Manager
                For Each l As BarItemLink In Links
                    If l.Owner IsNot Nothing AndAlso l.Owner IsNot Me Then Return l.Owner.OwnerManager
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>Refills the drop-downs of the links that are shown.</summary>
        Private Sub OnLinksChanged() Implements ILinkOwner.OnLinksChanged
            For Each l As BarItemLink In Links
                For Each ti As ToolStripItem In l.ToolItems.ToArray()
                    Dim dd As ToolStripDropDownItem = TryCast(ti, ToolStripDropDownItem)
                    If dd IsNot Nothing Then FillDropDown(dd)
                Next
            Next
        End Sub

        Friend Function VisibleLinks() As List(Of BarItemLink)
            Return ItemLinks.ToList().Where(Function(l) l.IsShown).ToList()
        End Function

        Private Sub FillDropDown(dd As ToolStripDropDownItem)
            BarItemLink.FillToolItems(dd.DropDownItems, ItemLinks.ToList(), LinkHost.Menu)
            ' An empty sub-menu keeps one disabled entry, so that it still shows as a sub-menu.
            If dd.DropDownItems.Count = 0 Then dd.DropDownItems.Add(New ToolStripMenuItem("(empty)") With {.Enabled = False})
        End Sub

        Friend Overrides Function CreateToolItem(link As BarItemLink, host As LinkHost) As ToolStripItem
            Dim dd As ToolStripDropDownItem
            If host = LinkHost.Menu OrElse host = LinkHost.MainMenu Then
                dd = New ToolStripMenuItem()
            Else
                dd = New ToolStripDropDownButton()
            End If
            FillDropDown(dd)
            AddHandler dd.DropDownOpening, Sub(s, e)
                                               RaiseEvent Popup(Me, EventArgs.Empty)
                                               FillDropDown(dd)
                                           End Sub
            AddHandler dd.DropDownClosed, Sub(s, e) RaiseEvent CloseUp(Me, EventArgs.Empty)
            AddHandler dd.Click, Sub(s, e) OnClick(link)
            Return dd
        End Function
    End Class

    ''' <summary>A list of strings shown as a sub-menu.</summary>
    Public Class BarListItem
        Inherits BarSubItem
    End Class

    ''' <summary>A sub-menu that lists the manager's bars; choosing one shows or hides it.</summary>
    Public Class BarToolbarsListItem
        Inherits BarItem

        Friend Overrides Function CreateToolItem(link As BarItemLink, host As LinkHost) As ToolStripItem
            Dim dd As ToolStripDropDownItem
            If host = LinkHost.Menu OrElse host = LinkHost.MainMenu Then
                dd = New ToolStripMenuItem()
            Else
                dd = New ToolStripDropDownButton()
            End If
            dd.DropDownItems.Add(New ToolStripMenuItem(""))
            AddHandler dd.DropDownOpening, Sub(s, e)
                                               dd.DropDownItems.Clear()
                                               Dim m As BarManager = link.Manager
                                               If m Is Nothing Then Return
                                               For Each b As Bar In m.Bars
                                                   If b Is m.MainMenu Then Continue For
                                                   Dim bar As Bar = b
                                                   Dim mi As New ToolStripMenuItem(If(bar.Text <> "", bar.Text, bar.BarName))
                                                   mi.Checked = bar.Visible
                                                   AddHandler mi.Click, Sub(s2, e2) bar.Visible = Not bar.Visible
                                                   dd.DropDownItems.Add(mi)
                                               Next
                                           End Sub
            Return dd
        End Function
    End Class

    ''' <summary>A sub-menu for choosing a skin; here it lists no skins.</summary>
    Public Class SkinBarSubItem
        Inherits BarSubItem
    End Class

    ''' <summary>A drop-down button for choosing a skin.</summary>
    Public Class SkinDropDownButtonItem
        Inherits BarButtonItem
    End Class

    ''' <summary>A caption (and picture) shown as a label; clicks raise ItemClick.</summary>
    Public Class BarStaticItem
        Inherits BarItem

        Private _autoSize As BarStaticItemSize = BarStaticItemSize.Content
        Private _size As Size

        ''' <summary>
        ''' Border and TextAlignment are only stored here. The label is drawn without a border, and
        ''' its text alignment is fixed below, whereas DevExpress draws the chosen border and aligns
        ''' the caption as TextAlignment says.
        ''' </summary>
        Public Property Border As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Public Property TextAlignment As StringAlignment = StringAlignment.Near

        Public Property AutoSize As BarStaticItemSize
            Get
                Return _autoSize
            End Get
            Set(value As BarStaticItemSize)
                _autoSize = value
                UpdateLinks()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value
                UpdateLinks()
            End Set
        End Property

        Friend Overrides Function CreateToolItem(link As BarItemLink, host As LinkHost) As ToolStripItem
            Dim ti As ToolStripItem
            Select Case host
                Case LinkHost.StatusBar
                    ti = New ToolStripStatusLabel()
                Case LinkHost.Menu
                    ti = New ToolStripMenuItem()
                Case Else
                    ti = New ToolStripLabel()
            End Select
            AddHandler ti.Click, Sub(s, e) OnClick(link)
            Return ti
        End Function

        Friend Overrides Sub ApplyState(link As BarItemLink, ti As ToolStripItem, host As LinkHost)
            MyBase.ApplyState(link, ti, host)
            If ti.Image IsNot Nothing AndAlso host <> LinkHost.Menu Then ti.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            Dim sl As ToolStripStatusLabel = TryCast(ti, ToolStripStatusLabel)
            If sl IsNot Nothing Then
                sl.Spring = (_autoSize = BarStaticItemSize.Spring)
                ' Status-bar labels are always left-aligned in this stub, whatever TextAlignment
                ' holds; DevExpress aligns the caption by TextAlignment.
                sl.TextAlign = ContentAlignment.MiddleLeft
            End If
            If _autoSize = BarStaticItemSize.None AndAlso _size.Width > 0 AndAlso link.UserWidth = 0 Then
                ti.AutoSize = False
                ti.Width = _size.Width
            End If
        End Sub
    End Class

    ''' <summary>An editor (made from a repository item) hosted on a bar or menu.</summary>
    Public Class BarEditItem
        Inherits BarItem

        Private _editValue As Object
        Private _edit As DevExpress.XtraEditors.Repository.RepositoryItem
        Private _editWidth As Integer = 100
        Private _settingValue As Boolean

        Public Event EditValueChanged As EventHandler
        Public Event ShownEditor As ItemClickEventHandler

        Public Sub New()
        End Sub

        Public Sub New(manager As BarManager, edit As DevExpress.XtraEditors.Repository.RepositoryItem)
            Me.Edit = edit
            If manager IsNot Nothing Then manager.Items.Add(Me)
        End Sub

        Public Property Size As Size

        ''' <summary>The repository item that the editor is made from.</summary>
        Public Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return _edit
            End Get
            Set(value As DevExpress.XtraEditors.Repository.RepositoryItem)
                _edit = value
                For Each l As BarItemLink In Links.ToArray()
                    If l.ToolItems.Count > 0 AndAlso l.Owner IsNot Nothing Then l.Owner.OnLinksChanged()
                Next
            End Set
        End Property

        Public Property EditWidth As Integer
            Get
                Return _editWidth
            End Get
            Set(value As Integer)
                _editWidth = value
                UpdateLinks()
            End Set
        End Property

        ''' <summary>The value shown in the item's editors.</summary>
        Public Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                If Object.Equals(_editValue, value) Then Return
                _editValue = value
                _settingValue = True
                Try
                    For Each l As BarItemLink In Links
                        For Each ti As ToolStripItem In l.ToolItems
                            Dim host As ToolStripControlHost = TryCast(ti, ToolStripControlHost)
                            If host IsNot Nothing Then SetEditorValue(host.Control, value)
                        Next
                    Next
                Finally
                    _settingValue = False
                End Try
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Sub RaiseShownEditor(link As BarItemLink)
            RaiseEvent ShownEditor(Me, New ItemClickEventArgs(Me, link))
        End Sub

        ''' <summary>The most derived EditValue property of an editor, if it has one.</summary>
        Private Shared Function EditValueProperty(ed As Control) As Reflection.PropertyInfo
            Dim t As Type = ed.GetType()
            While t IsNot Nothing
                Dim p As Reflection.PropertyInfo = t.GetProperty("EditValue", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly)
                If p IsNot Nothing Then Return p
                t = t.BaseType
            End While
            Return Nothing
        End Function

        Private Shared Sub SetEditorValue(ed As Control, value As Object)
            Dim p As Reflection.PropertyInfo = EditValueProperty(ed)
            If p IsNot Nothing AndAlso p.CanWrite Then
                p.SetValue(ed, value, Nothing)
            Else
                ed.Text = If(value Is Nothing, "", value.ToString())
            End If
        End Sub

        Private Shared Function GetEditorValue(ed As Control) As Object
            Dim p As Reflection.PropertyInfo = EditValueProperty(ed)
            If p IsNot Nothing Then Return p.GetValue(ed, Nothing)
            Return ed.Text
        End Function

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarEditItemLink(Me)
        End Function

        Friend Overrides Function CreateToolItem(link As BarItemLink, host As LinkHost) As ToolStripItem
            Dim ed As Control
            If _edit IsNot Nothing Then ed = _edit.CreateEditor() Else ed = New TextBox()
            SetEditorValue(ed, _editValue)
            Dim changed As EventHandler = Sub(s, e)
                                              If _settingValue Then Return
                                              EditValue = GetEditorValue(ed)
                                          End Sub
            Dim ev As Reflection.EventInfo = ed.GetType().GetEvent("EditValueChanged")
            If ev IsNot Nothing AndAlso ev.EventHandlerType Is GetType(EventHandler) Then
                ev.AddEventHandler(ed, changed)
            Else
                AddHandler ed.TextChanged, changed
            End If
            AddHandler ed.Enter, Sub(s, e)
                                     If link.Manager IsNot Nothing Then link.Manager.SetActiveEditor(ed)
                                 End Sub
            AddHandler ed.Leave, Sub(s, e)
                                     If link.Manager IsNot Nothing AndAlso link.Manager.ActiveEditor Is ed Then link.Manager.SetActiveEditor(Nothing)
                                 End Sub
            AddHandler ed.Click, Sub(s, e) OnClick(link)
            Dim h As New ToolStripControlHost(ed)
            h.AutoSize = False
            Return h
        End Function

        Friend Overrides Sub ApplyState(link As BarItemLink, ti As ToolStripItem, host As LinkHost)
            Dim h As ToolStripControlHost = TryCast(ti, ToolStripControlHost)
            If h Is Nothing Then
                MyBase.ApplyState(link, ti, host)
                Return
            End If
            h.Enabled = Enabled
            h.Available = link.IsShown
            h.Alignment = If(Alignment = BarItemLinkAlignment.Right OrElse Alignment = BarItemLinkAlignment.Far, ToolStripItemAlignment.Right, ToolStripItemAlignment.Left)
            h.ToolTipText = If(SuperTip IsNot Nothing AndAlso Not SuperTip.IsEmpty, SuperTip.ToString(), If(Hint <> "", Hint, Caption))
            Dim w As Integer = If(link.UserWidth > 0, link.UserWidth, If(Size.Width > 0, Size.Width, _editWidth))
            h.Width = w
            h.Control.Width = w
        End Sub
    End Class

End Namespace
