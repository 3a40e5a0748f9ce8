Public Class General_MsgBox_DoNotShowCheckbox
    ''' <summary>
    ''' Set only by the Yes and No handlers, together with the matching DialogResult; it stays False
    ''' if the form closes any other way.
    ''' </summary>
    Public DoNotShowAgain As Boolean

    Private Sub BTN_Yes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Yes.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        DoNotShowAgain = CHK_DoNotShowAgain.Checked
    End Sub

    Private Sub BTN_No_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_No.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        DoNotShowAgain = CHK_DoNotShowAgain.Checked
    End Sub

    ''' <summary>
    ''' only set the fonts since this can be called as both a dialog on a panel in same window and as it's own dialog 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub General_MsgBox_DoNotShowCheckbox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
    End Sub


End Class
