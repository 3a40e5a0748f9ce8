' Stand-in for DevExpress.XtraBars.Docking: DockManager, DockPanel, ControlContainer, the panel
' options and the docking event arguments. A dock panel is a Windows Forms panel with a caption
' bar, docked at its side of the manager's form (with a splitter to resize it) or shown in a
' floating tool window; its ControlContainer holds its controls.

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu

Namespace DevExpress.XtraBars.Docking

    Public Class DockPanelEventArgs
        Inherits EventArgs

        Public Sub New(panel As DockPanel)
            Me.Panel = panel
        End Sub

        Public ReadOnly Property Panel As DockPanel
    End Class

    Public Delegate Sub DockPanelEventHandler(sender As Object, e As DockPanelEventArgs)

    Public Class DockPanelCancelEventArgs
        Inherits DockPanelEventArgs

        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
        End Sub

        Public Property Cancel As Boolean
    End Class

    Public Delegate Sub DockPanelCancelEventHandler(sender As Object, e As DockPanelCancelEventArgs)

    Public Class ActivePanelChangedEventArgs
        Inherits DockPanelEventArgs

        Public Sub New(panel As DockPanel, oldPanel As DockPanel)
            MyBase.New(panel)
            Me.OldPanel = oldPanel
        End Sub

        Public ReadOnly Property OldPanel As DockPanel
    End Class

    Public Delegate Sub ActivePanelChangedEventHandler(sender As Object, e As ActivePanelChangedEventArgs)

    Public Class EndDockingEventArgs
        Inherits DockPanelEventArgs

        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
        End Sub
    End Class

    Public Delegate Sub EndDockingEventHandler(sender As Object, e As EndDockingEventArgs)

    Public Class SizingEventArgs
        Inherits DockPanelCancelEventArgs

        Public Sub New(panel As DockPanel, newSize As Size)
            MyBase.New(panel)
            Me.NewSize = newSize
        End Sub

        Public ReadOnly Property NewSize As Size
    End Class

    Public Delegate Sub SizingEventHandler(sender As Object, e As SizingEventArgs)

    Public Class EndSizingEventArgs
        Inherits DockPanelEventArgs

        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
        End Sub
    End Class

    Public Delegate Sub EndSizingEventHandler(sender As Object, e As EndSizingEventArgs)

    Public Class VisibilityChangedEventArgs
        Inherits DockPanelEventArgs

        Public Sub New(panel As DockPanel, visibility As DockVisibility, oldVisibility As DockVisibility)
            MyBase.New(panel)
            Me.Visibility = visibility
            Me.OldVisibility = oldVisibility
        End Sub

        Public ReadOnly Property Visibility As DockVisibility
        Public ReadOnly Property OldVisibility As DockVisibility
    End Class

    Public Delegate Sub VisibilityChangedEventHandler(sender As Object, e As VisibilityChangedEventArgs)

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs

        Public Sub New(control As Control, menu As DXPopupMenu, point As Point)
            Me.Control = control
            Me.Menu = menu
            Me.Point = point
        End Sub

        Public ReadOnly Property Control As Control
        Public ReadOnly Property Menu As DXPopupMenu
        Public ReadOnly Property Point As Point
        Public Property Cancel As Boolean
    End Class

    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    ''' <summary>What a dock panel allows.</summary>
    Public Class DockPanelOptions
        Friend Event Changed As EventHandler
        Private _showCloseButton As Boolean = True

        Public Property AllowDockLeft As Boolean = True
        Public Property AllowDockRight As Boolean = True
        Public Property AllowDockTop As Boolean = True
        Public Property AllowDockBottom As Boolean = True
        Public Property AllowDockFill As Boolean = True
        Public Property AllowDockAsTabbedDocument As Boolean = True
        Public Property AllowFloating As Boolean = True
        Public Property FloatOnDblClick As Boolean = True
        ''' <summary>
        ''' ShowMaximizeButton and ShowAutoHideButton are only stored, and only the close button
        ''' ever appears in the caption bar. A DevExpress dock panel uses them to show maximize and
        ''' auto-hide (pin) buttons in its caption.
        ''' </summary>
        Public Property ShowMaximizeButton As Boolean = True
        Public Property ShowAutoHideButton As Boolean = True
        Public Property ResizeDirection As DevExpress.XtraBars.Docking.Helpers.ResizeDirection

        Public Property ShowCloseButton As Boolean
            Get
                Return _showCloseButton
            End Get
            Set(value As Boolean)
                _showCloseButton = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>The client area of a dock panel, holding the panel's controls.</summary>
    <ToolboxItem(False)>
    Public Class ControlContainer
        Inherits Panel

        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

    ''' <summary>
    ''' A panel with a caption bar that docks at a side of its manager's form, or floats in its
    ''' own tool window.
    ''' </summary>
    <ToolboxItem(False)>
    Public Class DockPanel
        Inherits Panel

        Private ReadOnly _caption As New Label()
        Private ReadOnly _closeButton As New Button()
        Private _dock As DockingStyle = DockingStyle.Float
        Private _visibility As DockVisibility = DockVisibility.Visible
        Private _splitter As Splitter
        Private _floatForm As Form
        Private _dockedAsTabbedDocument As Boolean
        Private _image As Image

        Public Event ClosingPanel As DockPanelCancelEventHandler
        Public Event ClosedPanel As DockPanelEventHandler
        Public Event VisibilityChanged As VisibilityChangedEventHandler
        Public Event CustomButtonClick As DevExpress.XtraBars.Docking2010.ButtonEventHandler

        Public Sub New()
            _caption.Dock = DockStyle.Top
            _caption.Height = 22
            _caption.TextAlign = ContentAlignment.MiddleLeft
            _caption.BackColor = SystemColors.ActiveCaption
            _caption.ForeColor = SystemColors.ActiveCaptionText
            _closeButton.Text = "×"
            _closeButton.FlatStyle = FlatStyle.Flat
            _closeButton.FlatAppearance.BorderSize = 0
            _closeButton.Size = New Size(20, 20)
            _closeButton.Dock = DockStyle.Right
            _closeButton.TabStop = False
            AddHandler _closeButton.Click, Sub(s, e) Close()
            _caption.Controls.Add(_closeButton)
            MyBase.Controls.Add(_caption)
            AddHandler Options.Changed, Sub(s, e) _closeButton.Visible = Options.ShowCloseButton
            AddHandler Appearance.Changed, Sub(s, e)
                                               If Appearance.Image IsNot Nothing Then _caption.Image = Appearance.Image
                                               If Appearance.BackColor <> Color.Empty Then _caption.BackColor = Appearance.BackColor
                                               If Appearance.ForeColor <> Color.Empty Then _caption.ForeColor = Appearance.ForeColor
                                           End Sub
            AddHandler _caption.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler _caption.DoubleClick, Sub(s, e)
                                                 If Options.FloatOnDblClick AndAlso Options.AllowFloating Then
                                                     Dock = If(_dock = DockingStyle.Float, SavedDock, DockingStyle.Float)
                                                 End If
                                             End Sub
        End Sub

        Public ReadOnly Property Options As New DockPanelOptions()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property ID As Guid
        Public Property OriginalSize As Size
        Public Property SavedIndex As Integer
        Public Property SavedMdiDocument As Boolean
        Public Property SavedDock As DockingStyle = DockingStyle.Left
        Public Property FloatSize As Size = New Size(200, 300)
        Public Property FloatLocation As Point
        Public Property FloatVertical As Boolean
        Public Property TabText As String = ""

        ''' <summary>The manager whose RootPanels hold the panel.</summary>
        <Browsable(False)>
        Public Property DockManager As DockManager

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                _caption.Image = value
                _caption.ImageAlign = ContentAlignment.MiddleLeft
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                _caption.Text = "     " & value
                If _floatForm IsNot Nothing Then _floatForm.Text = value
            End Set
        End Property

        ''' <summary>Whether the panel is shown as a tabbed document of a DocumentManager.</summary>
        Public Property DockedAsTabbedDocument As Boolean
            Get
                Return _dockedAsTabbedDocument
            End Get
            Set(value As Boolean)
                _dockedAsTabbedDocument = value
                _caption.Visible = Not value
            End Set
        End Property

        ''' <summary>The first ControlContainer among the panel's controls.</summary>
        Public ReadOnly Property ControlContainer As ControlContainer
            Get
                For Each c As Control In Controls
                    If TypeOf c Is ControlContainer Then Return DirectCast(c, ControlContainer)
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>The tool window that shows the panel while it floats.</summary>
        Public ReadOnly Property FloatForm As Form
            Get
                Return _floatForm
            End Get
        End Property

        ''' <summary>Controls added to the panel go into its ControlContainer (made when it has none).</summary>
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            If e.Control IsNot _caption AndAlso Not TypeOf e.Control Is ControlContainer Then
                Dim cc As ControlContainer = ControlContainer
                If cc Is Nothing Then
                    cc = New ControlContainer()
                    MyBase.Controls.Add(cc)
                End If
                cc.Controls.Add(e.Control)
            End If
            ' The caption bar stays on top of the client area.
            If e.Control IsNot _caption Then _caption.SendToBack()
            MyBase.OnControlAdded(e)
        End Sub

        ''' <summary>The side the panel docks to, or Float.</summary>
        Public Shadows Property Dock As DockingStyle
            Get
                Return _dock
            End Get
            Set(value As DockingStyle)
                If value <> DockingStyle.Float Then SavedDock = value
                _dock = value
                ApplyDock()
                OnDockChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property Visibility As DockVisibility
            Get
                Return _visibility
            End Get
            Set(value As DockVisibility)
                If _visibility = value Then Return
                Dim old As DockVisibility = _visibility
                _visibility = value
                ApplyDock()
                RaiseEvent VisibilityChanged(Me, New VisibilityChangedEventArgs(Me, value, old))
            End Set
        End Property

        ''' <summary>Asks ClosingPanel (of the panel and its manager), then hides the panel.</summary>
        Public Sub Close()
            Dim e As New DockPanelCancelEventArgs(Me)
            RaiseEvent ClosingPanel(Me, e)
            If DockManager IsNot Nothing Then DockManager.RaiseClosingPanel(e)
            If e.Cancel Then Return
            Visibility = DockVisibility.Hidden
            RaiseEvent ClosedPanel(Me, New DockPanelEventArgs(Me))
        End Sub

        Public Sub Show()
            Visibility = DockVisibility.Visible
        End Sub

        Public Shadows Sub Hide()
            Visibility = DockVisibility.Hidden
        End Sub

        Friend Sub RaiseCustomButtonClick(e As DevExpress.XtraBars.Docking2010.ButtonEventArgs)
            RaiseEvent CustomButtonClick(Me, e)
        End Sub

        ''' <summary>Puts the panel at its side of the form, in its float window, or hides it.</summary>
        Friend Sub ApplyDock()
            If _dockedAsTabbedDocument Then
                MyBase.Dock = DockStyle.Fill
                MyBase.Visible = _visibility <> DockVisibility.Hidden
                Return
            End If
            Dim host As Control = If(DockManager IsNot Nothing, DockManager.Form, Nothing)
            If _dock = DockingStyle.Float Then
                RemoveSplitter()
                If host Is Nothing OrElse Not host.IsHandleCreated Then
                    MyBase.Visible = False
                    Return
                End If
                If _floatForm Is Nothing OrElse _floatForm.IsDisposed Then
                    _floatForm = New Form()
                    _floatForm.FormBorderStyle = FormBorderStyle.SizableToolWindow
                    _floatForm.ShowInTaskbar = False
                    _floatForm.StartPosition = FormStartPosition.Manual
                    _floatForm.Location = If(FloatLocation.IsEmpty, host.PointToScreen(Point.Empty), FloatLocation)
                    _floatForm.Size = If(FloatSize.IsEmpty, Size, FloatSize)
                    _floatForm.Text = Text
                    _floatForm.Name = Name & "_FloatForm"
                    AddHandler _floatForm.FormClosing, Sub(s, e)
                                                           If e.CloseReason = CloseReason.UserClosing Then
                                                               e.Cancel = True
                                                               Close()
                                                           End If
                                                       End Sub
                End If
                _caption.Visible = False
                MyBase.Dock = DockStyle.Fill
                If Parent IsNot _floatForm Then
                    Parent?.Controls.Remove(Me)
                    _floatForm.Controls.Add(Me)
                End If
                MyBase.Visible = True
                If _visibility = DockVisibility.Hidden Then
                    _floatForm.Hide()
                ElseIf Not _floatForm.Visible Then
                    _floatForm.Show(host.FindForm())
                End If
                Return
            End If
            _caption.Visible = True
            If _floatForm IsNot Nothing AndAlso Parent Is _floatForm Then
                FloatLocation = _floatForm.Location
                FloatSize = _floatForm.Size
                _floatForm.Controls.Remove(Me)
                _floatForm.Hide()
            End If
            Select Case _dock
                Case DockingStyle.Left : MyBase.Dock = DockStyle.Left
                Case DockingStyle.Right : MyBase.Dock = DockStyle.Right
                Case DockingStyle.Top : MyBase.Dock = DockStyle.Top
                Case DockingStyle.Bottom : MyBase.Dock = DockStyle.Bottom
                Case Else : MyBase.Dock = DockStyle.Fill
            End Select
            If Parent Is Nothing AndAlso host IsNot Nothing Then host.Controls.Add(Me)
            ' Only Hidden hides the panel, so a panel set to AutoHide stays fully shown at its
            ' side in this stub. In DevExpress an auto-hidden panel collapses to a tab on the
            ' form's edge and slides out when that tab is pointed at.
            MyBase.Visible = _visibility <> DockVisibility.Hidden
            If Parent IsNot Nothing AndAlso _dock <> DockingStyle.Fill Then
                ' A splitter on the inner side of the panel resizes it.
                If _splitter Is Nothing Then
                    _splitter = New Splitter()
                    AddHandler _splitter.SplitterMoving, Sub(s, e)
                                                             If DockManager IsNot Nothing Then DockManager.RaiseSizing(New SizingEventArgs(Me, Size))
                                                         End Sub
                    AddHandler _splitter.SplitterMoved, Sub(s, e)
                                                            If DockManager IsNot Nothing Then DockManager.RaiseEndSizing(New EndSizingEventArgs(Me))
                                                        End Sub
                End If
                _splitter.Dock = MyBase.Dock
                If _splitter.Parent IsNot Parent Then
                    _splitter.Parent?.Controls.Remove(_splitter)
                    Parent.Controls.Add(_splitter)
                End If
                ' The splitter docks just inside the panel: it comes before the panel in z-order.
                Parent.Controls.SetChildIndex(_splitter, Parent.Controls.GetChildIndex(Me))
                _splitter.Visible = MyBase.Visible
                _splitter.Enabled = Options.ResizeDirection <> DevExpress.XtraBars.Docking.Helpers.ResizeDirection.NoGrip
            Else
                RemoveSplitter()
            End If
        End Sub

        Private Sub RemoveSplitter()
            If _splitter IsNot Nothing Then
                _splitter.Parent?.Controls.Remove(_splitter)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                _splitter?.Dispose()
                If _floatForm IsNot Nothing AndAlso Not _floatForm.IsDisposed Then _floatForm.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class DockPanelCollection
        Inherits Collection(Of DockPanel)

        Friend Event Added As EventHandler(Of DockPanelEventArgs)

        Public Sub AddRange(panels As DockPanel())
            For Each p As DockPanel In panels
                Add(p)
            Next
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As DockPanel
            Get
                Return Me.FirstOrDefault(Function(p) p.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, panel As DockPanel)
            MyBase.InsertItem(index, panel)
            RaiseEvent Added(Me, New DockPanelEventArgs(panel))
        End Sub
    End Class

    ''' <summary>Type names of controls that stay nearer the form's edge than dock panels.</summary>
    Public Class TopZIndexControlCollection
        Inherits Collection(Of String)

        Public Sub AddRange(names As String())
            For Each n As String In names
                Add(n)
            Next
        End Sub
    End Class

    ''' <summary>Keeps a form's dock panels and places them at their sides once it is initialised.</summary>
    <ToolboxItem(False)>
    Public Class DockManager
        Inherits Component
        Implements ISupportInitialize

        Private Shared ReadOnly _all As New List(Of WeakReference)
        Private _initCount As Integer
        Private _form As ContainerControl
        Private _activePanel As DockPanel

        Public Event ActivePanelChanged As ActivePanelChangedEventHandler
        Public Event ClosingPanel As DockPanelCancelEventHandler
        Public Event StartDocking As DockPanelCancelEventHandler
        Public Event EndDocking As EndDockingEventHandler
        Public Event Sizing As SizingEventHandler
        Public Event EndSizing As EndSizingEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler

        Public Sub New()
            AddHandler RootPanels.Added, Sub(s, e) Attach(e.Panel)
            SyncLock _all
                _all.Add(New WeakReference(Me))
            End SyncLock
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property RootPanels As New DockPanelCollection()
        ''' <summary>
        ''' Nothing in this stub reads TopZIndexControls. A docked panel's place among the form's
        ''' edge controls comes only from the order it joins the form's Controls. The DevExpress
        ''' manager uses these type names to keep such controls nearer the edge than its panels.
        ''' </summary>
        Public ReadOnly Property TopZIndexControls As New TopZIndexControlCollection()
        ''' <summary>
        ''' Controller and MenuManager are only stored here and nothing reads them. In DevExpress
        ''' the controller supplies the paint style and appearance of the panels, and the menu
        ''' manager supplies the look of their menus.
        ''' </summary>
        Public Property Controller As BarAndDockingController
        Public Property MenuManager As Object

        ''' <summary>All panels of the manager.</summary>
        Public ReadOnly Property Panels As DockPanel()
            Get
                ' This stub never nests panels, so Panels is just an array copy of RootPanels. In
                ' DevExpress, Panels also lists panels nested inside split or tab containers.
                Return RootPanels.ToArray()
            End Get
        End Property

        ''' <summary>The panel last activated; setting it shows the panel (selecting its tab when it is a tabbed document) and focuses it.</summary>
        Public Property ActivePanel As DockPanel
            Get
                Return _activePanel
            End Get
            Set(value As DockPanel)
                If value Is Nothing Then
                    SetActivePanel(Nothing)
                    Return
                End If
                If value.Visibility = DockVisibility.Hidden Then value.Visibility = DockVisibility.Visible
                Dim page As TabPage = TryCast(value.Parent, TabPage)
                If page IsNot Nothing AndAlso TypeOf page.Parent Is TabControl Then DirectCast(page.Parent, TabControl).SelectedTab = page
                If value.FloatForm IsNot Nothing AndAlso value.Parent Is value.FloatForm Then value.FloatForm.Activate()
                value.Focus()
                SetActivePanel(value)
            End Set
        End Property

        Public Property Form As ContainerControl
            Get
                Return _form
            End Get
            Set(value As ContainerControl)
                _form = value
                If value IsNot Nothing Then
                    AddHandler value.HandleCreated, Sub(s, e) ApplyAll()
                    AddHandler value.VisibleChanged, Sub(s, e) ApplyAll()
                End If
                If _initCount = 0 Then ApplyAll()
            End Set
        End Property

        ''' <summary>The dock manager that serves a container, if any.</summary>
        Friend Shared Function FindFor(container As Control) As DockManager
            SyncLock _all
                For Each w As WeakReference In _all
                    Dim m As DockManager = TryCast(w.Target, DockManager)
                    If m IsNot Nothing AndAlso m._form Is container Then Return m
                Next
            End SyncLock
            Return Nothing
        End Function

        Private Sub Attach(p As DockPanel)
            p.DockManager = Me
            AddHandler p.Enter, Sub(s, e) SetActivePanel(p)
            AddHandler p.MouseDown, Sub(s, e)
                                        If e.Button = MouseButtons.Right Then ShowPanelMenu(p, e.Location)
                                    End Sub
            If _initCount = 0 Then p.ApplyDock()
        End Sub

        Private Sub SetActivePanel(p As DockPanel)
            If _activePanel Is p OrElse p Is Nothing Then
                _activePanel = p
                Return
            End If
            Dim old As DockPanel = _activePanel
            _activePanel = p
            RaiseEvent ActivePanelChanged(Me, New ActivePanelChangedEventArgs(p, old))
        End Sub

        ''' <summary>The panel's context menu: dock it at a side, float it or close it.</summary>
        Private Sub ShowPanelMenu(p As DockPanel, pt As Point)
            Dim menu As New DXPopupMenu()
            Dim addDock As Action(Of String, DockingStyle, Boolean) =
                Sub(caption, style, allowed)
                    If Not allowed Then Return
                    menu.Items.Add(New DXMenuItem(caption, Sub(s, e) DockTo(p, style)))
                End Sub
            addDock("Float", DockingStyle.Float, p.Options.AllowFloating)
            addDock("Dock Left", DockingStyle.Left, p.Options.AllowDockLeft)
            addDock("Dock Right", DockingStyle.Right, p.Options.AllowDockRight)
            addDock("Dock Top", DockingStyle.Top, p.Options.AllowDockTop)
            addDock("Dock Bottom", DockingStyle.Bottom, p.Options.AllowDockBottom)
            If p.Options.ShowCloseButton Then menu.Items.Add(New DXMenuItem("Close", Sub(s, e) p.Close()) With {.BeginGroup = True})
            Dim e2 As New PopupMenuShowingEventArgs(p, menu, pt)
            RaiseEvent PopupMenuShowing(Me, e2)
            If e2.Cancel OrElse menu.Items.Count = 0 Then Return
            menu.ShowPopup(p, pt)
        End Sub

        ''' <summary>Docks a panel at a side (or floats it), asking StartDocking first.</summary>
        Private Sub DockTo(p As DockPanel, style As DockingStyle)
            Dim e As New DockPanelCancelEventArgs(p)
            RaiseEvent StartDocking(Me, e)
            If e.Cancel Then Return
            p.Dock = style
            RaiseEvent EndDocking(Me, New EndDockingEventArgs(p))
        End Sub

        Private Sub ApplyAll()
            If _form Is Nothing Then Return
            For Each p As DockPanel In RootPanels
                p.ApplyDock()
            Next
        End Sub

        Friend Sub RaiseClosingPanel(e As DockPanelCancelEventArgs)
            RaiseEvent ClosingPanel(Me, e)
        End Sub

        Friend Sub RaiseSizing(e As SizingEventArgs)
            RaiseEvent Sizing(Me, e)
        End Sub

        Friend Sub RaiseEndSizing(e As EndSizingEventArgs)
            RaiseEvent EndSizing(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            If _initCount = 0 Then ApplyAll()
        End Sub
    End Class

End Namespace
