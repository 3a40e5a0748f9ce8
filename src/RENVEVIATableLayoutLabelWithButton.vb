' A label that hosts a small docked "+"/"-" label as a toggle button and shows or hides two linked
' controls. Clicking the button or the label itself flips the collapse state. Its setter updates
' the symbol, text and tooltip, sets the visibility of the left and right controls, and relays out
' the parent. The Collapse event then reports the new state. On each layout the button is kept 16
' pixels wide, docked left, with a bold copy of the label's font.
Imports System.Windows.Forms


Public Class RENVEVIATableLayoutLabelWithButton
    Inherits Label

    Public Property RENVEVIACollapseButton As Label = New Label
    Public Property RENVEVIACollapseControlRight As Control
    Public Property RENVEVIACollapseControlLeft As Control
    Public Property RENVEVIAListControl As Control
    ''' <summary>
    ''' Shown while collapsed, when mCollapse is True, which is why the default is "Expand"; the
    ''' next property is shown while expanded.
    ''' </summary>
    Public Property RENVEVIACollapseText As String = "Expand"
    Public Property RENVEVIAExpandText As String = "Collapse"
    Public Property RENVEVIADisplayAllItems As Boolean = False
    Public Event Collapse(ByVal collapsed As Boolean)
    Public Property RENVEVIACollapseTip As String = ""
    Public Property RENVEVIAExpandTip As String = ""
    Public Property SuppressButtonClick As Boolean = False 'when true, a click does not collapse the control
    Private RENVEVIACollapseButtonToolTip As ToolTip = New ToolTip
    Sub New()
        MyBase.New
        Controls.Add(RENVEVIACollapseButton)
        AddHandler RENVEVIACollapseButton.Click, AddressOf ButtonClick
        AddHandler RENVEVIACollapseButton.MouseHover, AddressOf TableMouseHover
        AddHandler RENVEVIACollapseButton.MouseLeave, AddressOf TableMouseLeave
        AddHandler Me.Click, AddressOf ButtonClick
        ' Running the setter here makes the button show "+" and the label show the collapse text
        ' from the start; the linked controls are still Nothing at this point, so nothing gets
        ' hidden yet.
        RENVEVIACollapse = True
    End Sub

    Private mCollapse As Boolean = True
    Friend Property RENVEVIACollapse() As Boolean
        Get
            Return (mCollapse)
        End Get
        Set(ByVal value As Boolean)
            mCollapse = value

            If mCollapse Then
                RENVEVIACollapseButton.Text = "+"
                UpdateText()

                ' In design mode the linked controls keep their visibility, so they are hidden
                ' only at run time.
                If DesignMode Then
                Else 'NOT DESIGN MODE
                    If RENVEVIACollapseControlLeft IsNot Nothing Then RENVEVIACollapseControlLeft.Visible = False
                    If RENVEVIACollapseControlRight IsNot Nothing Then RENVEVIACollapseControlRight.Visible = False
                End If

            Else 'not mcollapse show items
                RENVEVIACollapseButton.Text = "-"
                If RENVEVIACollapseControlLeft IsNot Nothing Then RENVEVIACollapseControlLeft.Visible = True
                If RENVEVIACollapseControlRight IsNot Nothing Then RENVEVIACollapseControlRight.Visible = True
                UpdateText()
            End If
            ' The new state and visibility are already applied before this block, so a failed
            ' relayout leaves them in place.
            Try 'controls like tree list throw error
                PerformLayout()
                If Parent IsNot Nothing Then
                    Parent.PerformLayout()
                    Parent.Invalidate()
                    Parent.Parent.Invalidate()
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property

    Friend Sub UpdateText()
        Try
            If mCollapse Then
                'remember collapse does show more info, so it becomes expanded
                Text = RENVEVIACollapseText
                RENVEVIACollapseButtonToolTip.SetToolTip(RENVEVIACollapseButton, RENVEVIACollapseTip)
            Else
                Text = RENVEVIAExpandText
                RENVEVIACollapseButtonToolTip.SetToolTip(RENVEVIACollapseButton, RENVEVIAExpandTip)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private mButtonFont As Font
    Protected Overrides Sub OnLayout(ByVal levent As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(levent)
        RENVEVIACollapseButton.Width = 16
        RENVEVIACollapseButton.Padding = New Padding(0, 4, 0, 0)
        ' An equal font is not taken by the button, so it is dropped and the one in use is kept.
        Dim newFont As New Font(Font, FontStyle.Bold)
        If newFont.Equals(mButtonFont) Then
            newFont.Dispose()
        Else
            ' The old font is disposed only after the button has taken the new one, so the button
            ' never holds a disposed font.
            Dim oldFont As Font = mButtonFont
            mButtonFont = newFont
            RENVEVIACollapseButton.Font = mButtonFont
            If oldFont IsNot Nothing Then oldFont.Dispose()
        End If
        RENVEVIACollapseButton.Dock = DockStyle.Left
    End Sub

    ''' <summary>
    ''' Handles clicks on both the button and the label. The event carries the state after the
    ''' toggle; for example, True becomes False and Collapse(False) is raised.
    ''' </summary>
    Friend Sub ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SuppressButtonClick Then Exit Sub
        RENVEVIACollapse = (Not RENVEVIACollapse)
        RaiseEvent Collapse(RENVEVIACollapse)
    End Sub

    Private Sub TableMouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RENVEVIACollapseButton.BackColor = SystemColors.ControlDark
    End Sub

    Private Sub TableMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Restores the label's own back colour, so the button blends in again after the hover
        ' highlight.
        RENVEVIACollapseButton.BackColor = BackColor
    End Sub

End Class
