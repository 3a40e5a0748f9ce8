' Stand-in for DevExpress.XtraBars.Docking2010: DocumentManager, its tabbed view (TabbedView,
' Document, DocumentGroup), the view controller, the document event arguments, and the
' WindowsUIButtonPanel. The tabbed view shows its documents' controls as Windows Forms tab
' pages, one TabControl per document group, in the manager's container; documents can float in
' their own windows, be moved between groups and be closed.

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed

Namespace DevExpress.XtraBars.Docking2010

    Public Class BaseButtonEventArgs
        Inherits EventArgs

        Public Sub New(button As IBaseButton)
            Me.Button = button
        End Sub

        Public ReadOnly Property Button As IBaseButton
    End Class

    Public Delegate Sub BaseButtonEventHandler(sender As Object, e As BaseButtonEventArgs)

    Public Class ButtonEventArgs
        Inherits BaseButtonEventArgs

        Public Sub New(button As IBaseButton)
            MyBase.New(button)
        End Sub
    End Class

    Public Delegate Sub ButtonEventHandler(sender As Object, e As ButtonEventArgs)

    ''' <summary>The pictures of a WindowsUI button.</summary>
    Public Class WindowsUIButtonImageOptions
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property ImageUri As String = ""
    End Class

    ''' <summary>A push or check button of a WindowsUIButtonPanel; its Properties are the button itself.</summary>
    Public Class WindowsUIButton
        Implements IBaseButton, IButtonProperties

        Private _caption As String = ""
        Private _image As Image
        Private _checked As Boolean
        Private _enabled As Boolean = True
        Private _visible As Boolean = True

        Friend Event Changed As EventHandler
        ''' <summary>The arguments of Changed when the check state changed (the others only redraw).</summary>
        Friend Shared ReadOnly CheckChange As New EventArgs()

        Public Sub New()
        End Sub

        Public Sub New(caption As String, useCaption As Boolean, imageOptions As WindowsUIButtonImageOptions, style As ButtonStyle,
                       toolTip As String, width As Integer, enabled As Boolean, superTip As SuperToolTip, visible As Boolean,
                       checked As Boolean, useImage As Boolean, tag As Object, groupIndex As Integer, isLeft As Boolean)
            _caption = If(caption, "")
            Me.UseCaption = useCaption
            If imageOptions IsNot Nothing Then
                Me.ImageOptions = imageOptions
                _image = imageOptions.Image
            End If
            Me.ButtonStyle = style
            Me.ToolTip = If(toolTip, "")
            Me.Width = width
            _enabled = enabled
            Me.SuperTip = superTip
            _visible = visible
            _checked = checked
            Me.UseImage = useImage
            Me.Tag = tag
            Me.GroupIndex = groupIndex
            Me.IsLeft = isLeft
        End Sub

        Public Property ImageOptions As New WindowsUIButtonImageOptions()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property ButtonStyle As ButtonStyle
        Public Property ToolTip As String = "" Implements IButtonProperties.ToolTip
        Public Property Width As Integer = -1
        Public Property SuperTip As SuperToolTip
        Public Property UseCaption As Boolean = True Implements IButtonProperties.UseCaption
        Public Property UseImage As Boolean = True
        Public Property Tag As Object Implements IButtonProperties.Tag
        Public Property GroupIndex As Integer = -1 Implements IButtonProperties.GroupIndex
        Public Property IsLeft As Boolean

        ''' <summary>The button's settings: the button itself.</summary>
        Public ReadOnly Property Properties As WindowsUIButton
            Get
                Return Me
            End Get
        End Property

        Private ReadOnly Property BaseProperties As IButtonProperties Implements IBaseButton.Properties
            Get
                Return Me
            End Get
        End Property

        Private Property Style As DevExpress.XtraEditors.ButtonPanel.ButtonStyle Implements IButtonProperties.Style
            Get
                Return If(ButtonStyle = ButtonStyle.CheckButton, DevExpress.XtraEditors.ButtonPanel.ButtonStyle.CheckButton, DevExpress.XtraEditors.ButtonPanel.ButtonStyle.PushButton)
            End Get
            Set(value As DevExpress.XtraEditors.ButtonPanel.ButtonStyle)
                ButtonStyle = If(value = DevExpress.XtraEditors.ButtonPanel.ButtonStyle.CheckButton, ButtonStyle.CheckButton, ButtonStyle.PushButton)
            End Set
        End Property

        Public Property Caption As String Implements IButtonProperties.Caption
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Image As Image Implements IButtonProperties.Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Checked As Boolean Implements IButtonProperties.Checked
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent Changed(Me, CheckChange)
            End Set
        End Property

        Public ReadOnly Property IsChecked As Boolean
            Get
                Return _checked
            End Get
        End Property

        Public Property Enabled As Boolean Implements IButtonProperties.Enabled
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean Implements IButtonProperties.Visible
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ''' <summary>A gap between the buttons of a WindowsUIButtonPanel.</summary>
    Public Class WindowsUISeparator
        Inherits WindowsUIButton
    End Class

    Public Class WindowsUIButtonCollection
        Inherits Collection(Of WindowsUIButton)

        Friend Event CollectionChanged As EventHandler

        Public Sub AddRange(buttons As IBaseButton())
            For Each b As IBaseButton In buttons
                ' The cast throws InvalidCastException for any IBaseButton that is not a
                ' WindowsUIButton. The DevExpress button collection accepts any IBaseButton.
                Add(DirectCast(b, WindowsUIButton))
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As WindowsUIButton)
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

    ''' <summary>
    ''' A row of buttons. Check buttons of one group act as radio buttons; clicks raise
    ''' ButtonClick, and a change of check state ButtonChecked or ButtonUnchecked.
    ''' </summary>
    <ToolboxItem(False)>
    Public Class WindowsUIButtonPanel
        Inherits FlowLayoutPanel

        Private _updating As Boolean

        Public Event ButtonClick As ButtonEventHandler
        Public Event ButtonChecked As ButtonEventHandler
        Public Event ButtonUnchecked As ButtonEventHandler

        Public Sub New()
            AddHandler Buttons.CollectionChanged, Sub(s, e) RebuildButtons()
            WrapContents = False
        End Sub

        Public ReadOnly Property Buttons As New WindowsUIButtonCollection()
        ''' <summary>
        ''' Only stored here; button images are drawn as given. DevExpress tints glyphs with the
        ''' skin's colours when this is set.
        ''' </summary>
        Public Property AllowGlyphSkinning As Boolean = True
        Public Property AutoSizeInLayoutControl As Boolean
        ''' <summary>
        ''' Only stored here. The FlowLayoutPanel places the buttons left to right from its top-left
        ''' corner, whereas DevExpress aligns the row of buttons by this value, centred by default.
        ''' </summary>
        Public Property ContentAlignment As ContentAlignment = ContentAlignment.MiddleCenter

        ''' <summary>
        ''' This maps to the panel's own left and right Padding, so it shifts the whole row rather
        ''' than spacing buttons apart as the DevExpress property does. The getter returns the left
        ''' padding; for example, 10 gives 10 pixels before the first button and after the last, and
        ''' none between them.
        ''' </summary>
        Public Property ButtonInterval As Integer
            Get
                Return Padding.Left
            End Get
            Set(value As Integer)
                Padding = New Padding(value, Padding.Top, value, Padding.Bottom)
            End Set
        End Property

        Private Sub RebuildButtons()
            SuspendLayout()
            Dim old As New List(Of Control)
            For Each c As Control In Controls
                old.Add(c)
            Next
            Controls.Clear()
            For Each c As Control In old
                c.Dispose()
            Next
            For Each b As WindowsUIButton In Buttons
                Dim btn As WindowsUIButton = b
                RemoveHandler btn.Changed, AddressOf ButtonChanged
                AddHandler btn.Changed, AddressOf ButtonChanged
                Dim c As Control
                If TypeOf btn Is WindowsUISeparator Then
                    c = New Label() With {.Width = 8, .Text = ""}
                Else
                    Dim cb As New CheckBox()
                    cb.Appearance = Appearance.Button
                    cb.AutoCheck = False
                    cb.TextImageRelation = TextImageRelation.ImageAboveText
                    cb.AutoSize = True
                    AddHandler cb.Click, Sub(s, e) OnButtonClick(btn)
                    c = cb
                End If
                c.Tag = btn
                Controls.Add(c)
                ShowButton(c, btn)
            Next
            ResumeLayout()
        End Sub

        Private Sub ShowButton(c As Control, b As WindowsUIButton)
            c.Visible = b.Visible
            c.Enabled = b.Enabled
            Dim cb As CheckBox = TryCast(c, CheckBox)
            If cb Is Nothing Then Return
            cb.Text = If(b.UseCaption, b.Caption, "")
            cb.Image = If(b.UseImage, b.Image, Nothing)
            cb.Checked = b.ButtonStyle = ButtonStyle.CheckButton AndAlso b.Checked
            ' Of the button's settings, only visibility, enabled state, caption, image, check
            ' state and Appearance.ForeColor reach the drawn check box. ToolTip, SuperTip and
            ' Width are never applied, so no tooltip shows and each button sizes to its content,
            ' while DevExpress honours all three.
            cb.ForeColor = If(b.Appearance.ForeColor <> Color.Empty, b.Appearance.ForeColor, ForeColor)
        End Sub

        Private Sub ButtonChanged(sender As Object, e As EventArgs)
            For Each c As Control In Controls
                If c.Tag Is sender Then ShowButton(c, DirectCast(sender, WindowsUIButton))
            Next
            Dim b As WindowsUIButton = DirectCast(sender, WindowsUIButton)
            If _updating OrElse e IsNot WindowsUIButton.CheckChange OrElse b.ButtonStyle <> ButtonStyle.CheckButton Then Return
            _updating = True
            Try
                If b.Checked Then
                    ' Checking a button of a group unchecks the others of that group, after the
                    ' checked button's event (a handler of the unchecked one sees the new choice).
                    RaiseEvent ButtonChecked(Me, New ButtonEventArgs(b))
                    If b.GroupIndex >= 0 Then
                        For Each other As WindowsUIButton In Buttons
                            If other IsNot b AndAlso other.GroupIndex = b.GroupIndex AndAlso other.Checked Then
                                other.Checked = False
                                RaiseEvent ButtonUnchecked(Me, New ButtonEventArgs(other))
                            End If
                        Next
                    End If
                Else
                    RaiseEvent ButtonUnchecked(Me, New ButtonEventArgs(b))
                End If
            Finally
                _updating = False
            End Try
        End Sub

        Private Sub OnButtonClick(b As WindowsUIButton)
            If b.ButtonStyle = ButtonStyle.CheckButton Then
                If b.GroupIndex >= 0 AndAlso b.Checked Then
                    ' A checked button of a group stays checked.
                Else
                    b.Checked = Not b.Checked
                End If
            End If
            RaiseEvent ButtonClick(Me, New ButtonEventArgs(b))
        End Sub
    End Class

    ''' <summary>Puts the documents of its view into its container control.</summary>
    <ToolboxItem(False)>
    Public Class DocumentManager
        Inherits Component
        Implements ISupportInitialize

        Private _initCount As Integer
        Private _container As ContainerControl
        Private _view As BaseView

        Public Event DocumentActivate As DocumentEventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property ViewCollection As New BaseViewCollection()
        Public Property BarAndDockingController As BarAndDockingController
        ''' <summary>
        ''' ShowToolTips, DocumentActivationScope, BarAndDockingController and MenuManager are only
        ''' stored here. Tab tooltips show whatever this is set to, because every group's TabControl
        ''' has ShowToolTips set to true.
        ''' </summary>
        Public Property ShowToolTips As DefaultBoolean = DefaultBoolean.Default
        Public Property DocumentActivationScope As DocumentActivationScope
        Public Property MenuManager As Object

        Public Property ContainerControl As ContainerControl
            Get
                Return _container
            End Get
            Set(value As ContainerControl)
                _container = value
                AttachView()
            End Set
        End Property

        Public Property View As BaseView
            Get
                Return _view
            End Get
            Set(value As BaseView)
                _view = value
                If value IsNot Nothing AndAlso Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                AttachView()
            End Set
        End Property

        Private Sub AttachView()
            If _initCount > 0 OrElse _view Is Nothing OrElse _container Is Nothing Then Return
            _view.Attach(Me, _container)
        End Sub

        Friend Sub RaiseDocumentActivate(e As DocumentEventArgs)
            RaiseEvent DocumentActivate(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            AttachView()
        End Sub
    End Class

    ''' <summary>A container of hosted documents (here only as a name).</summary>
    Public Class DocumentsHost
        Inherits Form
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Views

    Public Class DocumentEventArgs
        Inherits EventArgs

        Public Sub New(document As BaseDocument)
            Me.Document = document
        End Sub

        Public ReadOnly Property Document As BaseDocument
    End Class

    Public Delegate Sub DocumentEventHandler(sender As Object, e As DocumentEventArgs)

    Public Class DocumentCancelEventArgs
        Inherits DocumentEventArgs

        Public Sub New(document As BaseDocument)
            MyBase.New(document)
        End Sub

        Public Property Cancel As Boolean
    End Class

    Public Delegate Sub DocumentCancelEventHandler(sender As Object, e As DocumentCancelEventArgs)

    Public Class ControlReleasingEventArgs
        Inherits DocumentEventArgs

        Public Sub New(document As BaseDocument)
            MyBase.New(document)
        End Sub

        Public Property DisposeControl As Boolean = True
        Public Property KeepControl As Boolean
    End Class

    Public Delegate Sub ControlReleasingEventHandler(sender As Object, e As ControlReleasingEventArgs)

    Public Class CustomHeaderButtonEventArgs
        Inherits EventArgs

        Public Sub New(button As DevExpress.XtraTab.Buttons.CustomHeaderButton, document As BaseDocument)
            Me.Button = button
            Me.Document = document
        End Sub

        Public ReadOnly Property Button As DevExpress.XtraTab.Buttons.CustomHeaderButton
        Public ReadOnly Property Document As BaseDocument
    End Class

    Public Delegate Sub CustomHeaderButtonEventHandler(sender As Object, e As CustomHeaderButtonEventArgs)

    ''' <summary>What a point of a view is over.</summary>
    Public Class BaseViewHitInfo
        Public Sub New(hitElement As Object)
            Me.HitElement = hitElement
        End Sub

        Public ReadOnly Property HitElement As Object
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs

        Private ReadOnly _document As BaseDocument

        Public Sub New(menu As DXPopupMenu, hitInfo As BaseViewHitInfo, document As BaseDocument)
            Me.Menu = menu
            Me.HitInfo = hitInfo
            _document = document
        End Sub

        Public ReadOnly Property Menu As DXPopupMenu
        Public ReadOnly Property HitInfo As BaseViewHitInfo
        Public Property Cancel As Boolean

        Public Function GetDocument() As BaseDocument
            Return _document
        End Function
    End Class

    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    ''' <summary>Settings of a document.</summary>
    Public Class DocumentProperties
        Public Property AllowActivate As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowClose As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowFloat As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowFloatOnDoubleClick As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDock As DefaultBoolean = DefaultBoolean.Default
        Public Property TabWidth As Integer
    End Class

    ''' <summary>A document of a view: a control shown as a tab page or floating window.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BaseDocument
        Inherits Component

        Private _caption As String = ""
        Private _image As Image
        Private _control As Control

        Friend Event Changed As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Properties As New DocumentProperties()
        Public Property Tag As Object
        Public Property ControlName As String = ""
        Public Property FloatLocation As Point
        Public Property FloatSize As Size = New Size(800, 600)
        Public Property Tooltip As String = ""

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The control the document shows.</summary>
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                If value IsNot Nothing AndAlso ControlName = "" Then ControlName = value.Name
            End Set
        End Property

        Public ReadOnly Property IsFloating As Boolean
            Get
                Return FloatForm IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsActive As Boolean
            Get
                Return View IsNot Nothing AndAlso View.ActiveDocument Is Me
            End Get
        End Property

        Friend Property View As BaseView
        Friend Property FloatForm As Form

        Friend Function Allows(value As DefaultBoolean) As Boolean
            ' Default counts as allowed, and only the document's own value is checked. In
            ' DevExpress a Default document setting falls back to the view's DocumentProperties,
            ' so a view-wide AllowClose or AllowFloat of False is not honoured by the context menu
            ' here. Only the double-click path also checks the view's AllowFloatOnDoubleClick.
            ' Nothing reads AllowDock, so a floating document always docks back when its window is
            ' closed.
            Return value <> DefaultBoolean.False
        End Function
    End Class

    Public Class BaseDocumentCollection
        Inherits Collection(Of BaseDocument)

        Friend Event ItemAdded As EventHandler(Of DocumentEventArgs)
        Friend Event ItemRemoved As EventHandler(Of DocumentEventArgs)

        Public Sub AddRange(documents As BaseDocument())
            For Each d As BaseDocument In documents
                Add(d)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseDocument)
            If Contains(item) Then Return
            MyBase.InsertItem(index, item)
            RaiseEvent ItemAdded(Me, New DocumentEventArgs(item))
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim d As BaseDocument = Me(index)
            MyBase.RemoveItem(index)
            RaiseEvent ItemRemoved(Me, New DocumentEventArgs(d))
        End Sub
    End Class

    ''' <summary>The operations a user can do on a view's documents.</summary>
    Public Interface IBaseViewController
        Function Activate(document As BaseDocument) As Boolean
        Function Close(document As BaseDocument) As Boolean
        Sub CloseAll()
        Sub CloseAllButThis(document As BaseDocument)
        Function Float(document As BaseDocument) As Boolean
        Function Dock(document As BaseDocument) As Boolean
        Sub ResetLayout()
    End Interface

    ''' <summary>The base of a document manager's views.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
            AddHandler Documents.ItemAdded, Sub(s, e) OnDocumentAdded(e.Document)
            AddHandler Documents.ItemRemoved, Sub(s, e) OnDocumentRemoved(e.Document)
        End Sub

        Public ReadOnly Property Documents As New BaseDocumentCollection()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property Manager As DocumentManager
        Public MustOverride ReadOnly Property ActiveDocument As BaseDocument

        Friend MustOverride Sub Attach(manager As DocumentManager, container As ContainerControl)
        Protected MustOverride Sub OnDocumentAdded(document As BaseDocument)
        Protected MustOverride Sub OnDocumentRemoved(document As BaseDocument)

        Public Overridable Sub BeginUpdate()
        End Sub

        Public Overridable Sub EndUpdate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class BaseViewCollection
        Inherits Collection(Of BaseView)

        Public Sub AddRange(views As BaseView())
            For Each v As BaseView In views
                If Not Contains(v) Then Add(v)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Views.Tabbed

    ''' <summary>What a right click on a tab header hit (the type name tells the kind).</summary>
    Friend Class DocumentInfo
    End Class

    ''' <summary>What a right click on a group's header area outside the tabs hit.</summary>
    Friend Class DocumentGroupInfo
    End Class

    Public Class Document
        Inherits BaseDocument
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The appearances of the tab headers and page area of a tabbed view.</summary>
    Public Class TabbedViewPageAppearance
        Public ReadOnly Property Header As New AppearanceObject()
        Public ReadOnly Property HeaderActive As New AppearanceObject()
        Public ReadOnly Property HeaderSelected As New AppearanceObject()
        Public ReadOnly Property HeaderDisabled As New AppearanceObject()
        Public ReadOnly Property HeaderHotTracked As New AppearanceObject()
        Public ReadOnly Property PageClient As New AppearanceObject()
    End Class

    ''' <summary>
    ''' A group's own Properties are never read. ApplyGroupSettings takes header location and header
    ''' visibility only from the view's DocumentGroupProperties, whereas in DevExpress a group's
    ''' non-default setting overrides the view's.
    ''' </summary>
    Public Class DocumentGroupProperties
        Public Property ShowDocumentSelectorButton As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowTabHeader As DefaultBoolean = DefaultBoolean.Default
        Public Property HeaderLocation As DevExpress.XtraTab.TabHeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Top
    End Class

    ''' <summary>Settings every document group of a view starts from.</summary>
    Public Class DocumentGroupDefaultProperties
        Friend Event Changed As EventHandler
        Private _headerLocation As DevExpress.XtraTab.TabHeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Top

        Public Property ShowDocumentSelectorButton As Boolean = True
        Private _showTabHeader As Boolean = True

        Public Property ShowTabHeader As Boolean
            Get
                Return _showTabHeader
            End Get
            Set(value As Boolean)
                _showTabHeader = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property HeaderOrientation As DevExpress.XtraTab.TabOrientation
        ''' <summary>
        ''' HeaderOrientation, HeaderButtons, HeaderButtonsShowMode and ShowDocumentSelectorButton
        ''' are only stored; the tab header shows no built-in close, scroll or selector buttons.
        ''' Only CustomHeaderButtons are drawn, by ShowHeaderButtons, as a ToolStrip laid over the
        ''' end of the header.
        ''' </summary>
        Public Property HeaderButtons As DevExpress.XtraTab.TabButtons
        Public Property HeaderButtonsShowMode As DevExpress.XtraTab.TabButtonShowMode
        Public ReadOnly Property CustomHeaderButtons As New DevExpress.XtraTab.Buttons.CustomHeaderButtonCollection()

        Public Property HeaderLocation As DevExpress.XtraTab.TabHeaderLocation
            Get
                Return _headerLocation
            End Get
            Set(value As DevExpress.XtraTab.TabHeaderLocation)
                _headerLocation = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class DocumentDefaultProperties
        Public Property AllowFloatOnDoubleClick As Boolean = True
        Public Property AllowClose As Boolean = True
        Public Property AllowFloat As Boolean = True
    End Class

    Public Class DocumentGroupItems
        Inherits Collection(Of Document)

        Friend Event ItemAdded As EventHandler(Of DocumentEventArgs)

        Public Sub AddRange(documents As Document())
            For Each d As Document In documents
                Add(d)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Document)
            If Contains(item) Then Return
            MyBase.InsertItem(index, item)
            RaiseEvent ItemAdded(Me, New DocumentEventArgs(item))
        End Sub
    End Class

    ''' <summary>A group of documents shown as the pages of one TabControl.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class DocumentGroup
        Inherits Component
        Implements ISupportInitialize

        Friend ReadOnly Tabs As New TabControl()
        Friend ReadOnly HeaderStrip As New ToolStrip()

        Public Sub New()
            Tabs.Dock = DockStyle.None
            Tabs.ShowToolTips = True
            Tabs.ImageList = New ImageList() With {.ColorDepth = ColorDepth.Depth32Bit}
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Items As New DocumentGroupItems()
        Public ReadOnly Property Properties As New DocumentGroupProperties()

        ''' <summary>The document of the selected tab.</summary>
        Public ReadOnly Property SelectedDocument As Document
            Get
                Dim tp As TabPage = Tabs.SelectedTab
                If tp Is Nothing Then Return Nothing
                Return TryCast(tp.Tag, Document)
            End Get
        End Property

        Friend Function PageOf(d As BaseDocument) As TabPage
            For Each tp As TabPage In Tabs.TabPages
                If tp.Tag Is d Then Return tp
            Next
            Return Nothing
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                Tabs.Dispose()
                HeaderStrip.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class DocumentGroupCollection
        Inherits Collection(Of DocumentGroup)

        Public Sub AddRange(groups As DocumentGroup())
            For Each g As DocumentGroup In groups
                If Not Contains(g) Then Add(g)
            Next
        End Sub
    End Class

    ''' <summary>A node of the view's layout tree that holds a group.</summary>
    Public Class DockingContainer
        Public Property Element As DocumentGroup
        Public ReadOnly Property Nodes As New DockingContainerCollection()
        Public Property Orientation As Orientation
    End Class

    Public Class DockingContainerCollection
        Inherits Collection(Of DockingContainer)

        Public Sub AddRange(nodes As DockingContainer())
            For Each n As DockingContainer In nodes
                Add(n)
            Next
        End Sub
    End Class

    ''' <summary>The controller of a tabbed view.</summary>
    Public Class TabbedViewController
        Implements IBaseViewController

        Private ReadOnly _view As TabbedView

        Friend Sub New(view As TabbedView)
            _view = view
        End Sub

        Public Function Activate(document As BaseDocument) As Boolean Implements IBaseViewController.Activate
            Return _view.ActivateDoc(document)
        End Function

        Public Function Close(document As BaseDocument) As Boolean Implements IBaseViewController.Close
            Return _view.CloseDocument(document)
        End Function

        Public Sub CloseAll() Implements IBaseViewController.CloseAll
            For Each d As BaseDocument In _view.Documents.ToArray()
                _view.CloseDocument(d)
            Next
        End Sub

        Public Sub CloseAllButThis(document As BaseDocument) Implements IBaseViewController.CloseAllButThis
            For Each d As BaseDocument In _view.Documents.ToArray()
                If d IsNot document Then _view.CloseDocument(d)
            Next
        End Sub

        Public Function Float(document As BaseDocument) As Boolean Implements IBaseViewController.Float
            Return _view.FloatDocument(document)
        End Function

        Public Function Dock(document As BaseDocument) As Boolean Implements IBaseViewController.Dock
            Return _view.DockDocument(document)
        End Function

        Public Sub ResetLayout() Implements IBaseViewController.ResetLayout
            _view.ResetLayout()
        End Sub

        ''' <summary>Moves a document to a position in its group.</summary>
        Public Function Move(document As Document, position As Integer) As Boolean
            Return _view.MoveDocument(document, position)
        End Function

        ''' <summary>Moves a document into a new group after its own, side by side in the orientation.</summary>
        Public Function CreateNewDocumentGroup(document As Document, orientation As Orientation) As Boolean
            Return _view.NewGroupFor(document, orientation)
        End Function

        ''' <summary>Moves a document to the next (or previous) group.</summary>
        Public Function MoveToDocumentGroup(document As Document, [next] As Boolean) As Boolean
            Return _view.MoveToNeighbour(document, [next])
        End Function

        ''' <summary>Shows the context menu of the tab at a point of the view's container.</summary>
        Public Sub ShowContextMenu(pt As Point)
            _view.ShowMenuAt(pt)
        End Sub
    End Class

    ''' <summary>
    ''' Shows documents as tab pages: one TabControl per document group, the groups side by side
    ''' (or one above the other) in the container of its DocumentManager.
    ''' </summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class TabbedView
        Inherits BaseView

        Private ReadOnly _host As New Panel()
        Private _container As ContainerControl
        Private _orientation As Orientation = Orientation.Horizontal
        Private _active As BaseDocument
        Private _updateCount As Integer
        Private _switching As Boolean

        Public Event DocumentActivated As DocumentEventHandler
        Public Event DocumentDeactivated As DocumentEventHandler
        Public Event DocumentClosing As DocumentCancelEventHandler
        Public Event DocumentClosed As DocumentEventHandler
        Public Event TabMouseActivating As DocumentCancelEventHandler
        Public Event BeginFloating As DocumentCancelEventHandler
        Public Event Floating As DocumentEventHandler
        Public Event EndFloating As DocumentEventHandler
        Public Event EndDocking As DocumentEventHandler
        Public Event ControlReleasing As ControlReleasingEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler
        Public Event CustomHeaderButtonClick As CustomHeaderButtonEventHandler
        Public Shadows Event Layout As EventHandler

        Public Sub New()
            Controller = New TabbedViewController(Me)
            _host.Dock = DockStyle.Fill
            AddHandler _host.Resize, Sub(s, e) LayoutGroups()
            AddHandler DocumentGroupProperties.Changed, Sub(s, e) ApplyGroupSettings()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub

        Public ReadOnly Property Controller As TabbedViewController
        Public ReadOnly Property DocumentGroups As New DocumentGroupCollection()
        Public ReadOnly Property DocumentGroupProperties As New DocumentGroupDefaultProperties()
        Public ReadOnly Property DocumentProperties As New DocumentDefaultProperties()
        Public ReadOnly Property AppearancePage As New TabbedViewPageAppearance()
        ''' <summary>
        ''' This layout tree is never read. LayoutGroups splits the host equally among the shown
        ''' groups, all in one view-wide orientation that NewGroupFor and ResetLayout overwrite.
        ''' DevExpress instead arranges groups by this tree, with per-group lengths and mixed
        ''' orientations.
        ''' </summary>
        Public ReadOnly Property RootContainer As New DockingContainer()
        Public Property EnableFreeLayoutMode As DefaultBoolean = DefaultBoolean.Default
        ''' <summary>
        ''' EnableFreeLayoutMode, UseDocumentSelector and FloatingDocumentContainer are only stored.
        ''' There is no document selector window, and every floating document gets a plain Form made
        ''' in FloatDocument.
        ''' </summary>
        Public Property UseDocumentSelector As DefaultBoolean = DefaultBoolean.Default
        Public Property FloatingDocumentContainer As FloatingDocumentContainer

        Private ReadOnly _floating As New List(Of BaseDocument)

        ''' <summary>Floating documents whose control is not a dock panel.</summary>
        Public ReadOnly Property FloatDocuments As List(Of BaseDocument)
            Get
                Return _floating.Where(Function(d) Not TypeOf d.Control Is DevExpress.XtraBars.Docking.DockPanel).ToList()
            End Get
        End Property

        ''' <summary>Floating documents whose control is a dock panel.</summary>
        Public ReadOnly Property FloatPanels As IEnumerable
            Get
                Return _floating.Where(Function(d) TypeOf d.Control Is DevExpress.XtraBars.Docking.DockPanel).ToArray()
            End Get
        End Property

        ''' <summary>Activates the document that shows a control.</summary>
        Public Function ActivateDocument(control As Control) As Boolean
            Return ActivateDoc(Documents.FirstOrDefault(Function(d) d.Control Is control))
        End Function

        ''' <summary>The area the view takes in its container.</summary>
        Public ReadOnly Property Bounds As Rectangle
            Get
                Return _host.Bounds
            End Get
        End Property

        Public Overrides ReadOnly Property ActiveDocument As BaseDocument
            Get
                If _active IsNot Nothing AndAlso Documents.Contains(_active) AndAlso Not _active.IsFloating Then Return _active
                Return Nothing
            End Get
        End Property

        ''' <summary>The floating document whose window is active.</summary>
        Public ReadOnly Property ActiveFloatDocument As BaseDocument
            Get
                Dim af As Form = Form.ActiveForm
                Return _floating.FirstOrDefault(Function(d) d.FloatForm Is af)
            End Get
        End Property

        ''' <summary>Adds a document for a control to the first group.</summary>
        Public Function AddDocument(control As Control) As BaseDocument
            Return AddDocument(control, Nothing)
        End Function

        Public Function AddDocument(control As Control, caption As String) As BaseDocument
            Dim d As New Document()
            d.Control = control
            If caption IsNot Nothing Then d.Caption = caption Else d.Caption = control.Text
            Documents.Add(d)
            Return d
        End Function

        Public Overrides Sub BeginUpdate()
            _updateCount += 1
            _host.SuspendLayout()
        End Sub

        Public Overrides Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            _host.ResumeLayout()
            LayoutGroups()
        End Sub

        Friend Overrides Sub Attach(manager As DocumentManager, container As ContainerControl)
            Me.Manager = manager
            _container = container
            If _host.Parent IsNot container Then
                container.Controls.Add(_host)
                _host.BringToFront()
            End If
            ' Tabs follow the order of each group's items, then the documents in no group.
            For Each g As DocumentGroup In DocumentGroups.ToArray()
                For Each d As Document In g.Items.ToArray()
                    PlaceDocument(d)
                Next
            Next
            For Each d As BaseDocument In Documents.ToArray()
                PlaceDocument(d)
            Next
            LayoutGroups()
        End Sub

        ''' <summary>Finds a document's control by its ControlName among the dock panels and controls of the container.</summary>
        Private Sub ResolveControl(d As BaseDocument)
            If d.Control IsNot Nothing OrElse d.ControlName = "" OrElse _container Is Nothing Then Return
            Dim dm As DevExpress.XtraBars.Docking.DockManager = DevExpress.XtraBars.Docking.DockManager.FindFor(_container)
            If dm IsNot Nothing Then
                Dim p As DevExpress.XtraBars.Docking.DockPanel = dm.RootPanels(d.ControlName)
                If p IsNot Nothing Then
                    d.Control = p
                    Return
                End If
            End If
            Dim found As Control() = _container.Controls.Find(d.ControlName, True)
            If found.Length > 0 Then d.Control = found(0)
        End Sub

        Private Function GroupOf(d As BaseDocument) As DocumentGroup
            For Each g As DocumentGroup In DocumentGroups
                If g.Items.Contains(TryCast(d, Document)) Then Return g
            Next
            Return Nothing
        End Function

        Private Function NewGroup() As DocumentGroup
            Dim g As New DocumentGroup()
            DocumentGroups.Add(g)
            HookGroup(g)
            Return g
        End Function

        Private ReadOnly _hooked As New HashSet(Of DocumentGroup)

        Private Sub HookGroup(g As DocumentGroup)
            If Not _hooked.Add(g) Then Return
            Dim t As TabControl = g.Tabs
            t.Font = If(AppearancePage.Header.Font IsNot Nothing AndAlso AppearancePage.Header.Font IsNot AppearanceObject.DefaultFont, AppearancePage.Header.Font, t.Font)
            ' The view makes every document's control with itself (it loads a document only when shown
            ' if asked to, which the program never does); Mono makes a page's controls only once the
            ' page shows, so each page is shown once, unnoticed, as soon as the tabs are made.
            AddHandler t.HandleCreated, Sub(s, e) t.BeginInvoke(Sub() MakePages(t))
            AddHandler t.Selecting, Sub(s, e)
                                        If _switching OrElse _making OrElse e.TabPage Is Nothing Then Return
                                        Dim d As BaseDocument = TryCast(e.TabPage.Tag, BaseDocument)
                                        If d Is Nothing Then Return
                                        If Not d.Allows(d.Properties.AllowActivate) Then
                                            e.Cancel = True
                                            Return
                                        End If
                                        Dim ce As New DocumentCancelEventArgs(d)
                                        RaiseEvent TabMouseActivating(Me, ce)
                                        e.Cancel = ce.Cancel
                                    End Sub
            ' A document is activated once its page shows: Mono raises Selected before it shows the page.
            AddHandler t.SelectedIndexChanged, Sub(s, e)
                                                   If t.SelectedTab IsNot Nothing AndAlso Not _making Then SetActive(TryCast(t.SelectedTab.Tag, BaseDocument))
                                               End Sub
            AddHandler t.Enter, Sub(s, e)
                                    If t.SelectedTab IsNot Nothing Then SetActive(TryCast(t.SelectedTab.Tag, BaseDocument))
                                End Sub
            AddHandler t.MouseUp, Sub(s, e)
                                      If e.Button <> MouseButtons.Right Then Return
                                      Dim d As BaseDocument = TabAt(t, e.Location)
                                      ShowDocumentMenu(d, t.PointToScreen(e.Location))
                                  End Sub
            AddHandler t.MouseDoubleClick, Sub(s, e)
                                               Dim d As BaseDocument = TabAt(t, e.Location)
                                               If d Is Nothing OrElse Not DocumentProperties.AllowFloatOnDoubleClick Then Return
                                               If d.Allows(d.Properties.AllowFloatOnDoubleClick) AndAlso d.Allows(d.Properties.AllowFloat) Then FloatDocument(d)
                                           End Sub
            AddHandler g.Items.ItemAdded, Sub(s, e) PlaceDocument(e.Document)
            ApplyGroupSettings()
        End Sub

        Private _making As Boolean

        Private Sub MakePages(t As TabControl)
            Dim Shown As TabPage = t.SelectedTab
            _making = True
            Try
                For Each tp As TabPage In t.TabPages
                    If Not tp.Created Then t.SelectedTab = tp
                Next
                t.SelectedTab = Shown
            Finally
                _making = False
            End Try
        End Sub

        Private Shared Function TabAt(t As TabControl, pt As Point) As BaseDocument
            For i As Integer = 0 To t.TabCount - 1
                If t.GetTabRect(i).Contains(pt) Then Return TryCast(t.TabPages(i).Tag, BaseDocument)
            Next
            Return Nothing
        End Function

        Private Sub ApplyGroupSettings()
            For Each g As DocumentGroup In DocumentGroups
                Select Case DocumentGroupProperties.HeaderLocation
                    Case DevExpress.XtraTab.TabHeaderLocation.Bottom : g.Tabs.Alignment = TabAlignment.Bottom
                    Case DevExpress.XtraTab.TabHeaderLocation.Left : g.Tabs.Alignment = TabAlignment.Left
                    Case DevExpress.XtraTab.TabHeaderLocation.Right : g.Tabs.Alignment = TabAlignment.Right
                    Case Else : g.Tabs.Alignment = TabAlignment.Top
                End Select
                If Not DocumentGroupProperties.ShowTabHeader Then
                    ' Tabs of no size leave only the pages.
                    g.Tabs.Appearance = TabAppearance.FlatButtons
                    g.Tabs.SizeMode = TabSizeMode.Fixed
                    g.Tabs.ItemSize = New Size(0, 1)
                End If
            Next
        End Sub

        ''' <summary>Shows the view's custom header buttons at the end of a group's tab header.</summary>
        Private Sub ShowHeaderButtons(g As DocumentGroup)
            Dim strip As ToolStrip = g.HeaderStrip
            Dim buttons As DevExpress.XtraTab.Buttons.CustomHeaderButtonCollection = DocumentGroupProperties.CustomHeaderButtons
            If buttons.Count = 0 OrElse Not g.Tabs.Visible OrElse Not DocumentGroupProperties.ShowTabHeader Then
                strip.Visible = False
                Return
            End If
            If strip.Parent IsNot _host Then
                strip.GripStyle = ToolStripGripStyle.Hidden
                strip.Dock = DockStyle.None
                strip.AutoSize = True
                _host.Controls.Add(strip)
            End If
            strip.Items.Clear()
            For Each b As DevExpress.XtraTab.Buttons.CustomHeaderButton In buttons
                If Not b.Visible Then Continue For
                Dim btn As DevExpress.XtraTab.Buttons.CustomHeaderButton = b
                Dim it As New ToolStripButton(If(b.Image Is Nothing, b.Caption, ""), b.Image)
                it.ToolTipText = If(b.ToolTip <> "", b.ToolTip, b.Caption)
                it.Enabled = b.Enabled
                AddHandler it.Click, Sub(s, e) RaiseEvent CustomHeaderButtonClick(Me, New CustomHeaderButtonEventArgs(btn, g.SelectedDocument))
                strip.Items.Add(it)
            Next
            strip.Visible = True
            Dim sz As Size = strip.GetPreferredSize(Size.Empty)
            Dim y As Integer = If(g.Tabs.Alignment = TabAlignment.Bottom, g.Tabs.Bottom - sz.Height, g.Tabs.Top)
            strip.SetBounds(g.Tabs.Right - sz.Width, y, sz.Width, sz.Height)
            strip.BringToFront()
        End Sub

        Protected Overrides Sub OnDocumentAdded(document As BaseDocument)
            document.View = Me
            AddHandler document.Changed, AddressOf DocumentChanged
            PlaceDocument(document)
        End Sub

        Protected Overrides Sub OnDocumentRemoved(document As BaseDocument)
            RemoveHandler document.Changed, AddressOf DocumentChanged
            Dim g As DocumentGroup = GroupOf(document)
            If g IsNot Nothing Then
                Dim tp As TabPage = g.PageOf(document)
                If tp IsNot Nothing Then
                    Dim Shown As Boolean = g.Tabs.SelectedTab Is tp
                    tp.Controls.Clear()
                    g.Tabs.TabPages.Remove(tp)
                    tp.Dispose()
                    ' Mono's TabControl leaves hidden the page that takes the place of the shown page
                    ' it removes; selected afresh (unnoticed, as MakePages does), it shows.
                    Dim i As Integer = g.Tabs.SelectedIndex
                    If Shown AndAlso i >= 0 Then
                        _making = True
                        Try
                            g.Tabs.SelectedIndex = -1
                            g.Tabs.SelectedIndex = i
                        Finally
                            _making = False
                        End Try
                    End If
                End If
                g.Items.Remove(DirectCast(document, Document))
            End If
            _hiddenPages.Remove(document)
            If _active Is document Then _active = Nothing
        End Sub

        Private Sub DocumentChanged(sender As Object, e As EventArgs)
            Dim d As BaseDocument = DirectCast(sender, BaseDocument)
            Dim g As DocumentGroup = GroupOf(d)
            Dim tp As TabPage = g?.PageOf(d)
            If tp IsNot Nothing Then ShowPage(g, tp, d)
            If d.FloatForm IsNot Nothing Then d.FloatForm.Text = d.Caption
        End Sub

        Private Sub ShowPage(g As DocumentGroup, tp As TabPage, d As BaseDocument)
            tp.Text = d.Caption
            tp.ToolTipText = If(d.Tooltip <> "", d.Tooltip, d.Caption)
            If d.Image IsNot Nothing Then
                Dim key As String = "img" & d.Image.GetHashCode().ToString()
                If Not g.Tabs.ImageList.Images.ContainsKey(key) Then g.Tabs.ImageList.Images.Add(key, d.Image)
                tp.ImageKey = key
            Else
                tp.ImageKey = ""
            End If
        End Sub

        ''' <summary>Shows a (docked) document as a tab page of its group, the first group when it has none.</summary>
        Private Sub PlaceDocument(d As BaseDocument)
            If _container Is Nothing OrElse Not Documents.Contains(d) OrElse d.IsFloating OrElse _hiddenPages.ContainsKey(d) Then Return
            ResolveControl(d)
            Dim g As DocumentGroup = GroupOf(d)
            If g Is Nothing Then
                g = If(DocumentGroups.Count > 0, DocumentGroups(0), NewGroup())
                g.Items.Add(DirectCast(d, Document))
                Return
            End If
            HookGroup(g)
            If g.Tabs.Parent IsNot _host Then _host.Controls.Add(g.Tabs)
            Dim tp As TabPage = g.PageOf(d)
            If tp Is Nothing Then
                tp = New TabPage()
                tp.Tag = d
                g.Tabs.TabPages.Add(tp)
            End If
            ShowPage(g, tp, d)
            If d.Control IsNot Nothing AndAlso d.Control.Parent IsNot tp Then
                d.Control.Parent?.Controls.Remove(d.Control)
                d.Control.Dock = DockStyle.Fill
                tp.Controls.Add(d.Control)
                d.Control.Visible = True
            End If
            ' A dock panel shown as a document keeps its tab only while it is not hidden.
            Dim dp As DevExpress.XtraBars.Docking.DockPanel = TryCast(d.Control, DevExpress.XtraBars.Docking.DockPanel)
            If dp IsNot Nothing Then
                If _panelsHooked.Add(dp) Then AddHandler dp.VisibilityChanged, Sub(s, e) PanelVisibilityChanged(d, e.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                If dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then PanelVisibilityChanged(d, False)
            End If
            LayoutGroups()
        End Sub

        Private ReadOnly _hiddenPages As New Dictionary(Of BaseDocument, TabPage)
        Private ReadOnly _panelsHooked As New HashSet(Of Control)

        ''' <summary>Takes the tab of a hidden panel out of its group, or puts it back in its place.</summary>
        Private Sub PanelVisibilityChanged(d As BaseDocument, visible As Boolean)
            Dim g As DocumentGroup = GroupOf(d)
            If g Is Nothing Then Return
            If Not visible Then
                Dim tp As TabPage = g.PageOf(d)
                If tp Is Nothing Then Return
                _switching = True
                Try
                    g.Tabs.TabPages.Remove(tp)
                Finally
                    _switching = False
                End Try
                _hiddenPages(d) = tp
            ElseIf _hiddenPages.ContainsKey(d) Then
                Dim tp As TabPage = _hiddenPages(d)
                _hiddenPages.Remove(d)
                Dim idx As Integer = 0
                For Each other As Document In g.Items
                    If other Is d Then Exit For
                    If g.PageOf(other) IsNot Nothing Then idx += 1
                Next
                g.Tabs.TabPages.Insert(idx, tp)
            End If
            LayoutGroups()
        End Sub

        ''' <summary>Sizes the groups' TabControls equally across the host, in the view's orientation.</summary>
        Private Sub LayoutGroups()
            If _updateCount > 0 Then Return
            Dim shown As List(Of DocumentGroup) = DocumentGroups.Where(Function(g) g.Tabs.Parent Is _host AndAlso g.Tabs.TabCount > 0).ToList()
            For Each g As DocumentGroup In DocumentGroups
                g.Tabs.Visible = shown.Contains(g)
            Next
            If shown.Count = 0 Then
                For Each g As DocumentGroup In DocumentGroups
                    g.HeaderStrip.Visible = False
                Next
                Return
            End If
            Dim r As Rectangle = _host.ClientRectangle
            For i As Integer = 0 To shown.Count - 1
                If _orientation = Orientation.Horizontal Then
                    Dim w As Integer = r.Width \ shown.Count
                    shown(i).Tabs.SetBounds(r.Left + i * w, r.Top, If(i = shown.Count - 1, r.Width - i * w, w), r.Height)
                Else
                    Dim h As Integer = r.Height \ shown.Count
                    shown(i).Tabs.SetBounds(r.Left, r.Top + i * h, r.Width, If(i = shown.Count - 1, r.Height - i * h, h))
                End If
            Next
            For Each g As DocumentGroup In DocumentGroups
                ShowHeaderButtons(g)
            Next
            RaiseEvent Layout(Me, EventArgs.Empty)
        End Sub

        Private Sub SetActive(d As BaseDocument)
            If d Is Nothing OrElse d Is _active Then Return
            Dim old As BaseDocument = _active
            _active = d
            If old IsNot Nothing Then RaiseEvent DocumentDeactivated(Me, New DocumentEventArgs(old))
            Dim e As New DocumentEventArgs(d)
            RaiseEvent DocumentActivated(Me, e)
            Manager?.RaiseDocumentActivate(e)
        End Sub

        Friend Function ActivateDoc(d As BaseDocument) As Boolean
            If d Is Nothing OrElse Not Documents.Contains(d) Then Return False
            If d.IsFloating Then
                d.FloatForm.Activate()
                SetActive(d)
                Return True
            End If
            Dim g As DocumentGroup = GroupOf(d)
            Dim tp As TabPage = g?.PageOf(d)
            If tp Is Nothing Then Return False
            _switching = True
            Try
                g.Tabs.SelectedTab = tp
            Finally
                _switching = False
            End Try
            SetActive(d)
            Return True
        End Function

        Friend Function CloseDocument(d As BaseDocument) As Boolean
            If d Is Nothing OrElse Not Documents.Contains(d) Then Return False
            Dim e As New DocumentCancelEventArgs(d)
            RaiseEvent DocumentClosing(Me, e)
            If e.Cancel Then Return False
            Dim c As Control = d.Control
            If d.FloatForm IsNot Nothing Then
                _floating.Remove(d)
                Dim f As Form = d.FloatForm
                d.FloatForm = Nothing
                f.Controls.Clear()
                f.Dispose()
            End If
            Documents.Remove(d)
            If c IsNot Nothing Then
                c.Parent?.Controls.Remove(c)
                Dim re As New ControlReleasingEventArgs(d)
                RaiseEvent ControlReleasing(Me, re)
                If re.DisposeControl AndAlso Not re.KeepControl Then c.Dispose()
            End If
            RaiseEvent DocumentClosed(Me, New DocumentEventArgs(d))
            LayoutGroups()
            Return True
        End Function

        Friend Function FloatDocument(d As BaseDocument) As Boolean
            If d Is Nothing OrElse d.IsFloating OrElse Not Documents.Contains(d) Then Return False
            Dim be As New DocumentCancelEventArgs(d)
            RaiseEvent BeginFloating(Me, be)
            If be.Cancel Then Return False
            Dim g As DocumentGroup = GroupOf(d)
            Dim tp As TabPage = g?.PageOf(d)
            If tp IsNot Nothing Then
                tp.Controls.Clear()
                g.Tabs.TabPages.Remove(tp)
                tp.Dispose()
            End If
            Dim f As New Form()
            f.Text = d.Caption
            f.StartPosition = FormStartPosition.Manual
            f.ShowInTaskbar = False
            f.Size = If(d.FloatSize.IsEmpty, New Size(800, 600), d.FloatSize)
            f.Location = If(d.FloatLocation.IsEmpty, Cursor.Position, d.FloatLocation)
            If d.Control IsNot Nothing Then
                d.Control.Parent?.Controls.Remove(d.Control)
                d.Control.Dock = DockStyle.Fill
                f.Controls.Add(d.Control)
            End If
            d.FloatForm = f
            _floating.Add(d)
            AddHandler f.Activated, Sub(s, e) SetActive(d)
            AddHandler f.FormClosing, Sub(s, e)
                                          ' Closing the window docks the document back.
                                          If d.FloatForm Is f AndAlso e.CloseReason = CloseReason.UserClosing Then
                                              e.Cancel = True
                                              DockDocument(d)
                                          End If
                                      End Sub
            RaiseEvent Floating(Me, New DocumentEventArgs(d))
            f.Show(If(_container IsNot Nothing, _container.FindForm(), Nothing))
            LayoutGroups()
            RaiseEvent EndFloating(Me, New DocumentEventArgs(d))
            Return True
        End Function

        Friend Function DockDocument(d As BaseDocument) As Boolean
            If d Is Nothing OrElse Not d.IsFloating Then Return False
            Dim f As Form = d.FloatForm
            d.FloatLocation = f.Location
            d.FloatSize = f.Size
            d.FloatForm = Nothing
            _floating.Remove(d)
            If d.Control IsNot Nothing Then f.Controls.Remove(d.Control)
            f.Hide()
            f.BeginInvoke(New MethodInvoker(AddressOf f.Dispose))
            PlaceDocument(d)
            ActivateDoc(d)
            RaiseEvent EndDocking(Me, New DocumentEventArgs(d))
            Return True
        End Function

        Friend Function MoveDocument(d As Document, position As Integer) As Boolean
            Dim g As DocumentGroup = GroupOf(d)
            Dim tp As TabPage = g?.PageOf(d)
            If tp Is Nothing Then Return False
            Dim sel As TabPage = g.Tabs.SelectedTab
            _switching = True
            Try
                g.Tabs.TabPages.Remove(tp)
                position = Math.Max(0, Math.Min(position, g.Tabs.TabPages.Count))
                g.Tabs.TabPages.Insert(position, tp)
                g.Items.Remove(d)
                g.Items.Insert(Math.Min(position, g.Items.Count), d)
                If sel IsNot Nothing Then g.Tabs.SelectedTab = sel
            Finally
                _switching = False
            End Try
            Return True
        End Function

        Private Sub MoveToGroup(d As Document, target As DocumentGroup)
            Dim g As DocumentGroup = GroupOf(d)
            If g Is target Then Return
            If g IsNot Nothing Then
                Dim tp As TabPage = g.PageOf(d)
                If tp IsNot Nothing Then
                    tp.Controls.Clear()
                    g.Tabs.TabPages.Remove(tp)
                    tp.Dispose()
                End If
                g.Items.Remove(d)
            End If
            target.Items.Add(d)
            PlaceDocument(d)
        End Sub

        Friend Function NewGroupFor(d As Document, orientation As Orientation) As Boolean
            Dim g As DocumentGroup = GroupOf(d)
            If g Is Nothing Then Return False
            Dim ng As New DocumentGroup()
            DocumentGroups.Insert(DocumentGroups.IndexOf(g) + 1, ng)
            HookGroup(ng)
            _orientation = orientation
            MoveToGroup(d, ng)
            LayoutGroups()
            Return True
        End Function

        Friend Function MoveToNeighbour(d As Document, [next] As Boolean) As Boolean
            Dim g As DocumentGroup = GroupOf(d)
            If g Is Nothing Then Return False
            Dim i As Integer = DocumentGroups.IndexOf(g) + If([next], 1, -1)
            If i < 0 OrElse i >= DocumentGroups.Count Then Return False
            MoveToGroup(d, DocumentGroups(i))
            LayoutGroups()
            Return True
        End Function

        ''' <summary>Puts every docked document back into the first group, in the order of Documents.</summary>
        Friend Sub ResetLayout()
            If DocumentGroups.Count = 0 Then Return
            Dim first As DocumentGroup = DocumentGroups(0)
            For Each d As BaseDocument In Documents
                Dim td As Document = TryCast(d, Document)
                If td IsNot Nothing AndAlso Not d.IsFloating Then MoveToGroup(td, first)
            Next
            For Each g As DocumentGroup In DocumentGroups.ToArray()
                If g IsNot first AndAlso g.Items.Count = 0 Then
                    DocumentGroups.Remove(g)
                    _host.Controls.Remove(g.Tabs)
                End If
            Next
            _orientation = Orientation.Horizontal
            LayoutGroups()
        End Sub

        ''' <summary>The tab's context menu: close, close others, float, and new tab groups.</summary>
        Friend Sub ShowDocumentMenu(d As BaseDocument, screenPt As Point)
            Dim menu As New DevExpress.XtraBars.Docking2010.Customization.BaseViewControllerMenu()
            If d IsNot Nothing Then
                If d.Allows(d.Properties.AllowClose) Then menu.Items.Add(New DXMenuItem("Close", Sub(s, e) CloseDocument(d)))
                menu.Items.Add(New DXMenuItem("Close All But This", Sub(s, e) Controller.CloseAllButThis(d)))
                If d.Allows(d.Properties.AllowFloat) Then menu.Items.Add(New DXMenuItem("Float", Sub(s, e) FloatDocument(d)) With {.BeginGroup = True})
                Dim td As Document = TryCast(d, Document)
                If td IsNot Nothing Then
                    menu.Items.Add(New DXMenuItem("New Horizontal Tab Group", Sub(s, e) NewGroupFor(td, Orientation.Vertical)) With {.BeginGroup = True})
                    menu.Items.Add(New DXMenuItem("New Vertical Tab Group", Sub(s, e) NewGroupFor(td, Orientation.Horizontal)))
                End If
            End If
            Dim hit As Object = If(d IsNot Nothing, CObj(New DocumentInfo()), CObj(New DocumentGroupInfo()))
            Dim e2 As New PopupMenuShowingEventArgs(menu, New BaseViewHitInfo(hit), d)
            RaiseEvent PopupMenuShowing(Me, e2)
            If e2.Cancel OrElse menu.Items.Count = 0 OrElse _container Is Nothing Then Return
            menu.ShowPopup(_container, _container.PointToClient(screenPt))
        End Sub

        Friend Sub ShowMenuAt(containerPt As Point)
            If _container Is Nothing Then Return
            Dim screenPt As Point = _container.PointToScreen(containerPt)
            For Each g As DocumentGroup In DocumentGroups
                If Not g.Tabs.Visible OrElse g.Tabs.Parent Is Nothing Then Continue For
                Dim d As BaseDocument = TabAt(g.Tabs, g.Tabs.PointToClient(screenPt))
                If d IsNot Nothing Then
                    ShowDocumentMenu(d, screenPt)
                    Return
                End If
            Next
            ShowDocumentMenu(ActiveDocument, screenPt)
        End Sub

        Friend Sub RaiseCustomHeaderButtonClick(e As CustomHeaderButtonEventArgs)
            RaiseEvent CustomHeaderButtonClick(Me, e)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _host.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Customization

    ''' <summary>The context menu of a document view.</summary>
    Public Class BaseViewControllerMenu
        Inherits DXPopupMenu
    End Class

End Namespace
