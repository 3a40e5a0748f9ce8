' Collects a page range from two combo boxes and reports through Cancelled whether the dialog
' ended by OK. Cancel and OK each set the flag and close the form, and the callers read Cancelled
' after the form closes. The two SelectedIndexChanged handlers together keep the start index at or
' below the stop index.
Imports DevExpress.XtraEditors
Friend Class PrintRange_Form
  Friend Property Cancelled() As Boolean
    Get
      Return mvarCancelled
    End Get
    Set(ByVal Value As Boolean)
      mvarCancelled = Value
    End Set
  End Property

  Private Sub BTN_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Cancel.Click

    Cancelled = True

    Me.Close()

  End Sub
  Private Sub BTN_OK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_OK.Click

    Cancelled = False

    Me.Close()

  End Sub

  Private Sub CMB_StartPage_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_StartPage.SelectedIndexChanged

    ' With stop at index 2, choosing start index 4 snaps start back to 2. The assignment fires
    ' this handler again, but the test is then false, so it does not loop.
    If CMB_StartPage.SelectedIndex > CMB_StopPage.SelectedIndex Then CMB_StartPage.SelectedIndex = CMB_StopPage.SelectedIndex

  End Sub
  Private Sub CMB_StopPage_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_StopPage.SelectedIndexChanged

    ' Mirror of the start rule: stop moves up to match start.
    If CMB_StopPage.SelectedIndex < CMB_StartPage.SelectedIndex Then CMB_StopPage.SelectedIndex = CMB_StartPage.SelectedIndex

  End Sub

  Private Sub PrintRangeForm_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles MyBase.FormClosed

  End Sub

  Private Sub PrintRangeForm_Load(sender As Object, e As EventArgs) Handles Me.Load

    Call CommonControls.SetFonts(Me)
    ' Reset on each load, so a reused form reports not Cancelled only after an OK click.
    Cancelled = True

  End Sub

  Dim mvarCancelled As Boolean
End Class
