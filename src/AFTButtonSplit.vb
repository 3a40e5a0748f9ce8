Imports System.ComponentModel

''' <summary>
''' Button with a drop-down part at its right edge. A click on the main part raises Click as
''' usual; a press on the drop-down part raises DropdownRectangleClicked and then shows
''' SplitMenuStrip (or SplitMenu) just below the button.
''' </summary>
<DefaultEvent("Click")> Public Class AFTButtonSplit
    Inherits Button

    ''' <summary>
    ''' Raised when the drop-down part of the button is pressed, before the split menu shows.
    ''' </summary>
    Public Event DropdownRectangleClicked As EventHandler

    Private Const DropdownWidth As Integer = 16

    Private mSplitMenuStrip As ContextMenuStrip
    Private mSplitMenu As ContextMenu
    Private mDropdownPressed As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.Padding = New Padding(0, 0, DropdownWidth, 0)
    End Sub

    ''' <summary>
    ''' Menu shown under the button when its drop-down part is pressed.
    ''' </summary>
    <Category("_AFT"), DefaultValue(GetType(ContextMenuStrip), Nothing)> Public Property SplitMenuStrip As ContextMenuStrip
        Get
            Return mSplitMenuStrip
        End Get
        Set(value As ContextMenuStrip)
            mSplitMenuStrip = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Old-style menu shown under the button when its drop-down part is pressed and no
    ''' SplitMenuStrip is set.
    ''' </summary>
    <Category("_AFT"), DefaultValue(GetType(ContextMenu), Nothing)> Public Property SplitMenu As ContextMenu
        Get
            Return mSplitMenu
        End Get
        Set(value As ContextMenu)
            mSplitMenu = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Area of the drop-down part, at the right edge of the button.
    ''' </summary>
    Private ReadOnly Property DropdownRectangle As Rectangle
        Get
            Return New Rectangle(Me.ClientRectangle.Right - DropdownWidth, 0, DropdownWidth, Me.ClientRectangle.Height)
        End Get
    End Property

    Protected Overrides Sub OnMouseDown(mevent As MouseEventArgs)
        If mevent.Button = MouseButtons.Left AndAlso DropdownRectangle.Contains(mevent.Location) Then
            mDropdownPressed = True
            If Me.CanFocus Then Me.Focus()
            RaiseEvent DropdownRectangleClicked(Me, EventArgs.Empty)
            ShowSplitMenu()
            Return
        End If
        MyBase.OnMouseDown(mevent)
    End Sub

    Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
        ' A press on the drop-down part is not a click of the button.
        If mDropdownPressed Then
            mDropdownPressed = False
            Return
        End If
        MyBase.OnMouseUp(mevent)
    End Sub

    Protected Overrides Sub OnKeyDown(kevent As KeyEventArgs)
        ' Alt+Down or F4 opens the menu from the keyboard, as a combo box does.
        If (kevent.KeyCode = Keys.Down AndAlso kevent.Alt) OrElse kevent.KeyCode = Keys.F4 Then
            RaiseEvent DropdownRectangleClicked(Me, EventArgs.Empty)
            ShowSplitMenu()
            kevent.Handled = True
            Return
        End If
        MyBase.OnKeyDown(kevent)
    End Sub

    Private Sub ShowSplitMenu()
        If mSplitMenuStrip IsNot Nothing Then
            mSplitMenuStrip.Show(Me, New Point(0, Me.Height))
        ElseIf mSplitMenu IsNot Nothing Then
            mSplitMenu.Show(Me, New Point(0, Me.Height))
        End If
    End Sub

    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        Dim r As Rectangle = DropdownRectangle
        Dim lineColor As Color = If(Me.Enabled, SystemColors.ControlDark, SystemColors.ControlLight)
        Dim arrowColor As Color = If(Me.Enabled, Me.ForeColor, SystemColors.GrayText)
        Using p As New Pen(lineColor)
            pevent.Graphics.DrawLine(p, r.Left, r.Top + 4, r.Left, r.Bottom - 5)
        End Using
        Dim cx As Integer = r.Left + r.Width \ 2
        Dim cy As Integer = r.Top + r.Height \ 2
        Dim arrow() As Point = {New Point(cx - 3, cy - 1), New Point(cx + 4, cy - 1), New Point(cx, cy + 3)}
        Using b As New SolidBrush(arrowColor)
            pevent.Graphics.FillPolygon(b, arrow)
        End Using
    End Sub

End Class
