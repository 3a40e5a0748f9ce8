<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Password_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PNL_Options = New CodeBase.AFTPanel()
        Me.LBL_ExistingPassword = New System.Windows.Forms.Label()
        Me.TXT_ExistingPassword = New System.Windows.Forms.TextBox()
        Me.LBL_Password = New System.Windows.Forms.Label()
        Me.TXT_Password = New System.Windows.Forms.TextBox()
        Me.LBL_ConfirmPassword = New System.Windows.Forms.Label()
        Me.TXT_ConfirmPassword = New System.Windows.Forms.TextBox()
        Me.CHK_PasswordVisible = New System.Windows.Forms.CheckBox()
        Me.CHK_AllowREADONLY = New System.Windows.Forms.CheckBox()
        Me.LBL_PasswordsDoNotMatch = New System.Windows.Forms.Label()
        Me.PNL_Buttons = New System.Windows.Forms.Panel()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.PNL_Options.SuspendLayout()
        Me.PNL_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PNL_Options
        '
        Me.PNL_Options.AutoSize = True
        Me.PNL_Options.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PNL_Options.BorderColorDark = System.Drawing.Color.Empty
        Me.PNL_Options.BorderColorLight = System.Drawing.Color.Empty
        Me.PNL_Options.BorderShowBottom = False
        Me.PNL_Options.BorderShowLeft = False
        Me.PNL_Options.BorderShowRight = False
        Me.PNL_Options.BorderShowTop = False
        Me.PNL_Options.Caption = ""
        Me.PNL_Options.Controls.Add(Me.LBL_ExistingPassword)
        Me.PNL_Options.Controls.Add(Me.TXT_ExistingPassword)
        Me.PNL_Options.Controls.Add(Me.LBL_Password)
        Me.PNL_Options.Controls.Add(Me.TXT_Password)
        Me.PNL_Options.Controls.Add(Me.LBL_ConfirmPassword)
        Me.PNL_Options.Controls.Add(Me.TXT_ConfirmPassword)
        Me.PNL_Options.Controls.Add(Me.CHK_PasswordVisible)
        Me.PNL_Options.Controls.Add(Me.CHK_AllowREADONLY)
        Me.PNL_Options.Controls.Add(Me.LBL_PasswordsDoNotMatch)
        Me.PNL_Options.Controls.Add(Me.PNL_Buttons)
        Me.PNL_Options.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Options.GradientAngle = 90.0!
        Me.PNL_Options.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_Options.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_Options.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_Options.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_Options.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Options.Margin = New System.Windows.Forms.Padding(1)
        Me.PNL_Options.MinimumSize = New System.Drawing.Size(315, 0)
        Me.PNL_Options.Name = "PNL_Options"
        Me.PNL_Options.Padding = New System.Windows.Forms.Padding(10)
        Me.PNL_Options.Size = New System.Drawing.Size(343, 239)
        Me.PNL_Options.TabIndex = 28
        Me.PNL_Options.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_ExistingPassword
        '
        Me.LBL_ExistingPassword.AutoSize = True
        Me.LBL_ExistingPassword.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LBL_ExistingPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ExistingPassword.Location = New System.Drawing.Point(10, 9)
        Me.LBL_ExistingPassword.Margin = New System.Windows.Forms.Padding(5)
        Me.LBL_ExistingPassword.Name = "LBL_ExistingPassword"
        Me.LBL_ExistingPassword.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.LBL_ExistingPassword.Size = New System.Drawing.Size(123, 19)
        Me.LBL_ExistingPassword.TabIndex = 19
        Me.LBL_ExistingPassword.Text = "Enter Existing Password"
        '
        'TXT_ExistingPassword
        '
        Me.TXT_ExistingPassword.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TXT_ExistingPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ExistingPassword.Location = New System.Drawing.Point(10, 28)
        Me.TXT_ExistingPassword.Margin = New System.Windows.Forms.Padding(5)
        Me.TXT_ExistingPassword.Name = "TXT_ExistingPassword"
        Me.TXT_ExistingPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXT_ExistingPassword.Size = New System.Drawing.Size(323, 20)
        Me.TXT_ExistingPassword.TabIndex = 18
        '
        'LBL_Password
        '
        Me.LBL_Password.AutoSize = True
        Me.LBL_Password.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LBL_Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Password.Location = New System.Drawing.Point(10, 48)
        Me.LBL_Password.Margin = New System.Windows.Forms.Padding(5)
        Me.LBL_Password.Name = "LBL_Password"
        Me.LBL_Password.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.LBL_Password.Size = New System.Drawing.Size(109, 19)
        Me.LBL_Password.TabIndex = 22
        Me.LBL_Password.Text = "Enter New Password"
        '
        'TXT_Password
        '
        Me.TXT_Password.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TXT_Password.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_Password.Location = New System.Drawing.Point(10, 67)
        Me.TXT_Password.Margin = New System.Windows.Forms.Padding(5)
        Me.TXT_Password.Name = "TXT_Password"
        Me.TXT_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXT_Password.Size = New System.Drawing.Size(323, 20)
        Me.TXT_Password.TabIndex = 21
        '
        'LBL_ConfirmPassword
        '
        Me.LBL_ConfirmPassword.AutoSize = True
        Me.LBL_ConfirmPassword.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LBL_ConfirmPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ConfirmPassword.Location = New System.Drawing.Point(10, 87)
        Me.LBL_ConfirmPassword.Margin = New System.Windows.Forms.Padding(5)
        Me.LBL_ConfirmPassword.Name = "LBL_ConfirmPassword"
        Me.LBL_ConfirmPassword.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.LBL_ConfirmPassword.Size = New System.Drawing.Size(119, 19)
        Me.LBL_ConfirmPassword.TabIndex = 24
        Me.LBL_ConfirmPassword.Text = "Confirm New Password"
        '
        'TXT_ConfirmPassword
        '
        Me.TXT_ConfirmPassword.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TXT_ConfirmPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_ConfirmPassword.Location = New System.Drawing.Point(10, 106)
        Me.TXT_ConfirmPassword.Margin = New System.Windows.Forms.Padding(5)
        Me.TXT_ConfirmPassword.Name = "TXT_ConfirmPassword"
        Me.TXT_ConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXT_ConfirmPassword.Size = New System.Drawing.Size(323, 20)
        Me.TXT_ConfirmPassword.TabIndex = 23
        '
        'CHK_PasswordVisible
        '
        Me.CHK_PasswordVisible.AutoSize = True
        Me.CHK_PasswordVisible.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CHK_PasswordVisible.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PasswordVisible.Location = New System.Drawing.Point(10, 126)
        Me.CHK_PasswordVisible.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CHK_PasswordVisible.Name = "CHK_PasswordVisible"
        Me.CHK_PasswordVisible.Padding = New System.Windows.Forms.Padding(15, 8, 0, 3)
        Me.CHK_PasswordVisible.Size = New System.Drawing.Size(323, 28)
        Me.CHK_PasswordVisible.TabIndex = 25
        Me.CHK_PasswordVisible.Text = "Show Password"
        Me.CHK_PasswordVisible.UseVisualStyleBackColor = True
        '
        'CHK_AllowREADONLY
        '
        Me.CHK_AllowREADONLY.AutoSize = True
        Me.CHK_AllowREADONLY.Checked = True
        Me.CHK_AllowREADONLY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_AllowREADONLY.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CHK_AllowREADONLY.Location = New System.Drawing.Point(10, 154)
        Me.CHK_AllowREADONLY.Name = "CHK_AllowREADONLY"
        Me.CHK_AllowREADONLY.Padding = New System.Windows.Forms.Padding(0, 5, 3, 3)
        Me.CHK_AllowREADONLY.Size = New System.Drawing.Size(323, 25)
        Me.CHK_AllowREADONLY.TabIndex = 29
        Me.CHK_AllowREADONLY.Text = "Allow File to Be Opened in READ-ONLY Mode"
        Me.CHK_AllowREADONLY.UseVisualStyleBackColor = True
        '
        'LBL_PasswordsDoNotMatch
        '
        Me.LBL_PasswordsDoNotMatch.AutoSize = True
        Me.LBL_PasswordsDoNotMatch.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PasswordsDoNotMatch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LBL_PasswordsDoNotMatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PasswordsDoNotMatch.ForeColor = System.Drawing.Color.Red
        Me.LBL_PasswordsDoNotMatch.Location = New System.Drawing.Point(10, 179)
        Me.LBL_PasswordsDoNotMatch.Name = "LBL_PasswordsDoNotMatch"
        Me.LBL_PasswordsDoNotMatch.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.LBL_PasswordsDoNotMatch.Size = New System.Drawing.Size(0, 19)
        Me.LBL_PasswordsDoNotMatch.TabIndex = 26
        '
        'PNL_Buttons
        '
        Me.PNL_Buttons.Controls.Add(Me.BTN_OK)
        Me.PNL_Buttons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_Buttons.Location = New System.Drawing.Point(10, 198)
        Me.PNL_Buttons.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.PNL_Buttons.Size = New System.Drawing.Size(323, 31)
        Me.PNL_Buttons.TabIndex = 29
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTN_OK.Enabled = False
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(120, 3)
        Me.BTN_OK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(216, 3)
        Me.BTN_Cancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'Password_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(343, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.PNL_Options)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Password_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Password"
        Me.PNL_Options.ResumeLayout(False)
        Me.PNL_Options.PerformLayout()
        Me.PNL_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TXT_ExistingPassword As TextBox
    Friend WithEvents LBL_ExistingPassword As Label
    Friend WithEvents TXT_Password As TextBox
    Friend WithEvents LBL_Password As Label
    Friend WithEvents TXT_ConfirmPassword As TextBox
    Friend WithEvents LBL_ConfirmPassword As Label
    Friend WithEvents CHK_PasswordVisible As CheckBox
    Friend WithEvents LBL_PasswordsDoNotMatch As Label
    Friend WithEvents PNL_Options As AFTPanel
    Friend WithEvents CHK_AllowREADONLY As CheckBox
    Friend WithEvents PNL_Buttons As Panel
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Cancel As Button
End Class
