' Shows an AFTTipUC in a beaked flyout that opens and closes on mouse hover. Entering the owner,
' any included control, the flyout or the tip's child controls starts ShowDelay and resets
' HideDelay, and leaving does the reverse. A timer polls the two stopwatches, showing the flyout
' after 500 ms of hover and hiding it after 500 ms away, or after 1500 ms once the beak has
' flipped sides. When a section expands or collapses, ExpanderChange resizes the flyout and
' re-shows the beak form if its real location changed.
Imports DevExpress.Utils

Imports DevExpress.XtraEditors

Imports System.Diagnostics
Public Class AFTTooltipFlyout
    Inherits AFTFlyoutPanelBeakLocked

    Private WithEvents CursorTimer As Timer
    Private ShowDelay, HideDelay As Stopwatch
    Private AddDelayToClose As Boolean
    Private WithEvents InternalTipUC As AFTTipUC
    Private HookedOwner As Control
    ''' <summary>
    ''' A copy of the caller's list, kept so TipDisposed unhooks exactly the controls that were
    ''' hooked.
    ''' </summary>
    Private IncludedControls As List(Of Control)

    ''' <summary>
    ''' The only way to build the flyout, since the constructor is private.
    ''' </summary>
    Public Shared Function CreateFlyoutTip(OwnerControl As Control, ParentControl As Control, Data As AFTTipData, Optional IncludeControls As List(Of Control) = Nothing, Optional BeakLocation As BeakPanelBeakLocation = BeakPanelBeakLocation.Top, Optional Opacity As Double = 1, Optional Width As Integer = 250) As AFTTooltipFlyout
        Return New AFTTooltipFlyout(OwnerControl, ParentControl, Data, IncludeControls, BeakLocation, Opacity, Width)
    End Function

    Private Sub New(OwnerControl As Control, ParentControl As Control, Data As AFTTipData, Optional IncludeControls As List(Of Control) = Nothing, Optional BeakLocation As BeakPanelBeakLocation = BeakPanelBeakLocation.Top, Optional Opacity As Double = 1, Optional Width As Integer = 250)

        Me.OwnerControl = OwnerControl
        Me.Parent = ParentControl
        Me.InternalTipUC = New AFTTipUC(Data, Width)
        Me.Controls.Add(InternalTipUC)
        Me.AddDelayToClose = False


        Me.HookedOwner = Me.OwnerControl
        ' The owner and included controls get named handlers so TipDisposed can remove them; the
        ' lambdas attach only to the flyout and its own children.
        AddHandler Me.OwnerControl.MouseEnter, AddressOf OwnerEnter
        AddHandler Me.MouseEnter, Sub() Show1()
        AddHandler Me.OwnerControl.MouseLeave, AddressOf OwnerLeave
        AddHandler Me.MouseLeave, Sub() Hide1()
        StartTimers()
        SetVisualStyle(Opacity, BeakLocation)
        ExpanderChange(True)
        Me.Parent.Controls.Add(Me)
        If Not IncludeControls Is Nothing Then
            Me.IncludedControls = New List(Of Control)(IncludeControls)
            For Each con As Control In IncludeControls
                AddHandler con.MouseEnter, AddressOf OwnerEnter
                AddHandler con.MouseLeave, AddressOf OwnerLeave
            Next
        End If
        AddHandler Me.Disposed, AddressOf TipDisposed

        ' Hooks the title, the short description and the section controls, then each section's
        ' header and description, so hovering anywhere on the tip counts as inside; only controls
        ' present at this point are hooked.
        For Each con As Control In InternalTipUC.Controls
            AddHandler con.MouseEnter, Sub() Show1()
            AddHandler con.MouseLeave, Sub() Hide1()
        Next
        For Each expander As AFTTipUC.AFTTipExpand In InternalTipUC.Expanders
            For Each con As Control In expander.Controls
                AddHandler con.MouseEnter, Sub() Show1()
                AddHandler con.MouseLeave, Sub() Hide1()
            Next
        Next
        AddHandler InternalTipUC.ExpandChanging, Sub() ExpanderChange()
        AddHandler Me.BeforeShow, Sub() TipShown()
    End Sub
    Private Sub ExpanderChange(Optional init As Boolean = False)
        Dim PreBeakLocation As BeakPanelBeakLocation
        ' Reads the beak's real side before resizing; if neither lookup finds a shown form, both
        ' locations keep the enum default and compare equal.
        Dim Origin As ToolFormObjectInfo = Me.GetCurrentObjectInfo
        If Not Origin.Form Is Nothing Then PreBeakLocation = DirectCast(Origin.Form, FlyoutPanelBeakForm).ViewInfo.GetRealBeakLocation
        Me.Height = InternalTipUC.GetHeight
        Dim Origin2 As ToolFormObjectInfo = Me.GetCurrentObjectInfo
        Dim PostBeakLocation As BeakPanelBeakLocation
        If Not Origin2.Form Is Nothing Then
            PostBeakLocation = DirectCast(Origin2.Form, FlyoutPanelBeakForm).ViewInfo.GetRealBeakLocation
            DirectCast(Origin2.Form, FlyoutPanelBeakForm).UpdateLocation()
        End If
        ' A changed side outside initialization hides and re-shows the beak form and lengthens the
        ' next automatic close to 1500 ms.
        If Not PostBeakLocation = PreBeakLocation AndAlso Not init Then

            HideBeakForm(True)
            ShowBeakForm(True)
            AddDelayToClose = True
        End If
    End Sub

    Private Sub TipShown()
        ' Called on BeforeShow with init True, so resizing while the flyout is showing never
        ' triggers a hide and re-show.
        ExpanderChange(True)
    End Sub

    Private Sub OwnerEnter(sender As Object, e As EventArgs)
        Show1()
    End Sub

    Private Sub OwnerLeave(sender As Object, e As EventArgs)
        Hide1()
    End Sub

    ''' <summary>
    ''' Stops the timer and detaches from the owner and included controls, so their mouse events no
    ''' longer call into the disposed flyout.
    ''' </summary>
    Private Sub TipDisposed(sender As Object, e As EventArgs)
        If CursorTimer IsNot Nothing Then
            CursorTimer.Stop()
            CursorTimer.Dispose()
        End If
        If HookedOwner IsNot Nothing Then
            RemoveHandler HookedOwner.MouseEnter, AddressOf OwnerEnter
            RemoveHandler HookedOwner.MouseLeave, AddressOf OwnerLeave
        End If
        If IncludedControls IsNot Nothing Then
            For Each con As Control In IncludedControls
                RemoveHandler con.MouseEnter, AddressOf OwnerEnter
                RemoveHandler con.MouseLeave, AddressOf OwnerLeave
            Next
        End If
    End Sub

    Private Sub StartTimers()
        ' The timer runs for the flyout's whole life at its default interval, and the stopwatches
        ' start stopped, so nothing shows until the cursor enters.
        CursorTimer = New Timer
        CursorTimer.Start()
        ShowDelay = New Stopwatch
        HideDelay = New Stopwatch
    End Sub

    Private Sub SetVisualStyle(Opacity As Double, BeakLocation As BeakPanelBeakLocation)
        Me.Width = InternalTipUC.Width
        Me.OptionsBeakPanel.Opacity = Opacity
        Me.OptionsBeakPanel.BeakLocation = BeakLocation
        Me.OptionsBeakPanel.BorderColor = Drawing.Color.Gray
        Me.OptionsBeakPanel.BackColor = Drawing.Color.White
        ' Clicks outside the flyout do not close it; closing is left to the hover timer.
        Me.OptionsBeakPanel.CloseOnOuterClick = False
    End Sub

    Private Sub CursorTimer_Tick() Handles CursorTimer.Tick
        ' Example: the cursor enters the owner at 0 ms, so the first tick past 500 ms shows the
        ' flyout. Leaving at 2000 ms hides it on the first tick past 2500 ms, or past 3500 ms when
        ' AddDelayToClose is set.
        If Not Me.Visible AndAlso ShowDelay.ElapsedMilliseconds > 500 Then
            ShowBeakForm()
        ElseIf Me.Visible AndAlso ((Not AddDelayToClose AndAlso HideDelay.ElapsedMilliseconds > 500) OrElse
                (AddDelayToClose AndAlso HideDelay.ElapsedMilliseconds > 1500)) Then
            HideBeakForm()
            ' The longer delay applies to one close only.
            AddDelayToClose = False
        End If
    End Sub

    Private Sub Show1()
        ' Start does not restart a running stopwatch, so moving between hooked controls keeps the
        ' accumulated time, while Reset stops and zeroes the other stopwatch.
        ShowDelay.Start()
        HideDelay.Reset()
    End Sub

    Private Sub Hide1()
        HideDelay.Start()
        ShowDelay.Reset()
    End Sub
End Class
