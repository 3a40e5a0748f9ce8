''' <summary>
''' Shows the DisplayText string in a text box and can copy it to the clipboard. Load copies the
''' text into the box once, so DisplayText must be set before the form is shown. The copy button
''' skips empty text but still shows the confirmation message.
''' </summary>
Friend Class eLLog
  Protected mData As String
  Friend Property DisplayText() As String
    Get
      Return mData
    End Get
    Set(ByVal Value As String)
      mData = Value
    End Set
  End Property

  Private Sub button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles button1.Click
    Me.Close()
  End Sub

  Private Sub ShowData_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    txtData.Text = mData
  End Sub

  Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
    If Not String.IsNullOrEmpty(mData) Then
      My.Computer.Clipboard.SetText(mData)
    End If
    ShowMessage("All text has been copied to the clipboard.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
  End Sub


End Class
