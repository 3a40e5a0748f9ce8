''' <summary>
''' Message box whose buttons callers can relabel and give other results before showing it:
''' the message with its icon above a row of Yes / No / OK / Cancel buttons, of which only those
''' named by the MessageBoxButtons value are shown. ShowDialog returns the DialogResult of the
''' button pressed.
''' </summary>
Friend Class General_MessageBox_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents IMG_Icon As PictureBox
    Friend WithEvents LBL_Message As Label
    Friend WithEvents PNL_Buttons As FlowLayoutPanel
    Friend WithEvents BTN_Yes As Button
    Friend WithEvents BTN_No As Button
    Friend WithEvents BTN_OK As Button
    Friend WithEvents BTN_Cancel As Button

    ''' <summary>
    ''' DefaultButton is the 0-based position, among the shown buttons, of the button that Enter
    ''' presses; -1 leaves Enter unassigned.
    ''' </summary>
    Friend Sub New(ByVal Message As String, ByVal Caption As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, Optional ByVal DefaultButton As Integer = -1)
        InitializeComponent()
        Me.Text = Caption
        LBL_Message.Text = Message
        ' MessageBoxIcon.Exclamation has the same value as Warning, so calls that pass Exclamation
        ' get the warning icon. None falls to Case Else, which hides the picture box.
        Select Case Icon
            Case MessageBoxIcon.Warning
                IMG_Icon.Image = SystemIcons.Warning.ToBitmap
            Case MessageBoxIcon.Error
                IMG_Icon.Image = SystemIcons.Error.ToBitmap
            Case MessageBoxIcon.Question
                IMG_Icon.Image = SystemIcons.Question.ToBitmap
            Case MessageBoxIcon.Information
                IMG_Icon.Image = SystemIcons.Information.ToBitmap
            Case Else
                IMG_Icon.Visible = False
        End Select
        ' The order of this list decides the DefaultButton positions. For example, YesNoCancel
        ' with DefaultButton 1 makes No the Enter button. OK, AbortRetryIgnore and RetryCancel all
        ' fall to Case Else and show OK only.
        Dim shown As New List(Of Button)
        Select Case Buttons
            Case MessageBoxButtons.YesNo
                shown.AddRange({BTN_Yes, BTN_No})
            Case MessageBoxButtons.YesNoCancel
                shown.AddRange({BTN_Yes, BTN_No, BTN_Cancel})
            Case MessageBoxButtons.OKCancel
                shown.AddRange({BTN_OK, BTN_Cancel})
            Case Else
                shown.Add(BTN_OK)
        End Select
        ' The buttons are hidden rather than removed. The right-to-left panel adds them as Cancel,
        ' OK, No, Yes, so the visible ones read Yes, No, OK, Cancel from left to right.
        For Each b As Button In {BTN_Yes, BTN_No, BTN_OK, BTN_Cancel}
            b.Visible = shown.Contains(b)
        Next
        ' Esc is bound only when Cancel is among the shown buttons.
        If shown.Contains(BTN_Cancel) Then Me.CancelButton = BTN_Cancel
        ' A position outside the shown buttons, such as 2 with YesNo, leaves Enter unassigned,
        ' just as -1 does.
        If DefaultButton >= 0 AndAlso DefaultButton < shown.Count Then Me.AcceptButton = shown(DefaultButton)
    End Sub

    Private Sub InitializeComponent()
        Me.IMG_Icon = New PictureBox()
        Me.LBL_Message = New Label()
        Me.PNL_Buttons = New FlowLayoutPanel()
        Me.BTN_Yes = New Button()
        Me.BTN_No = New Button()
        Me.BTN_OK = New Button()
        Me.BTN_Cancel = New Button()
        Me.PNL_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'IMG_Icon
        '
        Me.IMG_Icon.Location = New Point(12, 12)
        Me.IMG_Icon.Name = "IMG_Icon"
        Me.IMG_Icon.Size = New Size(32, 32)
        Me.IMG_Icon.SizeMode = PictureBoxSizeMode.CenterImage
        '
        'LBL_Message
        '
        Me.LBL_Message.AutoSize = True
        Me.LBL_Message.Location = New Point(56, 14)
        Me.LBL_Message.MaximumSize = New Size(420, 0)
        Me.LBL_Message.Name = "LBL_Message"
        '
        'BTN_Yes, BTN_No, BTN_OK, BTN_Cancel
        '
        Me.BTN_Yes.Text = "&Yes"
        Me.BTN_Yes.Name = "BTN_Yes"
        Me.BTN_Yes.DialogResult = DialogResult.Yes
        Me.BTN_No.Text = "&No"
        Me.BTN_No.Name = "BTN_No"
        Me.BTN_No.DialogResult = DialogResult.No
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.DialogResult = DialogResult.OK
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.DialogResult = DialogResult.Cancel
        For Each b As Button In {Me.BTN_Yes, Me.BTN_No, Me.BTN_OK, Me.BTN_Cancel}
            b.Size = New Size(80, 26)
            b.TextImageRelation = TextImageRelation.ImageBeforeText
            b.UseVisualStyleBackColor = True
        Next
        '
        'PNL_Buttons
        '
        Me.PNL_Buttons.AutoSize = True
        Me.PNL_Buttons.Dock = DockStyle.Bottom
        Me.PNL_Buttons.FlowDirection = FlowDirection.RightToLeft
        Me.PNL_Buttons.Controls.AddRange(New Control() {Me.BTN_Cancel, Me.BTN_OK, Me.BTN_No, Me.BTN_Yes})
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.PNL_Buttons.Padding = New Padding(6)
        '
        'General_MessageBox_Form
        '
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.ClientSize = New Size(480, 110)
        Me.Controls.Add(Me.LBL_Message)
        Me.Controls.Add(Me.IMG_Icon)
        Me.Controls.Add(Me.PNL_Buttons)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "General_MessageBox_Form"
        Me.Padding = New Padding(0, 0, 12, 0)
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.PNL_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
