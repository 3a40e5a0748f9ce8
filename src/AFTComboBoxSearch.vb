''' <summary>
''' Lays a search text box over a combo box, leaving 16 pixels at the right uncovered. Picking a
''' combo item copies its text into the box. Any key press in the box clears the selection, and so
''' does an empty search text. Every text change is re-raised as AFTSearchTextChanged.
''' </summary>
Public Class AFTComboBoxSearch
  Friend AFTTextBoxSearch1 As New AFTTextBoxSearch

  Friend Event AFTSearchTextChanged(ByVal textSearch As String)

  Public Sub New()

    ' This call is required by the designer.

    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    AFTTextBoxSearch1.Location = New System.Drawing.Point(0, 0)
    AFTTextBoxSearch1.Width = Me.Width - 16
    Label1.Height = 1
    Label1.BackColor = Color.DimGray
    Label1.BringToFront()
    Label1.Dock = DockStyle.Bottom
    Me.Controls.Add(AFTTextBoxSearch1)
    AFTTextBoxSearch1.BringToFront()

    AddHandler AFTTextBoxSearch1.AFTSeachTextChanged, AddressOf AftTextBoxSearch1_AFTSeachTextChanged
    AddHandler AFTTextBoxSearch1.KeyDown, AddressOf AftTextBoxSearch1_KeyDown
  End Sub

  Private Sub AFTComboBoxSearch_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles MyBase.Layout
    ' This runs on each layout pass, so any height a caller sets is reset to 20.
    Me.Height = 20

  End Sub

  Private Sub AFTComboBoxSearch_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    ' The box is re-anchored and resized on each resize to keep the same 16-pixel margin.
    AFTTextBoxSearch1.Location = New System.Drawing.Point(0, 0)
    AFTTextBoxSearch1.Width = Me.Width - 16
  End Sub

  Private Sub AftTextBoxSearch1_AFTSeachTextChanged(ByVal textSearch As String)
    If textSearch = "" Then ComboBox1.SelectedIndex = -1
    RaiseEvent AFTSearchTextChanged(textSearch)
  End Sub
  Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
    If ComboBox1.SelectedItem IsNot Nothing And ComboBox1.SelectedIndex <> -1 Then
      AFTTextBoxSearch1.Text = ComboBox1.SelectedItem.ToString
    End If
    AFTTextBoxSearch1.Focus()

  End Sub

  Private Sub AftTextBoxSearch1_KeyDown(sender As Object, e As KeyEventArgs)
    ComboBox1.SelectedIndex = -1
  End Sub
End Class
