''' <summary>
''' Shows a popup that closes as soon as the user clicks it, releases the mouse over it, or moves
''' focus away, and applies shared fonts when it loads.
''' </summary>
Friend Class Inspection_Form

    Private Sub PopupDisplayForm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
        ' Closing only while visible keeps a LostFocus or MouseUp that fires after the form is
        ' hidden from calling Close again.
        If Me.Visible Then Me.Close()
    End Sub

    Private Sub PopupDisplayForm_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        If Me.Visible Then Me.Close()
    End Sub

    Private Sub PopupDisplayForm_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If Me.Visible Then Me.Close()
    End Sub

    Private Sub lblDesc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDesc.Click
        ' A click on a label goes to the label rather than to the form's Click handler, so each
        ' label closes the form itself.
        Me.Close()
    End Sub

    Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        Me.Close()
    End Sub

    Private Sub PopupDisplayForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load runs before the form is first shown, so the fonts are already in place when it
        ' appears.
        Call CommonControls.SetFonts(Me)
    End Sub
End Class
