' Stand-in for the backstage view of DevExpress.XtraBars.Ribbon: BackstageViewControl, its tab,
' button and separator items and BackstageViewClientControl. The control shows its items as a
' column of buttons on the left; choosing a tab item shows that tab's content control beside it,
' a button item raises its ItemClick.

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars.Ribbon

    Public Class BackstageViewItemEventArgs
        Inherits EventArgs

        Public Sub New(item As BackstageViewItemBase)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As BackstageViewItemBase
    End Class

    Public Delegate Sub BackstageViewItemEventHandler(sender As Object, e As BackstageViewItemEventArgs)

    ''' <summary>The base of the items in a backstage view's left column.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BackstageViewItemBase
        Inherits Component

        Friend Event Changed As EventHandler

        Public Property Name As String = ""
        Public Property Tag As Object
        Public ReadOnly Property Appearance As New AppearanceObject()
        ''' <summary>
        ''' Every button that RefreshItems builds takes its colours from the control's and the
        ''' item's Appearance, or from the tab's AppearanceSelected, and never from AppearanceHover
        ''' or AppearancePressed. In DevExpress, an item is painted with those two appearances while
        ''' the mouse is over it or presses it.
        ''' </summary>
        Public ReadOnly Property AppearanceHover As New AppearanceObject()
        Public ReadOnly Property AppearancePressed As New AppearanceObject()

        Protected Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class BackstageViewItemSeparator
        Inherits BackstageViewItemBase
    End Class

    ''' <summary>An item with a caption.</summary>
    Public Class BackstageViewButtonItem
        Inherits BackstageViewItemBase

        Private _caption As String = ""

        Public Event ItemClick As BackstageViewItemEventHandler

        ''' <summary>
        ''' AllowHtmlString and Glyph are only stored: RefreshItems gives each button plain text and
        ''' no image. In DevExpress, the glyph is drawn beside the caption, and AllowHtmlString lets
        ''' the caption use HTML-like formatting tags.
        ''' </summary>
        Public Property AllowHtmlString As Boolean
        Public Property Glyph As Image

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                OnChanged()
            End Set
        End Property

        Friend Overridable Sub PerformClick()
            RaiseEvent ItemClick(Me, New BackstageViewItemEventArgs(Me))
        End Sub
    End Class

    ''' <summary>An item that shows its content control when chosen.</summary>
    Public Class BackstageViewTabItem
        Inherits BackstageViewItemBase

        Private _caption As String = ""
        Private _content As BackstageViewClientControl

        Public Event SelectedChanged As BackstageViewItemEventHandler

        Public ReadOnly Property AppearanceSelected As New AppearanceObject()

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                OnChanged()
            End Set
        End Property

        Public Property ContentControl As BackstageViewClientControl
            Get
                Return _content
            End Get
            Set(value As BackstageViewClientControl)
                _content = value
                OnChanged()
            End Set
        End Property

        Friend Sub RaiseSelectedChanged()
            RaiseEvent SelectedChanged(Me, New BackstageViewItemEventArgs(Me))
        End Sub
    End Class

    ''' <summary>The content area of a backstage tab.</summary>
    <ToolboxItem(False)>
    Public Class BackstageViewClientControl
        Inherits Panel
    End Class

    Public Class BackstageViewItemCollection
        Inherits Collection(Of BackstageViewItemBase)

        Friend Event CollectionChanged As EventHandler

        Public Sub AddRange(items As BackstageViewItemBase())
            For Each it As BackstageViewItemBase In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BackstageViewItemBase)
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

    ''' <summary>A column of tab and button items with the chosen tab's content beside it.</summary>
    <ToolboxItem(False)>
    Public Class BackstageViewControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _column As New FlowLayoutPanel()
        Private ReadOnly _hooked As New HashSet(Of BackstageViewItemBase)
        Private _selectedTabIndex As Integer = -1
        Private _initCount As Integer

        Public Sub New()
            _column.Dock = DockStyle.Left
            _column.Width = 160
            _column.FlowDirection = FlowDirection.TopDown
            _column.WrapContents = False
            Controls.Add(_column)
            AddHandler Items.CollectionChanged, Sub(s, e) RefreshItems()
            AddHandler Appearance.Changed, Sub(s, e) RefreshItems()
        End Sub

        Public ReadOnly Property Items As New BackstageViewItemCollection()
        Public ReadOnly Property Appearance As New AppearanceObject()
        ''' <summary>
        ''' PaintStyle is only stored, so the column looks the same for every value, while the
        ''' DevExpress control draws the view in the chosen paint style.
        ''' </summary>
        Public Property PaintStyle As BackstageViewPaintStyle
        Public Property VisibleInDesignTime As Boolean

        ''' <summary>The index, among the tab items, of the tab whose content is shown.</summary>
        Public Property SelectedTabIndex As Integer
            Get
                Return _selectedTabIndex
            End Get
            Set(value As Integer)
                _selectedTabIndex = value
                RefreshItems()
                Dim t As BackstageViewTabItem = SelectedTab
                If t IsNot Nothing Then t.RaiseSelectedChanged()
            End Set
        End Property

        Public ReadOnly Property SelectedTab As BackstageViewTabItem
            Get
                Dim tabs As List(Of BackstageViewTabItem) = Items.OfType(Of BackstageViewTabItem)().ToList()
                If _selectedTabIndex < 0 OrElse _selectedTabIndex >= tabs.Count Then Return Nothing
                Return tabs(_selectedTabIndex)
            End Get
        End Property

        Private Sub RefreshItems()
            If _initCount > 0 Then Return
            If Not Controls.Contains(_column) Then Controls.Add(_column)
            If Appearance.BackColor <> Color.Empty Then _column.BackColor = Appearance.BackColor
            For Each c As Control In _column.Controls.Cast(Of Control)().ToArray()
                c.Dispose()
            Next
            Dim tabs As List(Of BackstageViewTabItem) = Items.OfType(Of BackstageViewTabItem)().ToList()
            Dim selected As BackstageViewTabItem = SelectedTab
            For Each it As BackstageViewItemBase In Items
                Dim item As BackstageViewItemBase = it
                If _hooked.Add(item) Then AddHandler item.Changed, Sub(s, e) RefreshItems()
                If TypeOf item Is BackstageViewItemSeparator Then
                    _column.Controls.Add(New Label() With {.Height = 1, .Width = _column.Width - 8, .BorderStyle = BorderStyle.FixedSingle})
                    Continue For
                End If
                Dim b As New Button()
                b.FlatStyle = FlatStyle.Flat
                b.FlatAppearance.BorderSize = 0
                b.TextAlign = ContentAlignment.MiddleLeft
                b.Width = _column.Width - 8
                b.Height = 32
                b.ForeColor = If(Appearance.ForeColor <> Color.Empty, Appearance.ForeColor, ForeColor)
                Dim tab As BackstageViewTabItem = TryCast(item, BackstageViewTabItem)
                If tab IsNot Nothing Then
                    b.Text = tab.Caption
                    If tab Is selected Then
                        b.BackColor = If(tab.AppearanceSelected.BackColor <> Color.Empty, tab.AppearanceSelected.BackColor, SystemColors.Highlight)
                        If tab.AppearanceSelected.ForeColor <> Color.Empty Then b.ForeColor = tab.AppearanceSelected.ForeColor
                    End If
                    Dim index As Integer = tabs.IndexOf(tab)
                    AddHandler b.Click, Sub(s, e) SelectedTabIndex = index
                Else
                    Dim btn As BackstageViewButtonItem = TryCast(item, BackstageViewButtonItem)
                    b.Text = If(btn IsNot Nothing, btn.Caption, item.Name)
                    If item.Appearance.BackColor <> Color.Empty Then b.BackColor = item.Appearance.BackColor
                    If btn IsNot Nothing Then AddHandler b.Click, Sub(s, e) btn.PerformClick()
                End If
                _column.Controls.Add(b)
            Next
            ' Only the chosen tab's content is shown, filling the area beside the column.
            For Each t As BackstageViewTabItem In tabs
                Dim cc As BackstageViewClientControl = t.ContentControl
                If cc Is Nothing Then Continue For
                If cc.Parent IsNot Me Then Controls.Add(cc)
                cc.Dock = DockStyle.Fill
                cc.Visible = t Is selected
                If t Is selected Then cc.BringToFront()
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            RefreshItems()
        End Sub
    End Class

End Namespace
