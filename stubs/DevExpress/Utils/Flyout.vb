' Stand-in for the flyout classes of DevExpress.Utils: FlyoutPanel (a panel that pops up in a
' borderless tool window next to its owner control, plain or with a beak), FlyoutPanelControl,
' the option classes, FlyoutPanelToolForm, FlyoutPanelBeakForm, BeakFormViewInfo and the beak
' layout strategies that the program's own beak form overrides.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Win

Namespace DevExpress.Utils

    Public Class FlyoutPanelOptions
        Public Property AnchorType As PopupToolWindowAnchor = PopupToolWindowAnchor.Top
        Public Property AnimationType As PopupToolWindowAnimation = PopupToolWindowAnimation.Slide
        Public Property CloseOnOuterClick As Boolean
        ''' <summary>
        ''' Nothing in this stub reads this flag, so the panel stays open when its owner is hidden.
        ''' In DevExpress, True hides the flyout along with its owner.
        ''' </summary>
        Public Property CloseOnHidingOwner As Boolean = True
        Public Property HorzIndent As Integer
        Public Property VertIndent As Integer
        Public Property Location As Point
    End Class

    Public Class BeakFlyoutPanelOptions
        Inherits FlyoutPanelOptions

        Public Sub New()
            CloseOnOuterClick = True
        End Sub

        Public Property BeakLocation As BeakPanelBeakLocation = BeakPanelBeakLocation.Default
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property Opacity As Double = 1.0
        Public Property Offset As Integer
    End Class

    Public Class FlyoutPanelButtonOptions
        Public Property ShowButtonPanel As Boolean
        Public Property ButtonPanelHeight As Integer = 30
        Public Property ButtonPanelLocation As Integer
        Public Property ButtonPanelContentAlignment As ContentAlignment = ContentAlignment.MiddleRight
        Public ReadOnly Property Buttons As New DevExpress.XtraEditors.ButtonPanel.BaseButtonCollection()
    End Class

    ''' <summary>The tool window a flyout is shown in, with the form that shows it.</summary>
    Public Class ToolFormObjectInfo
        Public Sub New(form As FlyoutPanelToolForm)
            Me.Form = form
        End Sub
        Public ReadOnly Property Form As FlyoutPanelToolForm
    End Class

    Public Delegate Sub FlyoutPanelEventHandler(sender As Object, e As FlyoutPanelEventArgs)

    ''' <summary>A borderless top-most window that holds a flyout panel while it is shown.</summary>
    Public Class FlyoutPanelToolForm
        Inherits Form

        Private ReadOnly _ownerControl As Control
        Private ReadOnly _flyout As FlyoutPanel
        Private ReadOnly _options As FlyoutPanelOptions
        Protected HotPoint As Point

        Public Sub New(owner As Control, flyoutPanel As FlyoutPanel, options As FlyoutPanelOptions)
            _ownerControl = owner
            _flyout = flyoutPanel
            _options = options
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
            TopMost = True
            KeyPreview = True
        End Sub

        Public ReadOnly Property OwnerControl As Control
            Get
                Return _ownerControl
            End Get
        End Property

        Public ReadOnly Property FlyoutPanel As FlyoutPanel
            Get
                Return _flyout
            End Get
        End Property

        Public ReadOnly Property Options As FlyoutPanelOptions
            Get
                Return _options
            End Get
        End Property

        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>Whether the owner's form gets the focus back when this window hides.</summary>
        Protected Overridable ReadOnly Property ActivateOwnerFormBeforeHide As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>The panel's area inside this window.</summary>
        Protected Overridable Function GetContentBounds(panelSize As Size) As Rectangle
            Return New Rectangle(Point.Empty, panelSize)
        End Function

        ''' <summary>The window size that holds a panel of the given size.</summary>
        Protected Overridable Function GetFormSize(panelSize As Size) As Size
            Return panelSize
        End Function

        Friend Sub HostPanel()
            Dim size As Size = _flyout.Size
            Me.Size = GetFormSize(size)
            Controls.Add(_flyout)
            _flyout.Bounds = GetContentBounds(size)
            _flyout.Visible = True
        End Sub

        ''' <summary>Fits the window to the panel's current size and puts it where it belongs.</summary>
        Public Overridable Sub UpdateLocation()
            Dim size As Size = _flyout.Size
            Me.Size = GetFormSize(size)
            _flyout.Bounds = GetContentBounds(size)
            Location = CalcLocation()
        End Sub

        ''' <summary>The screen location from the options' anchor and the owner control.</summary>
        Protected Overridable Function CalcLocation() As Point
            Dim owner As Rectangle = OwnerScreenBounds()
            Dim s As Size = Me.Size
            Dim h As Integer = _options.HorzIndent, v As Integer = _options.VertIndent
            Select Case _options.AnchorType
                Case PopupToolWindowAnchor.Left : Return New Point(owner.Left + h, owner.Top + (owner.Height - s.Height) \ 2 + v)
                Case PopupToolWindowAnchor.Right : Return New Point(owner.Right - s.Width - h, owner.Top + (owner.Height - s.Height) \ 2 + v)
                Case PopupToolWindowAnchor.Top : Return New Point(owner.Left + (owner.Width - s.Width) \ 2 + h, owner.Top + v)
                Case PopupToolWindowAnchor.Bottom : Return New Point(owner.Left + (owner.Width - s.Width) \ 2 + h, owner.Bottom - s.Height - v)
                Case PopupToolWindowAnchor.TopLeft : Return New Point(owner.Left + h, owner.Top + v)
                Case PopupToolWindowAnchor.TopRight : Return New Point(owner.Right - s.Width - h, owner.Top + v)
                Case PopupToolWindowAnchor.BottomLeft : Return New Point(owner.Left + h, owner.Bottom - s.Height - v)
                Case PopupToolWindowAnchor.BottomRight : Return New Point(owner.Right - s.Width - h, owner.Bottom - s.Height - v)
                Case PopupToolWindowAnchor.BottomCenter : Return New Point(owner.Left + (owner.Width - s.Width) \ 2 + h, owner.Bottom + v)
                Case PopupToolWindowAnchor.Center : Return New Point(owner.Left + (owner.Width - s.Width) \ 2 + h, owner.Top + (owner.Height - s.Height) \ 2 + v)
                Case Else
                    If _ownerControl IsNot Nothing Then Return _ownerControl.PointToScreen(_options.Location)
                    Return _options.Location
            End Select
        End Function

        Protected Friend Function OwnerScreenBounds() As Rectangle
            If _ownerControl IsNot Nothing AndAlso Not _ownerControl.IsDisposed Then
                Return _ownerControl.RectangleToScreen(_ownerControl.ClientRectangle)
            End If
            Return Screen.PrimaryScreen.WorkingArea
        End Function

        Friend Sub CloseHost()
            If ActivateOwnerFormBeforeHide AndAlso _ownerControl IsNot Nothing AndAlso Not _ownerControl.IsDisposed Then
                Dim f As Form = _ownerControl.FindForm()
                If f IsNot Nothing AndAlso f.Visible Then f.Activate()
            End If
            Controls.Remove(_flyout)
            Close()
            Dispose()
        End Sub
    End Class

    ''' <summary>Places a beak form relative to the point its beak points at.</summary>
    Public MustInherit Class BeakFormLayoutStrategyBase
        Protected Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
            Me.BeakSize = beakSize
            Me.BeakForm = beakForm
        End Sub

        Public ReadOnly Property BeakSize As Size
        Public ReadOnly Property BeakForm As FlyoutPanelBeakForm

        ''' <summary>Offset from the hot point to the window's top-left corner.</summary>
        Public MustOverride Function CalcHotPointOffsets(pt As Point) As Point
    End Class

    ''' <summary>Beak on the left: the window lies to the right of the point.</summary>
    Public Class BeakFormLeftLayoutStrategy
        Inherits BeakFormLayoutStrategyBase
        Public Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
            MyBase.New(beakSize, beakForm)
        End Sub
        Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
            Return New Point(0, -BeakForm.Height \ 2)
        End Function
    End Class

    ''' <summary>Beak on the right: the window lies to the left of the point.</summary>
    Public Class BeakFormRightLayoutStrategy
        Inherits BeakFormLayoutStrategyBase
        Public Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
            MyBase.New(beakSize, beakForm)
        End Sub
        Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
            Return New Point(-BeakForm.Width, -BeakForm.Height \ 2)
        End Function
    End Class

    ''' <summary>Beak on top: the window lies below the point.</summary>
    Public Class BeakFormTopLayoutStrategy
        Inherits BeakFormLayoutStrategyBase
        Public Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
            MyBase.New(beakSize, beakForm)
        End Sub
        Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
            Return New Point(-BeakForm.Width \ 2, 0)
        End Function
    End Class

    ''' <summary>Beak at the bottom: the window lies above the point.</summary>
    Public Class BeakFormBottomLayoutStrategy
        Inherits BeakFormLayoutStrategyBase
        Public Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
            MyBase.New(beakSize, beakForm)
        End Sub
        Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
            Return New Point(-BeakForm.Width \ 2, -BeakForm.Height)
        End Function
    End Class

    ''' <summary>Works out on which side the beak goes and where the window lies.</summary>
    Public Class BeakFormViewInfo
        Public Sub New(beakForm As FlyoutPanelBeakForm)
            Me.BeakForm = beakForm
        End Sub

        Public ReadOnly Property BeakForm As FlyoutPanelBeakForm

        Public Overridable ReadOnly Property BeakSize As Size
            Get
                Return New Size(16, 8)
            End Get
        End Property

        ''' <summary>The side the beak is on: the option's side, or for Auto/Default/Center the top
        ''' when the window fits below its owner on screen, else the bottom.</summary>
        Public Function GetRealBeakLocation() As BeakPanelBeakLocation
            Dim loc As BeakPanelBeakLocation = BeakForm.BeakOptions.BeakLocation
            Select Case loc
                Case BeakPanelBeakLocation.Left, BeakPanelBeakLocation.Right, BeakPanelBeakLocation.Top, BeakPanelBeakLocation.Bottom
                    Return loc
            End Select
            Dim owner As Rectangle = BeakForm.OwnerScreenBounds()
            Dim area As Rectangle = Screen.FromRectangle(owner).WorkingArea
            If owner.Bottom + BeakForm.Height <= area.Bottom Then Return BeakPanelBeakLocation.Top
            Return BeakPanelBeakLocation.Bottom
        End Function

        Public Overridable Function GetLayoutStrategy() As BeakFormLayoutStrategyBase
            Select Case GetRealBeakLocation()
                Case BeakPanelBeakLocation.Left : Return New BeakFormLeftLayoutStrategy(BeakSize, BeakForm)
                Case BeakPanelBeakLocation.Right : Return New BeakFormRightLayoutStrategy(BeakSize, BeakForm)
                Case BeakPanelBeakLocation.Bottom : Return New BeakFormBottomLayoutStrategy(BeakSize, BeakForm)
                Case Else : Return New BeakFormTopLayoutStrategy(BeakSize, BeakForm)
            End Select
        End Function

        Protected Overridable Function CalcHotPointOffsets(pt As Point) As Point
            Return GetLayoutStrategy().CalcHotPointOffsets(pt)
        End Function

        Friend Function CalcLocation(hotPoint As Point) As Point
            Dim off As Point = CalcHotPointOffsets(hotPoint)
            Return New Point(hotPoint.X + off.X, hotPoint.Y + off.Y)
        End Function
    End Class

    ''' <summary>A flyout window with a beak that points at its owner.</summary>
    Public Class FlyoutPanelBeakForm
        Inherits FlyoutPanelToolForm

        Private _viewInfo As BeakFormViewInfo
        Private _explicitPoint As Point?

        Public Sub New(owner As Control, flyoutPanel As FlyoutPanel, options As FlyoutPanelOptions)
            MyBase.New(owner, flyoutPanel, options)
            Dim bo As BeakFlyoutPanelOptions = TryCast(options, BeakFlyoutPanelOptions)
            BeakOptions = If(bo, New BeakFlyoutPanelOptions())
            BackColor = If(BeakOptions.BackColor.IsEmpty, SystemColors.Control, BeakOptions.BackColor)
            If BeakOptions.Opacity > 0 AndAlso BeakOptions.Opacity < 1 Then Opacity = BeakOptions.Opacity
        End Sub

        Public ReadOnly Property BeakOptions As BeakFlyoutPanelOptions

        Public ReadOnly Property ViewInfo As BeakFormViewInfo
            Get
                If _viewInfo Is Nothing Then _viewInfo = CreateViewInfo()
                Return _viewInfo
            End Get
        End Property

        Protected Overridable Function CreateViewInfo() As BeakFormViewInfo
            Return New BeakFormViewInfo(Me)
        End Function

        ''' <summary>The screen point the beak points at.</summary>
        Public ReadOnly Property HotPointOnScreen As Point
            Get
                If _explicitPoint.HasValue Then Return _explicitPoint.Value
                Dim owner As Rectangle = OwnerScreenBounds()
                Select Case StoredSide()
                    Case BeakPanelBeakLocation.Left : Return New Point(owner.Right, owner.Top + owner.Height \ 2)
                    Case BeakPanelBeakLocation.Right : Return New Point(owner.Left, owner.Top + owner.Height \ 2)
                    Case BeakPanelBeakLocation.Bottom : Return New Point(owner.Left + owner.Width \ 2, owner.Top)
                    Case Else : Return New Point(owner.Left + owner.Width \ 2, owner.Bottom)
                End Select
            End Get
        End Property

        Private Function StoredSide() As BeakPanelBeakLocation
            Return ViewInfo.GetRealBeakLocation()
        End Function

        Friend Sub SetHotPoint(pt As Point?)
            _explicitPoint = pt
        End Sub

        Protected Overrides Function GetFormSize(panelSize As Size) As Size
            Dim b As Size = ViewInfo.BeakSize
            Select Case StoredSide()
                Case BeakPanelBeakLocation.Left, BeakPanelBeakLocation.Right : Return New Size(panelSize.Width + b.Height + 2, panelSize.Height + 2)
                Case Else : Return New Size(panelSize.Width + 2, panelSize.Height + b.Height + 2)
            End Select
        End Function

        Protected Overrides Function GetContentBounds(panelSize As Size) As Rectangle
            Dim b As Size = ViewInfo.BeakSize
            Select Case StoredSide()
                Case BeakPanelBeakLocation.Left : Return New Rectangle(New Point(b.Height + 1, 1), panelSize)
                Case BeakPanelBeakLocation.Top : Return New Rectangle(New Point(1, b.Height + 1), panelSize)
                Case Else : Return New Rectangle(New Point(1, 1), panelSize)
            End Select
        End Function

        Protected Overrides Function CalcLocation() As Point
            Return ViewInfo.CalcLocation(HotPointOnScreen)
        End Function

        Public Overrides Sub UpdateLocation()
            MyBase.UpdateLocation()
            Region = New Region(BodyPath())
            Invalidate()
        End Sub

        ''' <summary>The outline: the content rectangle plus the beak triangle on its side.</summary>
        Private Function BodyPath() As GraphicsPath
            Dim b As Size = ViewInfo.BeakSize
            Dim w As Integer = Width, h As Integer = Height
            Dim path As New GraphicsPath()
            Select Case StoredSide()
                Case BeakPanelBeakLocation.Left
                    path.AddRectangle(New Rectangle(b.Height, 0, w - b.Height, h))
                    path.AddPolygon({New Point(b.Height, h \ 2 - b.Width \ 2), New Point(0, h \ 2), New Point(b.Height, h \ 2 + b.Width \ 2)})
                Case BeakPanelBeakLocation.Right
                    path.AddRectangle(New Rectangle(0, 0, w - b.Height, h))
                    path.AddPolygon({New Point(w - b.Height, h \ 2 - b.Width \ 2), New Point(w, h \ 2), New Point(w - b.Height, h \ 2 + b.Width \ 2)})
                Case BeakPanelBeakLocation.Bottom
                    path.AddRectangle(New Rectangle(0, 0, w, h - b.Height))
                    path.AddPolygon({New Point(w \ 2 - b.Width \ 2, h - b.Height), New Point(w \ 2, h), New Point(w \ 2 + b.Width \ 2, h - b.Height)})
                Case Else
                    path.AddRectangle(New Rectangle(0, b.Height, w, h - b.Height))
                    path.AddPolygon({New Point(w \ 2 - b.Width \ 2, b.Height), New Point(w \ 2, 0), New Point(w \ 2 + b.Width \ 2, b.Height)})
            End Select
            path.FillMode = FillMode.Winding
            Return path
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If BeakOptions.BorderColor.IsEmpty Then Return
            Dim b As Size = ViewInfo.BeakSize
            Dim r As Rectangle = GetContentBounds(FlyoutPanel.Size)
            r.Inflate(1, 1)
            Using p As New Pen(BeakOptions.BorderColor)
                e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub
    End Class

    ''' <summary>A panel that pops up next to its owner control, with or without a beak.</summary>
    <Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design")>
    Public Class FlyoutPanel
        Inherits Panel
        Implements ISupportInitialize

        Public Event Showing As FlyoutPanelEventHandler
        Public Event Shown As FlyoutPanelEventHandler
        Public Event Hiding As FlyoutPanelEventHandler
        Public Event Hidden As FlyoutPanelEventHandler
        Public Event BeforeShow As EventHandler
        ''' <summary>
        ''' This stub never raises ButtonClick or draws a button panel, whatever OptionsButtonPanel
        ''' says. In DevExpress, ShowButtonPanel shows the buttons, and clicking them raises this
        ''' event.
        ''' </summary>
        Public Event ButtonClick As EventHandler

        Private _ownerControl As Control
        Private _form As FlyoutPanelToolForm
        Private _homeParent As Control
        Private _homeBounds As Rectangle
        Private _initializing As Boolean
        Private _moving As Boolean
        Private _filter As OuterClickFilter

        Public Sub New()
            Visible = False
            AddHandler Appearance.Changed, Sub(s, e) ApplyAppearance()
        End Sub

        Public ReadOnly Property Options As New FlyoutPanelOptions()
        Public ReadOnly Property OptionsBeakPanel As New BeakFlyoutPanelOptions()
        Public ReadOnly Property OptionsButtonPanel As New FlyoutPanelButtonOptions()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel(Me)
        ''' <summary>
        ''' Neither AnimationRate nor Options.AnimationType is read anywhere in this stub, so every
        ''' show and hide happens at once.
        ''' </summary>
        Public Property AnimationRate As Integer = 40

        Public Property OwnerControl As Control
            Get
                Return _ownerControl
            End Get
            Set(value As Control)
                _ownerControl = value
            End Set
        End Property

        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return _form IsNot Nothing
            End Get
        End Property

        Private Sub ApplyAppearance()
            If Appearance.Options.UseBackColor Then BackColor = Appearance.BackColor
            If Appearance.Options.UseForeColor Then ForeColor = Appearance.ForeColor
            If Appearance.Options.UseFont Then Font = Appearance.Font
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            ' Outside its popup window the panel stays hidden in the parent it was put in.
            If Not _moving AndAlso Not IsPopupOpen Then Visible = False
        End Sub

        ''' <summary>The window the panel is shown in now (Form is Nothing while hidden).</summary>
        Protected Function GetCurrentObjectInfo() As ToolFormObjectInfo
            Return New ToolFormObjectInfo(_form)
        End Function

        Protected Overridable Function CreateFlyoutPanelToolFormInstance(owner As Control, content As FlyoutPanel, options As FlyoutPanelOptions) As FlyoutPanelToolForm
            Return New FlyoutPanelToolForm(owner, content, options)
        End Function

        Protected Overridable Function CreateFlyoutPanelBeakFormInstance(owner As Control, content As FlyoutPanel, beakOptions As BeakFlyoutPanelOptions) As FlyoutPanelToolForm
            Return New FlyoutPanelBeakForm(owner, content, beakOptions)
        End Function

        Public Sub ShowPopup()
            ShowPopup(False)
        End Sub

        ''' <summary>Shows the panel at its owner as the options' anchor says.</summary>
        Public Sub ShowPopup(immediate As Boolean)
            ' The immediate argument is ignored, and the window appears at once with no animation.
            ' In DevExpress, the panel slides or fades in as Options.AnimationType says unless
            ' immediate is True.
            If IsPopupOpen Then Return
            OpenIn(CreateFlyoutPanelToolFormInstance(OwnerOrParent(), Me, Options), Options.CloseOnOuterClick, Nothing)
        End Sub

        Public Sub ShowBeakForm()
            ShowBeakForm(False)
        End Sub

        ''' <summary>Shows the panel in a beak window pointing at its owner.</summary>
        Public Sub ShowBeakForm(immediate As Boolean)
            ' As in ShowPopup, immediate is ignored here and the beak window appears without
            ' animation, unlike DevExpress.
            If IsPopupOpen Then Return
            OpenIn(CreateFlyoutPanelBeakFormInstance(OwnerOrParent(), Me, OptionsBeakPanel), OptionsBeakPanel.CloseOnOuterClick, Nothing)
        End Sub

        ''' <summary>Shows the panel in a beak window pointing at a screen point.</summary>
        Public Sub ShowBeakForm(location As Point, Optional immediate As Boolean = False)
            If IsPopupOpen Then Return
            OpenIn(CreateFlyoutPanelBeakFormInstance(OwnerOrParent(), Me, OptionsBeakPanel), OptionsBeakPanel.CloseOnOuterClick, location)
        End Sub

        Public Sub HidePopup()
            HidePopup(False)
        End Sub

        Public Sub HidePopup(immediate As Boolean)
            ' The immediate argument is ignored and the window closes at once. In DevExpress, the
            ' panel animates out unless immediate is True.
            CloseForm()
        End Sub

        Public Sub HideBeakForm()
            HideBeakForm(False)
        End Sub

        Public Sub HideBeakForm(immediate As Boolean)
            CloseForm()
        End Sub

        Private Function OwnerOrParent() As Control
            If _ownerControl IsNot Nothing Then Return _ownerControl
            If Parent IsNot Nothing Then Return Parent
            Return Nothing
        End Function

        Private Sub OpenIn(form As FlyoutPanelToolForm, closeOnOuterClick As Boolean, location As Point?)
            Dim showing As New FlyoutPanelEventArgs()
            RaiseEvent Showing(Me, showing)
            If showing.Cancel Then
                form.Dispose()
                Return
            End If
            RaiseEvent BeforeShow(Me, EventArgs.Empty)
            _homeParent = Parent
            _homeBounds = Bounds
            _form = form
            Dim bf As FlyoutPanelBeakForm = TryCast(form, FlyoutPanelBeakForm)
            If bf IsNot Nothing Then bf.SetHotPoint(location)
            _moving = True
            Try
                If _homeParent IsNot Nothing Then _homeParent.Controls.Remove(Me)
                form.HostPanel()
            Finally
                _moving = False
            End Try
            form.UpdateLocation()
            Dim ownerForm As Form = If(_ownerControl IsNot Nothing, _ownerControl.FindForm(), Nothing)
            If ownerForm IsNot Nothing AndAlso ownerForm IsNot form Then form.Show(ownerForm) Else form.Show()
            If closeOnOuterClick Then
                _filter = New OuterClickFilter(Me)
                Application.AddMessageFilter(_filter)
            End If
            RaiseEvent Shown(Me, New FlyoutPanelEventArgs())
        End Sub

        Private Sub CloseForm()
            If _form Is Nothing Then Return
            Dim hiding As New FlyoutPanelEventArgs()
            RaiseEvent Hiding(Me, hiding)
            If hiding.Cancel Then Return
            If _filter IsNot Nothing Then
                Application.RemoveMessageFilter(_filter)
                _filter = Nothing
            End If
            Dim f As FlyoutPanelToolForm = _form
            _form = Nothing
            _moving = True
            Try
                f.CloseHost()
                Visible = False
                Bounds = _homeBounds
                If _homeParent IsNot Nothing AndAlso Not _homeParent.IsDisposed Then _homeParent.Controls.Add(Me)
            Finally
                _moving = False
            End Try
            RaiseEvent Hidden(Me, New FlyoutPanelEventArgs())
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If _form IsNot Nothing AndAlso Not _moving Then _form.UpdateLocation()
        End Sub

        Friend Function ContainsScreenPoint(pt As Point) As Boolean
            Return _form IsNot Nothing AndAlso _form.Bounds.Contains(pt)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _form IsNot Nothing Then
                If _filter IsNot Nothing Then Application.RemoveMessageFilter(_filter)
                _filter = Nothing
                Dim f As FlyoutPanelToolForm = _form
                _form = Nothing
                f.Controls.Remove(Me)
                f.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Hides the flyout when a mouse button goes down outside its window.</summary>
        Private Class OuterClickFilter
            Implements IMessageFilter
            Private ReadOnly _panel As FlyoutPanel
            Public Sub New(panel As FlyoutPanel)
                _panel = panel
            End Sub
            Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
                Const WM_LBUTTONDOWN As Integer = &H201, WM_RBUTTONDOWN As Integer = &H204, WM_NCLBUTTONDOWN As Integer = &HA1
                If m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_RBUTTONDOWN OrElse m.Msg = WM_NCLBUTTONDOWN Then
                    If Not _panel.ContainsScreenPoint(Control.MousePosition) Then
                        _panel.BeginInvoke(New MethodInvoker(AddressOf _panel.HidePopup))
                    End If
                End If
                Return False
            End Function
        End Class
    End Class

    ''' <summary>The content panel of a FlyoutPanel.</summary>
    Public Class FlyoutPanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public Sub New()
            AddHandler Appearance.Changed, Sub(s, e) ApplyAppearance()
        End Sub

        Public Property FlyoutPanel As FlyoutPanel
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel(Me)

        Private Sub ApplyAppearance()
            If Appearance.Options.UseBackColor Then BackColor = Appearance.BackColor
            If Appearance.Options.UseForeColor Then ForeColor = Appearance.ForeColor
            If Appearance.Options.UseFont Then Font = Appearance.Font
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
