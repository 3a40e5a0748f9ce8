' Stand-in for DevExpress.XtraBars.BarManager and what it holds: Bar, BarDockControl,
' StandaloneBarDockControl, PopupMenu(Base), BarAndDockingController and their collections.
' The manager shows each bar on its form as a Windows Forms MenuStrip (the main menu),
' StatusStrip (the status bar) or ToolStrip, inside the dock control of the bar's side, and
' performs the items' shortcuts while its form is active.

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    ''' <summary>Options of a bar.</summary>
    Public Class BarOptions
        Friend Event Changed As EventHandler
        Private _useWholeRow, _multiLine As Boolean
        Private _drawDragBorder As Boolean = True

        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DisableCustomization As Boolean
        Public Property RotateWhenVertical As Boolean = True
        Public Property AutoPopupMode As BarAutoPopupMode = BarAutoPopupMode.Default
        Public Property DrawSizeGrip As Boolean

        ''' <summary>
        ''' UseWholeRow only raises Changed here, and ApplyOptions never reads it, so it does not
        ''' stretch the bar across its whole row as it does in DevExpress; in this stub the last bar
        ''' of each row takes the rest of the row whatever this option says.
        ''' </summary>
        Public Property UseWholeRow As Boolean
            Get
                Return _useWholeRow
            End Get
            Set(value As Boolean)
                _useWholeRow = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property MultiLine As Boolean
            Get
                Return _multiLine
            End Get
            Set(value As Boolean)
                _multiLine = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property DrawDragBorder As Boolean
            Get
                Return _drawDragBorder
            End Get
            Set(value As Boolean)
                _drawDragBorder = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>A toolbar, main menu or status bar of a BarManager.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class Bar
        Inherits Component
        Implements ILinkOwner

        Private _strip As ToolStrip
        Private _visible As Boolean = True
        Private _dockStyle As BarDockStyle = BarDockStyle.Top
        Private _standalone As StandaloneBarDockControl
        Private _text As String = ""

        Public Sub New()
            ItemLinks = New BarItemLinkCollection(Me)
            LinksPersistInfo = New LinksInfo(ItemLinks)
            AddHandler OptionsBar.Changed, Sub(s, e) ApplyOptions()
            AddHandler BarAppearance.Changed, Sub(s, e) ApplyOptions()
        End Sub

        Public Sub New(manager As BarManager)
            Me.New()
            If manager IsNot Nothing Then manager.Bars.Add(Me)
        End Sub

        Public Sub New(manager As BarManager, name As String)
            Me.New(manager)
            BarName = name
            Text = name
        End Sub

        Public ReadOnly Property ItemLinks As BarItemLinkCollection
        Public ReadOnly Property LinksPersistInfo As LinksInfo
        Public ReadOnly Property OptionsBar As New BarOptions()
        Public ReadOnly Property BarAppearance As New StateAppearances()

        Public Property BarName As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property CanDockStyle As BarCanDockStyle = BarCanDockStyle.All
        ''' <summary>
        ''' FloatLocation and FloatSize are only stored and never read in this stub, so no floating
        ''' window is ever made, unlike DevExpress, where a bar whose DockStyle is BarDockStyle.None
        ''' floats at this location and size.
        ''' </summary>
        Public Property FloatLocation As Point
        Public Property FloatSize As Size
        Public Property BarItemHorzIndent As Integer

        <Browsable(False)>
        Public Property Manager As BarManager

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                If _strip IsNot Nothing Then _strip.Text = _text
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Place()
            End Set
        End Property

        Public Property DockStyle As BarDockStyle
            Get
                Return _dockStyle
            End Get
            Set(value As BarDockStyle)
                _dockStyle = value
                Place()
            End Set
        End Property

        Public Property StandaloneBarDockControl As StandaloneBarDockControl
            Get
                Return _standalone
            End Get
            Set(value As StandaloneBarDockControl)
                _standalone = value
                If value IsNot Nothing AndAlso value.Manager Is Nothing Then value.Manager = Manager
                Place()
            End Set
        End Property

        ''' <summary>The ToolStrip that shows the bar, once its manager has laid the bars out.</summary>
        Public Function GetBarControl() As Control
            ' In this stub this is a Windows Forms ToolStrip, MenuStrip or StatusStrip, or Nothing
            ' until the manager has built the bar, while DevExpress draws its bars with its own
            ' bar control.
            Return _strip
        End Function

        Public Sub Invalidate()
            If _strip IsNot Nothing Then _strip.Invalidate()
        End Sub

        Private ReadOnly Property OwnerManager As BarManager Implements ILinkOwner.OwnerManager
            Get
                Return Manager
            End Get
        End Property

        Private Sub OnLinksChanged() Implements ILinkOwner.OnLinksChanged
            If _strip IsNot Nothing Then FillStrip()
        End Sub

        Private ReadOnly Property Host As LinkHost
            Get
                If Manager IsNot Nothing AndAlso Manager.MainMenu Is Me Then Return LinkHost.MainMenu
                If Manager IsNot Nothing AndAlso Manager.StatusBar Is Me Then Return LinkHost.StatusBar
                Return LinkHost.ToolBar
            End Get
        End Property

        ''' <summary>Makes (or remakes) the bar's ToolStrip and puts it in place.</summary>
        Friend Sub Build()
            Dim kind As LinkHost = Host
            Dim wanted As Type = If(kind = LinkHost.MainMenu, GetType(MenuStrip), If(kind = LinkHost.StatusBar, GetType(StatusStrip), GetType(ToolStrip)))
            If _strip IsNot Nothing AndAlso _strip.GetType() IsNot wanted Then
                BarItemLink.ClearToolItems(_strip.Items)
                _strip.Parent?.Controls.Remove(_strip)
                _strip.Dispose()
                _strip = Nothing
            End If
            If _strip Is Nothing Then
                _strip = DirectCast(Activator.CreateInstance(wanted), ToolStrip)
                _strip.Name = BarName
                _strip.Text = _text
                _strip.ShowItemToolTips = True
                AddHandler _strip.SizeChanged, Sub(s, e) TryCast(_strip?.Parent, BarDockControl)?.ArrangeBars()
            End If
            ApplyOptions()
            FillStrip()
            Place()
        End Sub

        Private Sub FillStrip()
            _strip.SuspendLayout()
            BarItemLink.FillToolItems(_strip.Items, ItemLinks.ToList(), Host)
            _strip.ResumeLayout()
            TryCast(_strip.Parent, BarDockControl)?.ArrangeBars()
        End Sub

        Private Sub ApplyOptions()
            If _strip Is Nothing Then Return
            _strip.GripStyle = If(OptionsBar.DrawDragBorder AndAlso Host = LinkHost.ToolBar, ToolStripGripStyle.Visible, ToolStripGripStyle.Hidden)
            If Host = LinkHost.ToolBar Then
                _strip.LayoutStyle = If(OptionsBar.MultiLine, ToolStripLayoutStyle.Flow, ToolStripLayoutStyle.HorizontalStackWithOverflow)
            End If
            If BarAppearance.Normal.BackColor <> Color.Empty Then _strip.BackColor = BarAppearance.Normal.BackColor
            If BarAppearance.Normal.ForeColor <> Color.Empty Then _strip.ForeColor = BarAppearance.Normal.ForeColor
        End Sub

        ''' <summary>Puts the ToolStrip in the dock control of the bar's side (or its standalone dock control).</summary>
        Friend Sub Place()
            If _strip Is Nothing OrElse Manager Is Nothing Then Return
            Dim target As Control = Nothing
            If _standalone IsNot Nothing AndAlso (_dockStyle = BarDockStyle.Standalone OrElse (CanDockStyle And BarCanDockStyle.Standalone) <> 0) Then
                target = _standalone
            Else
                target = Manager.GetDockControl(_dockStyle)
            End If
            If target Is Nothing Then target = Manager.Form
            If target Is Nothing Then Return
            Dim vertical As Boolean = (_dockStyle = BarDockStyle.Left OrElse _dockStyle = BarDockStyle.Right) AndAlso TypeOf target Is BarDockControl
            If vertical Then
                _strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
                _strip.Dock = If(_dockStyle = BarDockStyle.Left, DockStyle.Left, DockStyle.Right)
            ElseIf _dockStyle = BarDockStyle.Bottom AndAlso Not TypeOf target Is BarDockControl Then
                _strip.Dock = DockStyle.Bottom
            Else
                _strip.Dock = DockStyle.Top
            End If
            If _strip.Parent IsNot target Then
                Dim oldParent As BarDockControl = TryCast(_strip.Parent, BarDockControl)
                _strip.Parent?.Controls.Remove(_strip)
                oldParent?.ArrangeBars()
                target.Controls.Add(_strip)
            End If
            _strip.Visible = _visible
            If Host = LinkHost.MainMenu Then
                Dim f As Form = TryCast(Manager.Form, Form)
                If f IsNot Nothing AndAlso f.MainMenuStrip Is Nothing Then f.MainMenuStrip = DirectCast(_strip, MenuStrip)
            End If
            TryCast(target, BarDockControl)?.ArrangeBars()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _strip IsNot Nothing Then
                BarItemLink.ClearToolItems(_strip.Items)
                _strip.Dispose()
                _strip = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class Bars
        Inherits Collection(Of Bar)

        Private ReadOnly _manager As BarManager

        Friend Sub New(manager As BarManager)
            _manager = manager
        End Sub

        Public Sub AddRange(bars As Bar())
            For Each b As Bar In bars
                Add(b)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Bar
            Get
                Return Me.FirstOrDefault(Function(b) b.BarName = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, bar As Bar)
            MyBase.InsertItem(index, bar)
            bar.Manager = _manager
            _manager.OnBarAdded(bar)
        End Sub
    End Class

    Public Class BarItems
        Inherits Collection(Of BarItem)

        Private ReadOnly _manager As BarManager

        Friend Sub New(manager As BarManager)
            _manager = manager
        End Sub

        Public Sub AddRange(items As BarItem())
            For Each it As BarItem In items
                Add(it)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As BarItem
            Get
                Return Me.FirstOrDefault(Function(b) b.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As BarItem)
            MyBase.InsertItem(index, item)
            item.Manager = _manager
        End Sub
    End Class

    Public Class BarDockControls
        Inherits Collection(Of BarDockControl)

        Private ReadOnly _manager As BarManager

        Friend Sub New(manager As BarManager)
            _manager = manager
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, dc As BarDockControl)
            If Contains(dc) Then Return
            MyBase.InsertItem(index, dc)
            If dc.Manager IsNot _manager Then dc.Manager = _manager
        End Sub
    End Class

    ''' <summary>
    ''' The area along one side of a form where a manager's bars are shown; it sizes itself to
    ''' the bars it holds.
    ''' </summary>
    <ToolboxItem(False)>
    Public Class BarDockControl
        Inherits Panel

        Private _manager As BarManager
        Private _arranging As Boolean

        Public Sub New()
            TabStop = False
            Size = Size.Empty
        End Sub

        Public Property Manager As BarManager
            Get
                Return _manager
            End Get
            Set(value As BarManager)
                _manager = value
                If value IsNot Nothing AndAlso Not TypeOf Me Is StandaloneBarDockControl Then value.DockControls.Add(Me)
            End Set
        End Property

        ''' <summary>Lays the bars out in rows (by DockRow, then DockCol) and fits the control's size to them.</summary>
        Friend Sub ArrangeBars()
            If _arranging Then Return
            _arranging = True
            Try
                Dim strips As New List(Of ToolStrip)
                For Each c As Control In Controls
                    If TypeOf c Is ToolStrip Then strips.Add(DirectCast(c, ToolStrip))
                Next
                If _manager IsNot Nothing Then
                    Dim order As Func(Of ToolStrip, Integer) = Function(ts)
                                                                   Dim b As Bar = _manager.Bars.FirstOrDefault(Function(x) x.GetBarControl() Is ts)
                                                                   Return If(b Is Nothing, 0, b.DockRow * 1000 + b.DockCol)
                                                               End Function
                    strips = strips.OrderBy(order).ToList()
                End If
                Dim vertical As Boolean = (Dock = DockStyle.Left OrElse Dock = DockStyle.Right)
                Dim rowOf As Func(Of ToolStrip, Integer) = Function(ts)
                                                               Dim b As Bar = If(_manager Is Nothing, Nothing, _manager.Bars.FirstOrDefault(Function(x) x.GetBarControl() Is ts))
                                                               Return If(b Is Nothing, 0, b.DockRow)
                                                           End Function
                Dim pos As Integer = 0
                For Each ts As ToolStrip In strips
                    ts.Dock = DockStyle.None
                    ts.AutoSize = False
                Next
                ' Bars of one row stand side by side; the last of a row takes the rest of it.
                Dim shown As Func(Of ToolStrip, Boolean) = Function(ts)
                                                              Dim b As Bar = If(_manager Is Nothing, Nothing, _manager.Bars.FirstOrDefault(Function(x) x.GetBarControl() Is ts))
                                                              Return If(b Is Nothing, ts.Visible, b.Visible)
                                                          End Function
                For Each row As IGrouping(Of Integer, ToolStrip) In strips.Where(shown).GroupBy(rowOf)
                    Dim inRow As List(Of ToolStrip) = row.ToList()
                    Dim across As Integer = 0
                    Dim thick As Integer = 0
                    For i As Integer = 0 To inRow.Count - 1
                        Dim ts As ToolStrip = inRow(i)
                        Dim last As Boolean = (i = inRow.Count - 1)
                        If vertical Then
                            Dim w As Integer = Math.Max(ts.GetPreferredSize(New Size(0, Height)).Width, 24)
                            Dim h As Integer = If(last, Math.Max(ClientSize.Height - across, 0), ts.GetPreferredSize(Size.Empty).Height)
                            ts.SetBounds(pos, across, w, h)
                            across += h
                            thick = Math.Max(thick, w)
                        Else
                            Dim w As Integer = If(last, Math.Max(ClientSize.Width - across, 0), ts.GetPreferredSize(Size.Empty).Width)
                            Dim h As Integer = Math.Max(StripHeight(ts, w), 22)
                            ts.SetBounds(across, pos, w, h)
                            across += w
                            thick = Math.Max(thick, h)
                        End If
                    Next
                    pos += thick
                Next
                If TypeOf Me Is StandaloneBarDockControl Then Return
                If vertical Then
                    If Width <> pos Then Width = pos
                Else
                    If Height <> pos Then Height = pos
                End If
            Finally
                _arranging = False
            End Try
        End Sub

        ''' <summary>The height a horizontal bar needs: its tallest item and padding (a multi-line bar: its flowed height).</summary>
        Private Shared Function StripHeight(ts As ToolStrip, width As Integer) As Integer
            If ts.LayoutStyle = ToolStripLayoutStyle.Flow AndAlso width > 0 Then Return ts.GetPreferredSize(New Size(width, 0)).Height
            Dim h As Integer = 0
            For Each it As ToolStripItem In ts.Items
                If it.Available Then h = Math.Max(h, it.GetPreferredSize(Size.Empty).Height + it.Margin.Vertical)
            Next
            Return h + ts.Padding.Vertical + 2
        End Function

        Protected Overrides Sub OnResize(eventargs As EventArgs)
            MyBase.OnResize(eventargs)
            ArrangeBars()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            AddHandler e.Control.VisibleChanged, AddressOf ChildVisibleChanged
        End Sub

        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            RemoveHandler e.Control.VisibleChanged, AddressOf ChildVisibleChanged
        End Sub

        Private Sub ChildVisibleChanged(sender As Object, e As EventArgs)
            ArrangeBars()
        End Sub
    End Class

    ''' <summary>A dock area placed anywhere on a form, holding the bars assigned to it.</summary>
    <ToolboxItem(False)>
    Public Class StandaloneBarDockControl
        Inherits BarDockControl
    End Class

    ''' <summary>The base of popup menus: a list of links shown as a context menu.</summary>
    <ToolboxItem(False)>
    Public Class PopupMenuBase
        Inherits Component
        Implements ILinkOwner, ISupportInitialize

        Private _shown As ContextMenuStrip

        Public Event BeforePopup As CancelEventHandler
        Public Event Popup As EventHandler
        Public Event CloseUp As EventHandler

        Public Sub New()
            ItemLinks = New BarItemLinkCollection(Me)
            LinksPersistInfo = New LinksInfo(ItemLinks)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public Property Manager As BarManager
        Public Property Name As String = ""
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

        Public Sub ClearLinks()
            ItemLinks.Clear()
        End Sub

        ''' <summary>Shows the menu at a screen point.</summary>
        Public Sub ShowPopup(pt As Point)
            HidePopup()
            If Not RaiseBeforePopup() Then Return
            Dim cms As New ContextMenuStrip()
            cms.ShowItemToolTips = True
            BarItemLink.FillToolItems(cms.Items, VisibleLinks(), LinkHost.Menu)
            AddHandler cms.Closed, Sub(s, e)
                                       If _shown Is cms Then _shown = Nothing
                                       RaiseCloseUp()
                                       cms.BeginInvoke(New MethodInvoker(Sub()
                                                                             BarItemLink.ClearToolItems(cms.Items)
                                                                             cms.Dispose()
                                                                         End Sub))
                                   End Sub
            _shown = cms
            RaiseEvent Popup(Me, EventArgs.Empty)
            cms.Show(pt)
        End Sub

        Public Sub ShowPopup(manager As BarManager, pt As Point)
            If manager IsNot Nothing Then Me.Manager = manager
            ShowPopup(pt)
        End Sub

        Public Sub HidePopup()
            If _shown IsNot Nothing Then _shown.Close()
        End Sub

        Public ReadOnly Property Visible As Boolean
            Get
                Return _shown IsNot Nothing AndAlso _shown.Visible
            End Get
        End Property

        Friend Function VisibleLinks() As List(Of BarItemLink)
            Return ItemLinks.ToList()
        End Function

        ''' <summary>Raises BeforePopup; False when a handler cancels the popup.</summary>
        Friend Function RaiseBeforePopup() As Boolean
            Dim e As New CancelEventArgs()
            RaiseEvent BeforePopup(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub RaiseCloseUp()
            RaiseEvent CloseUp(Me, EventArgs.Empty)
        End Sub

        Private ReadOnly Property OwnerManager As BarManager Implements ILinkOwner.OwnerManager
            Get
                Return Manager
            End Get
        End Property

        Private Sub OnLinksChanged() Implements ILinkOwner.OnLinksChanged
            If _shown IsNot Nothing Then BarItemLink.FillToolItems(_shown.Items, VisibleLinks(), LinkHost.Menu)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    <ToolboxItem(False)>
    Public Class PopupMenu
        Inherits PopupMenuBase

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Sub New(manager As BarManager)
            Me.Manager = manager
        End Sub
    End Class

    ''' <summary>Bar options shared through a controller.</summary>
    Public Class BarManagerProperties
        Public Property AllowLinkLighting As Boolean = True
    End Class

    ''' <summary>Appearances of dock panels shared through a controller.</summary>
    Public Class DockManagerAppearances
        Public ReadOnly Property Panel As New AppearanceObject()
        Public ReadOnly Property PanelCaption As New AppearanceObject()
        Public ReadOnly Property ActiveTab As New AppearanceObject()
    End Class

    ''' <summary>Settings shared by the bar, dock and document managers that use it.</summary>
    <ToolboxItem(False)>
    Public Class BarAndDockingController
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
            LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property PropertiesBar As New BarManagerProperties()
        Public ReadOnly Property AppearancesDocking As New DockManagerAppearances()
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Holds the controller that managers use when they are given none.</summary>
    <ToolboxItem(False)>
    Public Class DefaultBarAndDockingController
        Inherits Component

        Private Shared ReadOnly _default As New BarAndDockingController()

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Controller As BarAndDockingController
            Get
                Return _default
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keeps a form's bars and items, lays the bars out on the form once it is initialised, and
    ''' performs item shortcuts while the form is active.
    ''' </summary>
    <ToolboxItem(False)>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Private _initCount As Integer
        Private _built As Boolean
        Private _form As Control
        Private _mainMenu, _statusBar As Bar
        Private _activeEditor As Control

        Public Event ItemClick As ItemClickEventHandler
        Public Event ShortcutItemClick As ShortcutItemClickEventHandler

        Public Sub New()
            Bars = New Bars(Me)
            Items = New BarItems(Me)
            DockControls = New BarDockControls(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Bars As Bars
        Public ReadOnly Property Items As BarItems
        Public ReadOnly Property DockControls As BarDockControls
        Public ReadOnly Property RepositoryItems As New DevExpress.XtraEditors.Repository.RepositoryItemCollection()

        Public Property MaxItemId As Integer
        ''' <summary>
        ''' These flags are only stored and nothing in this stub reads them: it has no customization
        ''' window, toolbar popup, MDI child buttons or animated highlighting for them to switch on
        ''' or off, unlike the DevExpress manager.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True
        Public Property AllowMoveBarOnToolbar As Boolean = True
        Public Property AllowQuickCustomization As Boolean = True
        Public Property AllowShowToolbarsPopup As Boolean = True
        Public Property AllowMdiChildButtons As Boolean = True
        Public Property AllowItemAnimatedHighlighting As Boolean = True
        Public Property CloseButtonAffectAllTabs As Boolean = True
        Public Property MostRecentItemsPercent As Integer
        Public Property DockWindowTabFont As Font
        Public Property ToolTipController As ToolTipController
        ''' <summary>
        ''' Controller is only stored and never read here, so an assigned controller's look and
        ''' feel, bar properties and docking appearances have no effect on the bars, unlike
        ''' DevExpress, where the manager takes these settings from its controller.
        ''' </summary>
        Public Property Controller As BarAndDockingController
        Public Property DockManager As DevExpress.XtraBars.Docking.DockManager

        ''' <summary>An ImageList or ImageCollection that items take pictures from by ImageIndex.</summary>
        Public Property Images As Object

        ''' <summary>The editor of a bar edit item that has the focus.</summary>
        Public ReadOnly Property ActiveEditor As Control
            Get
                If _activeEditor IsNot Nothing AndAlso _activeEditor.IsDisposed Then Return Nothing
                Return _activeEditor
            End Get
        End Property

        Friend Sub SetActiveEditor(ed As Control)
            _activeEditor = ed
        End Sub

        ''' <summary>The form (or container control) whose sides hold the bars.</summary>
        Public Property Form As Control
            Get
                Return _form
            End Get
            Set(value As Control)
                _form = value
                If _initCount = 0 Then Build()
            End Set
        End Property

        Public Property MainMenu As Bar
            Get
                Return _mainMenu
            End Get
            Set(value As Bar)
                _mainMenu = value
                If _built AndAlso value IsNot Nothing Then value.Build()
            End Set
        End Property

        Public Property StatusBar As Bar
            Get
                Return _statusBar
            End Get
            Set(value As Bar)
                _statusBar = value
                If _built AndAlso value IsNot Nothing Then value.Build()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            If _initCount = 0 Then Build()
        End Sub

        Friend Sub OnBarAdded(bar As Bar)
            If _built Then bar.Build()
        End Sub

        ''' <summary>The dock control of a form side.</summary>
        Friend Function GetDockControl(style As BarDockStyle) As BarDockControl
            Dim want As DockStyle
            Select Case style
                Case BarDockStyle.Bottom : want = DockStyle.Bottom
                Case BarDockStyle.Left : want = DockStyle.Left
                Case BarDockStyle.Right : want = DockStyle.Right
                ' Every style other than Bottom, Left and Right, BarDockStyle.None included, falls
                ' to the top dock control, so a bar that would float in DevExpress is docked along
                ' the top of the form in this stub.
                Case Else : want = DockStyle.Top
            End Select
            Return DockControls.FirstOrDefault(Function(d) d.Dock = want AndAlso Not d.IsDisposed AndAlso Not TypeOf d Is StandaloneBarDockControl)
        End Function

        ''' <summary>Makes the bars' ToolStrips and starts watching for item shortcuts.</summary>
        Private Sub Build()
            If _form Is Nothing Then Return
            _built = True
            For Each b As Bar In Bars.ToArray()
                b.Build()
            Next
            For Each d As BarDockControl In DockControls
                d.ArrangeBars()
            Next
            ShortcutFilter.Register(Me)
        End Sub

        Friend Sub RaiseItemClick(e As ItemClickEventArgs)
            RaiseEvent ItemClick(Me, e)
        End Sub

        ''' <summary>The control with the focus inside a container, following active children.</summary>
        Friend Shared Function FocusedControl(c As Control) As Control
            Dim f As System.Windows.Forms.Form = TryCast(c, System.Windows.Forms.Form)
            If f IsNot Nothing AndAlso f.IsMdiContainer AndAlso f.ActiveMdiChild IsNot Nothing Then Return FocusedControl(f.ActiveMdiChild)
            Dim cc As ContainerControl = TryCast(c, ContainerControl)
            If cc IsNot Nothing AndAlso cc.ActiveControl IsNot Nothing AndAlso cc.ActiveControl IsNot c Then Return FocusedControl(cc.ActiveControl)
            Return c
        End Function

        ''' <summary>How deep the manager's form sits in the active window (-1: not in it).</summary>
        Friend Function ActiveDepth(active As System.Windows.Forms.Form, target As Control) As Integer
            If _form Is Nothing OrElse _form.IsDisposed OrElse Not _form.Visible Then Return -1
            Dim mine As System.Windows.Forms.Form = _form.FindForm()
            If mine Is Nothing Then Return -1
            If mine Is active OrElse active.ActiveMdiChild Is mine Then Return 0
            ' A form embedded in another (not top level) counts while it holds the focus.
            If mine.TopLevel OrElse mine.TopLevelControl IsNot active Then Return -1
            If target Is Nothing OrElse (target IsNot mine AndAlso Not mine.Contains(target)) Then Return -1
            Dim depth As Integer = 0
            Dim p As Control = mine
            While p IsNot Nothing
                depth += 1
                p = p.Parent
            End While
            Return depth
        End Function

        ''' <summary>Performs the enabled, visible item whose shortcut is the key; False when there is none.</summary>
        Friend Function TryShortcut(key As Keys, focused As Control) As Boolean
            For Each it As BarItem In Items
                If it.ItemShortcut Is Nothing OrElse it.ItemShortcut.Key <> key Then Continue For
                If Not it.Enabled OrElse Not it.IsVisibleAtRuntime Then Continue For
                Dim code As Keys = key And Keys.KeyCode
                Dim plain As Boolean = (key And (Keys.Control Or Keys.Alt)) = 0 AndAlso Not (code >= Keys.F1 AndAlso code <= Keys.F24)
                ' A plain key (such as Delete) stays with a text box that has the focus.
                If plain AndAlso TypeOf focused Is TextBoxBase Then Return False
                Dim e As New ShortcutItemClickEventArgs(it, it.ItemShortcut)
                RaiseEvent ShortcutItemClick(Me, e)
                If e.Cancel Then Return False
                it.PerformClick()
                Return True
            Next
            Return False
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then ShortcutFilter.Unregister(Me)
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Watches key presses of the application and hands each to the bar managers of the active
    ''' window, the most deeply embedded one (holding the focus) first.
    ''' </summary>
    Friend Class ShortcutFilter
        Implements IMessageFilter

        Private Shared ReadOnly _managers As New List(Of WeakReference)
        Private Shared _instance As ShortcutFilter

        Friend Shared Sub Register(m As BarManager)
            If _instance Is Nothing Then
                _instance = New ShortcutFilter()
                Application.AddMessageFilter(_instance)
            End If
            If Not _managers.Any(Function(w) w.Target Is m) Then _managers.Add(New WeakReference(m))
        End Sub

        Friend Shared Sub Unregister(m As BarManager)
            _managers.RemoveAll(Function(w) w.Target Is Nothing OrElse w.Target Is m)
        End Sub

        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Const WM_KEYDOWN As Integer = &H100, WM_SYSKEYDOWN As Integer = &H104
            If m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN Then Return False
            Dim code As Keys = CType(m.WParam.ToInt64() And &HFFFF, Keys)
            If code = Keys.ControlKey OrElse code = Keys.ShiftKey OrElse code = Keys.Menu Then Return False
            ' The window that receives the key tells which form is in use.
            Dim target As Control = Control.FromChildHandle(m.HWnd)
            Dim active As System.Windows.Forms.Form = If(target IsNot Nothing, TryCast(target.TopLevelControl, System.Windows.Forms.Form), Nothing)
            If active Is Nothing Then active = System.Windows.Forms.Form.ActiveForm
            If active Is Nothing Then Return False
            Dim key As Keys = code Or Control.ModifierKeys
            Dim candidates As New List(Of KeyValuePair(Of Integer, BarManager))
            For Each w As WeakReference In _managers.ToArray()
                Dim bm As BarManager = TryCast(w.Target, BarManager)
                If bm Is Nothing Then Continue For
                Dim depth As Integer = bm.ActiveDepth(active, target)
                If depth >= 0 Then candidates.Add(New KeyValuePair(Of Integer, BarManager)(depth, bm))
            Next
            If candidates.Count = 0 Then Return False
            Dim focused As Control = If(target, BarManager.FocusedControl(active))
            For Each c As KeyValuePair(Of Integer, BarManager) In candidates.OrderByDescending(Function(x) x.Key)
                If c.Value.TryShortcut(key, focused) Then Return True
            Next
            Return False
        End Function
    End Class

End Namespace
