<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class DBSelect_Form
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents BTN_Browse As System.Windows.Forms.Button
	Public WithEvents BTN_Select As System.Windows.Forms.Button
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents LST_Databases As RENVEVIAListBox
	Public WithEvents LBL_Information As System.Windows.Forms.Label
	Public WithEvents LBL_Filename As System.Windows.Forms.Label
	Public WithEvents LBL_Heading As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.BTN_Browse = New System.Windows.Forms.Button()
		Me.BTN_Select = New System.Windows.Forms.Button()
		Me.BTN_Cancel = New System.Windows.Forms.Button()
		Me.BTN_Help = New System.Windows.Forms.Button()
		Me.LST_Databases = New RENVEVIAListBox()
		Me.LBL_Information = New System.Windows.Forms.Label()
		Me.LBL_Filename = New System.Windows.Forms.Label()
		Me.LBL_Heading = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'BTN_Browse
		'
		Me.BTN_Browse.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Browse.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Browse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Browse.Image = My.Resources.Resources.aft16_Open
		Me.BTN_Browse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Browse.Location = New System.Drawing.Point(400, 152)
		Me.BTN_Browse.Name = "BTN_Browse"
		Me.BTN_Browse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Browse.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Browse.TabIndex = 7
		Me.BTN_Browse.Text = "     &Browse..."
		Me.BTN_Browse.UseVisualStyleBackColor = False
		'
		'BTN_Select
		'
		Me.BTN_Select.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Select.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Select.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Select.Image = My.Resources.Resources.aft16_check
		Me.BTN_Select.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Select.Location = New System.Drawing.Point(400, 32)
		Me.BTN_Select.Name = "BTN_Select"
		Me.BTN_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Select.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Select.TabIndex = 4
		Me.BTN_Select.Text = "     &Select"
		Me.BTN_Select.UseVisualStyleBackColor = False
		'
		'BTN_Cancel
		'
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(400, 64)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Cancel.TabIndex = 5
		Me.BTN_Cancel.Text = "     &Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		'
		'BTN_Help
		'
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(400, 96)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Help.TabIndex = 6
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		'
		'LST_Databases
		'
		Me.LST_Databases.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Databases.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Databases.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Databases.Location = New System.Drawing.Point(16, 32)
		Me.LST_Databases.Name = "LST_Databases"
		Me.LST_Databases.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Databases.SelectedIndexLast = 0
		Me.LST_Databases.Size = New System.Drawing.Size(369, 251)
		Me.LST_Databases.Sorted = True
		Me.LST_Databases.TabIndex = 1
		'
		'LBL_Information
		'
		Me.LBL_Information.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Information.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Information.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_Information.Location = New System.Drawing.Point(16, 334)
		Me.LBL_Information.Name = "LBL_Information"
		Me.LBL_Information.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Information.Size = New System.Drawing.Size(482, 80)
		Me.LBL_Information.TabIndex = 3
		'
		'LBL_Filename
		'
		Me.LBL_Filename.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Filename.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Filename.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Filename.Location = New System.Drawing.Point(16, 296)
		Me.LBL_Filename.Name = "LBL_Filename"
		Me.LBL_Filename.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Filename.Size = New System.Drawing.Size(474, 35)
		Me.LBL_Filename.TabIndex = 2
		Me.LBL_Filename.Text = "Filename:"
		'
		'LBL_Heading
		'
		Me.LBL_Heading.AutoSize = True
		Me.LBL_Heading.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Heading.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Heading.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Heading.Location = New System.Drawing.Point(16, 16)
		Me.LBL_Heading.Name = "LBL_Heading"
		Me.LBL_Heading.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Heading.Size = New System.Drawing.Size(107, 13)
		Me.LBL_Heading.TabIndex = 0
		Me.LBL_Heading.Text = "&Available Libraries:"
		'
		'DatabaseSelectionForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(504, 340)
		Me.ControlBox = False
		Me.Controls.Add(Me.BTN_Browse)
		Me.Controls.Add(Me.BTN_Select)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.LST_Databases)
		Me.Controls.Add(Me.LBL_Information)
		Me.Controls.Add(Me.LBL_Filename)
		Me.Controls.Add(Me.LBL_Heading)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DatabaseSelectionForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Library"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
