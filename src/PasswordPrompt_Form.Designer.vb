<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PasswordPrompt_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents LBL_GeneralOptions As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    Friend WithEvents PNL_Options As AFTPanel
    Public WithEvents OPT_Password As System.Windows.Forms.RadioButton
    Friend WithEvents PNL_Buttons As System.Windows.Forms.Panel
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents TXT_Password As System.Windows.Forms.TextBox
    Friend WithEvents OPT_ReadOnly As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CHK_PasswordVisible As System.Windows.Forms.CheckBox

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LBL_GeneralOptions = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.PNL_Options = New AFTPanel()
        Me.OPT_ReadOnly = New System.Windows.Forms.RadioButton()
        Me.CHK_PasswordVisible = New System.Windows.Forms.CheckBox()
        Me.PNL_Buttons = New System.Windows.Forms.Panel()
        Me.TXT_Password = New System.Windows.Forms.TextBox()
        Me.OPT_Password = New System.Windows.Forms.RadioButton()
        Me.PNL_Options.SuspendLayout()
        Me.PNL_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_GeneralOptions
        '
        Me.LBL_GeneralOptions.AutoSize = True
        Me.LBL_GeneralOptions.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GeneralOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GeneralOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GeneralOptions.Location = New System.Drawing.Point(12, 9)
        Me.LBL_GeneralOptions.MaximumSize = New System.Drawing.Size(382, 0)
        Me.LBL_GeneralOptions.Name = "LBL_GeneralOptions"
        Me.LBL_GeneralOptions.Padding = New System.Windows.Forms.Padding(0, 0, 0, 9)
        Me.LBL_GeneralOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GeneralOptions.Size = New System.Drawing.Size(246, 22)
        Me.LBL_GeneralOptions.TabIndex = 1
        Me.LBL_GeneralOptions.Text = "The scenario you are attempting to open is locked."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 31)
        Me.Label1.MaximumSize = New System.Drawing.Size(382, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 9)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(136, 22)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "What would you like to do?"
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(173, 4)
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
        Me.BTN_Cancel.Location = New System.Drawing.Point(269, 4)
        Me.BTN_Cancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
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
        Me.PNL_Options.Controls.Add(Me.OPT_ReadOnly)
        Me.PNL_Options.Controls.Add(Me.CHK_PasswordVisible)
        Me.PNL_Options.Controls.Add(Me.PNL_Buttons)
        Me.PNL_Options.Controls.Add(Me.TXT_Password)
        Me.PNL_Options.Controls.Add(Me.OPT_Password)
        Me.PNL_Options.GradientAngle = 90.0!
        Me.PNL_Options.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_Options.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_Options.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_Options.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_Options.Location = New System.Drawing.Point(15, 48)
        Me.PNL_Options.Margin = New System.Windows.Forms.Padding(1)
        Me.PNL_Options.MinimumSize = New System.Drawing.Size(382, 0)
        Me.PNL_Options.Name = "PNL_Options"
        Me.PNL_Options.Padding = New System.Windows.Forms.Padding(10, 3, 10, 0)
        Me.PNL_Options.Size = New System.Drawing.Size(382, 125)
        Me.PNL_Options.TabIndex = 2
        Me.PNL_Options.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OPT_ReadOnly
        '
        Me.OPT_ReadOnly.AutoSize = True
        Me.OPT_ReadOnly.Dock = System.Windows.Forms.DockStyle.Top
        Me.OPT_ReadOnly.Location = New System.Drawing.Point(10, 69)
        Me.OPT_ReadOnly.Name = "OPT_ReadOnly"
        Me.OPT_ReadOnly.Padding = New System.Windows.Forms.Padding(2)
        Me.OPT_ReadOnly.Size = New System.Drawing.Size(362, 21)
        Me.OPT_ReadOnly.TabIndex = 5
        Me.OPT_ReadOnly.Text = "Open in READ-ONLY Mode"
        Me.OPT_ReadOnly.UseVisualStyleBackColor = True
        '
        'CHK_PasswordVisible
        '
        Me.CHK_PasswordVisible.AutoSize = True
        Me.CHK_PasswordVisible.Dock = System.Windows.Forms.DockStyle.Top
        Me.CHK_PasswordVisible.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_PasswordVisible.Location = New System.Drawing.Point(10, 46)
        Me.CHK_PasswordVisible.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CHK_PasswordVisible.Name = "CHK_PasswordVisible"
        Me.CHK_PasswordVisible.Padding = New System.Windows.Forms.Padding(15, 3, 0, 3)
        Me.CHK_PasswordVisible.Size = New System.Drawing.Size(362, 23)
        Me.CHK_PasswordVisible.TabIndex = 26
        Me.CHK_PasswordVisible.Text = "Show Password"
        Me.CHK_PasswordVisible.UseVisualStyleBackColor = True
        '
        'PNL_Buttons
        '
        Me.PNL_Buttons.Controls.Add(Me.BTN_OK)
        Me.PNL_Buttons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_Buttons.Location = New System.Drawing.Point(10, 90)
        Me.PNL_Buttons.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.PNL_Buttons.Size = New System.Drawing.Size(362, 35)
        Me.PNL_Buttons.TabIndex = 4
        '
        'TXT_Password
        '
        Me.TXT_Password.Dock = System.Windows.Forms.DockStyle.Top
        Me.TXT_Password.Location = New System.Drawing.Point(10, 26)
        Me.TXT_Password.Name = "TXT_Password"
        Me.TXT_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXT_Password.Size = New System.Drawing.Size(362, 20)
        Me.TXT_Password.TabIndex = 4
        '
        'OPT_Password
        '
        Me.OPT_Password.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Password.Checked = True
        Me.OPT_Password.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Password.Dock = System.Windows.Forms.DockStyle.Top
        Me.OPT_Password.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Password.Location = New System.Drawing.Point(10, 3)
        Me.OPT_Password.Margin = New System.Windows.Forms.Padding(2)
        Me.OPT_Password.Name = "OPT_Password"
        Me.OPT_Password.Padding = New System.Windows.Forms.Padding(2)
        Me.OPT_Password.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Password.Size = New System.Drawing.Size(362, 23)
        Me.OPT_Password.TabIndex = 0
        Me.OPT_Password.TabStop = True
        Me.OPT_Password.Tag = "0"
        Me.OPT_Password.Text = "Enter Password"
        Me.OPT_Password.UseVisualStyleBackColor = False
        '
        'PasswordPrompt_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(400, 181)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PNL_Options)
        Me.Controls.Add(Me.LBL_GeneralOptions)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PasswordPrompt_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PasswordPrompt_Form"
        Me.PNL_Options.ResumeLayout(False)
        Me.PNL_Options.PerformLayout()
        Me.PNL_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
