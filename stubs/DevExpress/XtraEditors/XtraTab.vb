' Stand-in for DevExpress.XtraTab: XtraTabControl, XtraTabPage, their page collection, page
' appearances, the page-change event arguments and the header buttons
' (DevExpress.XtraTab.Buttons). The control is a Windows Forms tab control; a page hidden with
' PageVisible stays in TabPages but leaves the control's headers until it is shown again.

Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraTab

    ''' <summary>The appearances of a page's header (normal, active, disabled, hot) and client area.</summary>
    Public Class PageAppearance
        ''' <summary>
        ''' Of these appearances only PageClient is applied, through the Changed handler set up in
        ''' XtraTabPage's constructor; Header, HeaderActive, HeaderDisabled and HeaderHotTracked are
        ''' stored but never drawn, unlike DevExpress, which paints page headers with them.
        ''' </summary>
        Public ReadOnly Property Header As New AppearanceObject()
        Public ReadOnly Property HeaderActive As New AppearanceObject()
        Public ReadOnly Property HeaderDisabled As New AppearanceObject()
        Public ReadOnly Property HeaderHotTracked As New AppearanceObject()
        Public ReadOnly Property PageClient As New AppearanceObject()
    End Class

    Public Class TabPageChangedEventArgs
        Inherits EventArgs

        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage
            Me.Page = page
        End Sub

        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
    End Class

    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    Public Class TabPageChangingEventArgs
        Inherits TabPageChangedEventArgs

        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            MyBase.New(prevPage, page)
        End Sub

        Public Property Cancel As Boolean
    End Class

    Public Delegate Sub TabPageChangingEventHandler(sender As Object, e As TabPageChangingEventArgs)

    ''' <summary>Image settings of a page header.</summary>
    Public Class XtraTabPageImageOptions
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

        ''' <summary>
        ''' Only Image raises Changed and so reaches the page header; ImageIndex, Padding, SvgImage
        ''' and SvgImageSize are stored only, unlike DevExpress, which shows an indexed or vector
        ''' image in the header as well.
        ''' </summary>
        Public Property ImageIndex As Integer = -1
        Public Property Padding As Padding
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
    End Class

    ''' <summary>
    ''' The pages of an XtraTabControl, visible or not, in order. Adding, inserting and removing
    ''' pages here updates the control's headers.
    ''' </summary>
    Public Class XtraTabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)

        Private ReadOnly _tabControl As XtraTabControl

        Public Sub New(tabControl As XtraTabControl)
            _tabControl = tabControl
        End Sub

        Public ReadOnly Property TabControl As XtraTabControl
            Get
                Return _tabControl
            End Get
        End Property

        ''' <summary>Makes the page that Add(text) adds; subclasses make their own page type.</summary>
        Protected Overridable Function CreatePage() As XtraTabPage
            Return New XtraTabPage()
        End Function

        Public Overloads Function Add() As XtraTabPage
            Return Add("")
        End Function

        Public Overloads Function Add(text As String) As XtraTabPage
            Dim page As XtraTabPage = CreatePage()
            page.Text = text
            Add(page)
            Return page
        End Function

        Public Sub AddRange(pages As XtraTabPage())
            If pages Is Nothing Then Return
            For Each p As XtraTabPage In pages
                If Not Contains(p) Then Add(p)
            Next
        End Sub

        ''' <summary>The first page with this name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As XtraTabPage
            Get
                For Each p As XtraTabPage In Me
                    If p.Name = name Then Return p
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>Moves a page to a new position.</summary>
        Public Sub Move(newPosition As Integer, page As XtraTabPage)
            Dim i As Integer = IndexOf(page)
            If i < 0 Then Return
            MyBase.RemoveItem(i)
            MyBase.InsertItem(Math.Max(0, Math.Min(Count, newPosition)), page)
            _tabControl?.SyncPages()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As XtraTabPage)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            Dim old As XtraTabControl = item.TabControl
            If old IsNot Nothing AndAlso old IsNot _tabControl Then old.TabPages.Remove(item)
            MyBase.InsertItem(index, item)
            item.SetTabControl(_tabControl)
            _tabControl?.SyncPages()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item As XtraTabPage = Me(index)
            MyBase.RemoveItem(index)
            item.SetTabControl(Nothing)
            _tabControl?.SyncPages()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As XtraTabPage)
            Me(index).SetTabControl(Nothing)
            MyBase.SetItem(index, item)
            item.SetTabControl(_tabControl)
            _tabControl?.SyncPages()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each p As XtraTabPage In Me
                p.SetTabControl(Nothing)
            Next
            MyBase.ClearItems()
            _tabControl?.SyncPages()
        End Sub
    End Class

    ''' <summary>A page of an XtraTabControl.</summary>
    <ToolboxItem(False)>
    Public Class XtraTabPage
        Inherits DevExpress.XtraEditors.XtraPanel

        Private _tabControl As XtraTabControl
        Private _pageVisible As Boolean = True
        Private _image As Image
        Private _imageIndex As Integer = -1

        Public Sub New()
            UseVisualStyleBackColor = False
            AddHandler Appearance.PageClient.Changed, Sub(s, e) ApplyPageAppearance()
            AddHandler ImageOptions.Changed, Sub(s, e) Image = ImageOptions.Image
        End Sub

        Public Sub New(text As String)
            Me.New()
            Me.Text = text
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New PageAppearance()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ImageOptions As New XtraTabPageImageOptions()

        ''' <summary>The tab control whose TabPages hold this page, shown or hidden.</summary>
        <Browsable(False)>
        Public ReadOnly Property TabControl As XtraTabControl
            Get
                Return _tabControl
            End Get
        End Property

        Friend Sub SetTabControl(owner As XtraTabControl)
            _tabControl = owner
            ApplyHeaderImage()
        End Sub

        ''' <summary>
        ''' Moving pages in and out of the underlying tab list while the control sorts its pages is
        ''' bookkeeping, not the page being shown or hidden, so no VisibleChanged is raised then.
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            If _tabControl IsNot Nothing AndAlso _tabControl.Syncing Then Return
            MyBase.OnVisibleChanged(e)
        End Sub

        ''' <summary>False takes the page's header out of the control; the page stays in TabPages.</summary>
        Public Property PageVisible As Boolean
            Get
                Return _pageVisible
            End Get
            Set(value As Boolean)
                If _pageVisible = value Then Return
                _pageVisible = value
                _tabControl?.SyncPages()
            End Set
        End Property

        ''' <summary>False disables the page's content; its header can still be chosen.</summary>
        Public Property PageEnabled As Boolean
            Get
                ' In DevExpress a page with PageEnabled set to False also has a disabled header
                ' that cannot be clicked to select the page; here only the content is disabled, as
                ' the summary states.
                Return MyBase.Enabled
            End Get
            Set(value As Boolean)
                MyBase.Enabled = value
            End Set
        End Property

        Public Property Tooltip As String
            Get
                Return ToolTipText
            End Get
            Set(value As String)
                ToolTipText = value
            End Set
        End Property

        ''' <summary>
        ''' TooltipTitle, SuperTip, ShowCloseButton and TabPageWidth are stored only: in this stub
        ''' no tooltip title, super tip, close button or fixed header width appears, unlike
        ''' DevExpress, which uses them for the page's header.
        ''' </summary>
        Public Property TooltipTitle As String = ""
        Public Property SuperTip As SuperToolTip
        Public Property ShowCloseButton As DefaultBoolean = DefaultBoolean.Default
        Public Property TabPageWidth As Integer

        ''' <summary>The header image; it is added to the control's image list to be shown.</summary>
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                ApplyHeaderImage()
            End Set
        End Property

        Public Shadows Property ImageIndex As Integer
            Get
                Return _imageIndex
            End Get
            Set(value As Integer)
                _imageIndex = value
                ApplyHeaderImage()
            End Set
        End Property

        Private Sub ApplyHeaderImage()
            If _image IsNot Nothing AndAlso _tabControl IsNot Nothing Then
                MyBase.ImageKey = _tabControl.KeyForImage(_image)
            ElseIf _imageIndex >= 0 Then
                MyBase.ImageIndex = _imageIndex
            Else
                ' Mono's TabPage looks the key up in its tab control's ImageList, which may be unset.
                If Parent Is Nothing OrElse TryCast(Parent, TabControl)?.ImageList IsNot Nothing Then MyBase.ImageKey = Nothing
                MyBase.ImageIndex = -1
            End If
        End Sub

        Private Sub ApplyPageAppearance()
            DevExpress.XtraEditors.EditorSupport.ApplyAppearance(Me, Appearance.PageClient)
        End Sub
    End Class

    ''' <summary>
    ''' A tab control whose TabPages are XtraTabPage objects. Pages keep their place in TabPages
    ''' when hidden; SelectedPageChanging (cancellable) and SelectedPageChanged tell of a new page.
    ''' </summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly _pages As XtraTabPageCollection
        Private _showTabHeader As DefaultBoolean = DefaultBoolean.Default
        Private _headerLocation As TabHeaderLocation = TabHeaderLocation.Top
        Private _images As Object
        Private _ownImages As ImageList
        Private _prevPage As XtraTabPage
        Private _syncing As Integer
        Private _initializing As Boolean
        Private _pendingSelection As XtraTabPage
        Private _shownItemSize As Size
        Private _shownSizeMode As TabSizeMode

        Public Sub New()
            _pages = CreateTabCollection()
            AddHandler Appearance.Changed, Sub(s, e) ApplyControlAppearance()
        End Sub

        ''' <summary>Makes the page collection; subclasses may make their own.</summary>
        Protected Overridable Function CreateTabCollection() As XtraTabPageCollection
            Return New XtraTabPageCollection(Me)
        End Function

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
            Get
                Return _pages
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Appearance As New AppearanceObject()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AppearancePage As New PageAppearance()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel(Me)

        ''' <summary>
        ''' BorderStyle, BorderStylePage, HeaderButtons, HeaderButtonsShowMode, HeaderOrientation,
        ''' ToolTipController, LookAndFeel and AppearancePage are stored only and change nothing on
        ''' screen, unlike DevExpress, which draws borders, header buttons, header orientation,
        ''' skins and page appearances from them.
        ''' </summary>
        Public Property BorderStyle As BorderStyles = BorderStyles.Default
        Public Property BorderStylePage As BorderStyles = BorderStyles.Default
        Public Property HeaderButtons As TabButtons = TabButtons.Default
        Public Property HeaderButtonsShowMode As TabButtonShowMode = TabButtonShowMode.Default
        Public Property HeaderOrientation As TabOrientation = TabOrientation.Default
        ''' <summary>
        ''' DevExpress types this property as the ClosePageButtonShowMode enumeration and shows
        ''' close buttons on headers from it; here it is a plain Integer that nothing reads.
        ''' </summary>
        Public Property ClosePageButtonShowMode As Integer
        Public Property ToolTipController As ToolTipController

        Public Shadows Property MultiLine As DefaultBoolean
            Get
                Return If(MyBase.Multiline, DefaultBoolean.True, DefaultBoolean.False)
            End Get
            Set(value As DefaultBoolean)
                MyBase.Multiline = (value = DefaultBoolean.True)
            End Set
        End Property

        ''' <summary>False hides the page headers; the selected page then fills the control.</summary>
        Public Property ShowTabHeader As DefaultBoolean
            Get
                Return _showTabHeader
            End Get
            Set(value As DefaultBoolean)
                If value = DefaultBoolean.False AndAlso _showTabHeader <> DefaultBoolean.False Then
                    _shownItemSize = ItemSize
                    _shownSizeMode = SizeMode
                    MyBase.Appearance = TabAppearance.FlatButtons
                    ItemSize = New Size(0, 1)
                    SizeMode = TabSizeMode.Fixed
                ElseIf value <> DefaultBoolean.False AndAlso _showTabHeader = DefaultBoolean.False Then
                    MyBase.Appearance = TabAppearance.Normal
                    SizeMode = _shownSizeMode
                    ItemSize = _shownItemSize
                End If
                _showTabHeader = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                If _showTabHeader = DefaultBoolean.False Then Return ClientRectangle
                Return MyBase.DisplayRectangle
            End Get
        End Property

        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return _headerLocation
            End Get
            Set(value As TabHeaderLocation)
                _headerLocation = value
                Select Case value
                    Case TabHeaderLocation.Bottom : Alignment = TabAlignment.Bottom
                    Case TabHeaderLocation.Left : Alignment = TabAlignment.Left
                    Case TabHeaderLocation.Right : Alignment = TabAlignment.Right
                    Case Else : Alignment = TabAlignment.Top
                End Select
            End Set
        End Property

        ''' <summary>The header images: an ImageList or an image collection.</summary>
        Public Property Images As Object
            Get
                Return _images
            End Get
            Set(value As Object)
                _images = value
                If TypeOf value Is ImageList Then
                    ImageList = DirectCast(value, ImageList)
                ElseIf value IsNot Nothing Then
                    ' Copy an image collection's pictures into a list the headers can use.
                    Dim list As New ImageList()
                    Dim i As Integer = 0
                    Do
                        Dim img As Image = DevExpress.XtraEditors.Repository.RepositoryItem.ImageFrom(value, i)
                        If img Is Nothing Then Exit Do
                        If i = 0 Then list.ImageSize = img.Size
                        list.Images.Add(img)
                        i += 1
                    Loop
                    ImageList = list
                Else
                    ImageList = _ownImages
                End If
                For Each p As XtraTabPage In _pages
                    p.SetTabControl(Me)
                Next
            End Set
        End Property

        ''' <summary>The image list key of a page image, adding the image to the list if new.</summary>
        Friend Function KeyForImage(img As Image) As String
            If ImageList Is Nothing Then
                _ownImages = New ImageList()
                _ownImages.ColorDepth = ColorDepth.Depth32Bit
                _ownImages.ImageSize = New Size(Math.Min(256, img.Width), Math.Min(256, img.Height))
                ImageList = _ownImages
            End If
            Dim key As String = "img" & img.GetHashCode().ToString()
            If Not ImageList.Images.ContainsKey(key) Then ImageList.Images.Add(key, img)
            Return key
        End Function

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If value Is Nothing Then Return
                If MyBase.TabPages.Contains(value) Then
                    _pendingSelection = Nothing
                    SelectedTab = value
                Else
                    ' Designers select a page before adding the pages: select it once it is added.
                    _pendingSelection = value
                End If
            End Set
        End Property

        ''' <summary>The index of the selected page within TabPages (hidden pages counted).</summary>
        Public Property SelectedTabPageIndex As Integer
            Get
                Dim page As XtraTabPage = SelectedTabPage
                Return If(page Is Nothing, -1, _pages.IndexOf(page))
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < _pages.Count Then SelectedTabPage = _pages(value)
            End Set
        End Property

        ''' <summary>Puts the headers of the visible pages in TabPages order into the control.</summary>
        Friend Sub SyncPages()
            _syncing += 1
            Try
                Dim selected As TabPage = SelectedTab
                Dim shownIndex As Integer = SelectedIndex
                Dim visible As New List(Of TabPage)
                For Each p As XtraTabPage In _pages
                    If p.PageVisible Then visible.Add(p)
                Next
                For i As Integer = MyBase.TabPages.Count - 1 To 0 Step -1
                    If Not visible.Contains(MyBase.TabPages(i)) Then MyBase.TabPages.RemoveAt(i)
                Next
                For i As Integer = 0 To visible.Count - 1
                    Dim page As TabPage = visible(i)
                    Dim at As Integer = MyBase.TabPages.IndexOf(page)
                    If at = i Then Continue For
                    If at >= 0 Then MyBase.TabPages.RemoveAt(at)
                    MyBase.TabPages.Insert(i, page)
                Next
                If _pendingSelection IsNot Nothing AndAlso MyBase.TabPages.Contains(_pendingSelection) Then
                    selected = _pendingSelection
                    _pendingSelection = Nothing
                End If
                If selected IsNot Nothing AndAlso MyBase.TabPages.Contains(selected) AndAlso SelectedTab IsNot selected Then SelectedTab = selected
                ' Mono shows a page only when the selected index changes: a page that the sorting moved to
                ' the selected index would stay hidden, so the index is chosen afresh.
                If IsHandleCreated AndAlso SelectedTab IsNot Nothing AndAlso SelectedTab IsNot selected AndAlso SelectedIndex = shownIndex Then
                    SelectedIndex = -1
                    SelectedIndex = shownIndex
                End If
            Finally
                _syncing -= 1
            End Try
            RaiseIfPageChanged()
        End Sub

        Friend ReadOnly Property Syncing As Boolean
            Get
                Return _syncing > 0
            End Get
        End Property

        Protected Overrides Function CreateControlsInstance() As Control.ControlCollection
            Return New PageControlCollection(Me)
        End Function

        ''' <summary>
        ''' The control's child list. A page added or removed here directly (not through TabPages)
        ''' is added to or removed from TabPages as well.
        ''' </summary>
        Private Class PageControlCollection
            Inherits TabControl.ControlCollection

            Private ReadOnly _owner As XtraTabControl

            Public Sub New(owner As XtraTabControl)
                MyBase.New(owner)
                _owner = owner
            End Sub

            Public Overrides Sub Add(value As Control)
                Dim page As XtraTabPage = TryCast(value, XtraTabPage)
                If page IsNot Nothing AndAlso Not _owner.Syncing AndAlso _owner._pages IsNot Nothing AndAlso Not _owner._pages.Contains(page) Then
                    _owner._pages.Add(page)
                Else
                    MyBase.Add(value)
                End If
            End Sub

            Public Overrides Sub Remove(value As Control)
                Dim page As XtraTabPage = TryCast(value, XtraTabPage)
                If page IsNot Nothing AndAlso Not _owner.Syncing AndAlso _owner._pages IsNot Nothing AndAlso _owner._pages.Contains(page) Then
                    _owner._pages.Remove(page)
                Else
                    MyBase.Remove(value)
                End If
            End Sub
        End Class

        Protected Overrides Sub OnSelecting(e As TabControlCancelEventArgs)
            MyBase.OnSelecting(e)
            If _syncing > 0 OrElse e.Cancel Then Return
            Dim args As New TabPageChangingEventArgs(_prevPage, TryCast(e.TabPage, XtraTabPage))
            RaiseEvent SelectedPageChanging(Me, args)
            e.Cancel = args.Cancel
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _syncing = 0 Then RaiseIfPageChanged()
        End Sub

        Private Sub RaiseIfPageChanged()
            Dim page As XtraTabPage = SelectedTabPage
            If page Is _prevPage Then Return
            Dim prev As XtraTabPage = _prevPage
            _prevPage = page
            ' While the designer code builds the control (before it has a parent) the page it
            ' selects is its starting page, not a change.
            If _initializing OrElse Parent Is Nothing Then Return
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(prev, page))
        End Sub

        Private Sub ApplyControlAppearance()
            DevExpress.XtraEditors.EditorSupport.ApplyAppearance(Me, Appearance)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            _prevPage = SelectedTabPage
        End Sub

        ''' <summary>The page whose header is at a point of the control, or Nothing.</summary>
        Public Function CalcHitInfo(pt As Point) As XtraTabPage
            ' In DevExpress CalcHitInfo returns an XtraTabHitInfo, whose Page and hit-test details
            ' describe the point; this stub returns the page itself, and only for a point on a
            ' visible page's header, with Nothing elsewhere.
            For i As Integer = 0 To MyBase.TabPages.Count - 1
                If GetTabRect(i).Contains(pt) Then Return TryCast(MyBase.TabPages(i), XtraTabPage)
            Next
            Return Nothing
        End Function

        Public Sub MakePageVisible(page As XtraTabPage)
            ' In DevExpress MakePageVisible scrolls the headers so that the page's header comes
            ' into view; this stub instead sets PageVisible to True, which puts a hidden page back
            ' among the headers and leaves a shown page as it is.
            If page IsNot Nothing Then page.PageVisible = True
        End Sub

        Public Event SelectedPageChanged As TabPageChangedEventHandler
        Public Event SelectedPageChanging As TabPageChangingEventHandler
    End Class

End Namespace

Namespace DevExpress.XtraTab.Buttons

    ''' <summary>A button in a tab header area; the document group's header uses them.</summary>
    Public Class CustomHeaderButton
        Inherits EditorButton

        Public Sub New()
            MyBase.New(ButtonPredefines.Glyph)
        End Sub

        Public Sub New(kind As ButtonPredefines)
            MyBase.New(kind)
        End Sub

        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
    End Class

    Public Class CustomHeaderButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of CustomHeaderButton)

        Public Sub AddRange(buttons As CustomHeaderButton())
            If buttons Is Nothing Then Return
            For Each b As CustomHeaderButton In buttons
                Add(b)
            Next
        End Sub
    End Class

    Public Class CustomHeaderButtonEventArgs
        Inherits EventArgs

        Public Sub New(button As CustomHeaderButton)
            Me.Button = button
        End Sub

        Public ReadOnly Property Button As CustomHeaderButton
    End Class

End Namespace
