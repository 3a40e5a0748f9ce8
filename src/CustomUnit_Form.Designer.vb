<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomUnit_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents TXT_ConvertAdd As System.Windows.Forms.TextBox
	Public WithEvents TXT_ConvertMultiply As System.Windows.Forms.TextBox
	Public WithEvents OPT_UnitSystem_Both As System.Windows.Forms.RadioButton
	Public WithEvents OPT_UnitSystem_SI As System.Windows.Forms.RadioButton
	Public WithEvents OPT_UnitSystem_English As System.Windows.Forms.RadioButton
	Public WithEvents TXT_Description As System.Windows.Forms.TextBox
	Public WithEvents TXT_UnitName As System.Windows.Forms.TextBox
	Public WithEvents LBL_Example As System.Windows.Forms.Label
	Public WithEvents LBL_ConvertAdd As System.Windows.Forms.Label
	Public WithEvents LBL_ConvertMultiply As System.Windows.Forms.Label
	Public WithEvents LBL_ConvertHeader As System.Windows.Forms.Label
	Public WithEvents LBL_UnitSystem As System.Windows.Forms.Label
	Public WithEvents LBL_Description As System.Windows.Forms.Label
	Public WithEvents LBL_CustomUnit As System.Windows.Forms.Label
	Public WithEvents LBL_BaseUnit As System.Windows.Forms.Label
	Public WithEvents LBL_BaseUnitHeader As System.Windows.Forms.Label
	Public WithEvents LBL_UnitType As System.Windows.Forms.Label
	Public WithEvents LBL_UnitTypeHeader As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.TXT_ConvertAdd = New System.Windows.Forms.TextBox()
        Me.TXT_ConvertMultiply = New System.Windows.Forms.TextBox()
        Me.OPT_UnitSystem_Both = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_SI = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_English = New System.Windows.Forms.RadioButton()
        Me.TXT_Description = New System.Windows.Forms.TextBox()
        Me.TXT_UnitName = New System.Windows.Forms.TextBox()
        Me.LBL_Example = New System.Windows.Forms.Label()
        Me.LBL_ConvertAdd = New System.Windows.Forms.Label()
        Me.LBL_ConvertMultiply = New System.Windows.Forms.Label()
        Me.LBL_ConvertHeader = New System.Windows.Forms.Label()
        Me.LBL_UnitSystem = New System.Windows.Forms.Label()
        Me.LBL_Description = New System.Windows.Forms.Label()
        Me.LBL_CustomUnit = New System.Windows.Forms.Label()
        Me.LBL_BaseUnit = New System.Windows.Forms.Label()
        Me.LBL_BaseUnitHeader = New System.Windows.Forms.Label()
        Me.LBL_UnitType = New System.Windows.Forms.Label()
        Me.LBL_UnitTypeHeader = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(217, 245)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 20
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(17, 245)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 18
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(113, 245)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 19
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'TXT_ConvertAdd
        '
        Me.TXT_ConvertAdd.AcceptsReturn = True
        Me.TXT_ConvertAdd.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConvertAdd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConvertAdd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConvertAdd.Location = New System.Drawing.Point(220, 186)
        Me.TXT_ConvertAdd.MaxLength = 0
        Me.TXT_ConvertAdd.Name = "TXT_ConvertAdd"
        Me.TXT_ConvertAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConvertAdd.Size = New System.Drawing.Size(65, 20)
        Me.TXT_ConvertAdd.TabIndex = 16
        Me.TXT_ConvertAdd.Text = "Text3"
        '
        'TXT_ConvertMultiply
        '
        Me.TXT_ConvertMultiply.AcceptsReturn = True
        Me.TXT_ConvertMultiply.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConvertMultiply.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConvertMultiply.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConvertMultiply.Location = New System.Drawing.Point(104, 186)
        Me.TXT_ConvertMultiply.MaxLength = 0
        Me.TXT_ConvertMultiply.Name = "TXT_ConvertMultiply"
        Me.TXT_ConvertMultiply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConvertMultiply.Size = New System.Drawing.Size(65, 20)
        Me.TXT_ConvertMultiply.TabIndex = 14
        Me.TXT_ConvertMultiply.Text = "Text3"
        '
        'OPT_UnitSystem_Both
        '
        Me.OPT_UnitSystem_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_Both.Checked = True
        Me.OPT_UnitSystem_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_Both.Location = New System.Drawing.Point(240, 127)
        Me.OPT_UnitSystem_Both.Name = "OPT_UnitSystem_Both"
        Me.OPT_UnitSystem_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_Both.Size = New System.Drawing.Size(53, 17)
        Me.OPT_UnitSystem_Both.TabIndex = 11
        Me.OPT_UnitSystem_Both.TabStop = True
        Me.OPT_UnitSystem_Both.Tag = "0"
        Me.OPT_UnitSystem_Both.Text = "Both"
        Me.OPT_UnitSystem_Both.UseVisualStyleBackColor = False
        '
        'OPT_UnitSystem_SI
        '
        Me.OPT_UnitSystem_SI.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_SI.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_SI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_SI.Location = New System.Drawing.Point(190, 127)
        Me.OPT_UnitSystem_SI.Name = "OPT_UnitSystem_SI"
        Me.OPT_UnitSystem_SI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_SI.Size = New System.Drawing.Size(43, 17)
        Me.OPT_UnitSystem_SI.TabIndex = 10
        Me.OPT_UnitSystem_SI.TabStop = True
        Me.OPT_UnitSystem_SI.Tag = "2"
        Me.OPT_UnitSystem_SI.Text = "SI"
        Me.OPT_UnitSystem_SI.UseVisualStyleBackColor = False
        '
        'OPT_UnitSystem_English
        '
        Me.OPT_UnitSystem_English.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_English.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_English.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_English.Location = New System.Drawing.Point(119, 127)
        Me.OPT_UnitSystem_English.Name = "OPT_UnitSystem_English"
        Me.OPT_UnitSystem_English.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_English.Size = New System.Drawing.Size(59, 17)
        Me.OPT_UnitSystem_English.TabIndex = 9
        Me.OPT_UnitSystem_English.TabStop = True
        Me.OPT_UnitSystem_English.Tag = "1"
        Me.OPT_UnitSystem_English.Text = "English"
        Me.OPT_UnitSystem_English.UseVisualStyleBackColor = False
        '
        'TXT_Description
        '
        Me.TXT_Description.AcceptsReturn = True
        Me.TXT_Description.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Description.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Description.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Description.Location = New System.Drawing.Point(120, 98)
        Me.TXT_Description.MaxLength = 0
        Me.TXT_Description.Name = "TXT_Description"
        Me.TXT_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Description.Size = New System.Drawing.Size(173, 20)
        Me.TXT_Description.TabIndex = 7
        Me.TXT_Description.Text = "Text2"
        '
        'TXT_UnitName
        '
        Me.TXT_UnitName.AcceptsReturn = True
        Me.TXT_UnitName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_UnitName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_UnitName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_UnitName.Location = New System.Drawing.Point(120, 68)
        Me.TXT_UnitName.MaxLength = 0
        Me.TXT_UnitName.Name = "TXT_UnitName"
        Me.TXT_UnitName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_UnitName.Size = New System.Drawing.Size(85, 20)
        Me.TXT_UnitName.TabIndex = 5
        Me.TXT_UnitName.Text = "Text1"
        '
        'LBL_Example
        '
        Me.LBL_Example.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Example.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Example.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Example.Location = New System.Drawing.Point(44, 214)
        Me.LBL_Example.Name = "LBL_Example"
        Me.LBL_Example.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Example.Size = New System.Drawing.Size(265, 18)
        Me.LBL_Example.TabIndex = 17
        Me.LBL_Example.Text = "Example: "
        '
        'LBL_ConvertAdd
        '
        Me.LBL_ConvertAdd.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConvertAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConvertAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConvertAdd.Location = New System.Drawing.Point(178, 188)
        Me.LBL_ConvertAdd.Name = "LBL_ConvertAdd"
        Me.LBL_ConvertAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConvertAdd.Size = New System.Drawing.Size(35, 16)
        Me.LBL_ConvertAdd.TabIndex = 15
        Me.LBL_ConvertAdd.Text = "Add:"
        Me.LBL_ConvertAdd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_ConvertMultiply
        '
        Me.LBL_ConvertMultiply.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConvertMultiply.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConvertMultiply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConvertMultiply.Location = New System.Drawing.Point(34, 188)
        Me.LBL_ConvertMultiply.Name = "LBL_ConvertMultiply"
        Me.LBL_ConvertMultiply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConvertMultiply.Size = New System.Drawing.Size(63, 16)
        Me.LBL_ConvertMultiply.TabIndex = 13
        Me.LBL_ConvertMultiply.Text = "Multiply By:"
        Me.LBL_ConvertMultiply.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_ConvertHeader
        '
        Me.LBL_ConvertHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConvertHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConvertHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConvertHeader.Location = New System.Drawing.Point(20, 162)
        Me.LBL_ConvertHeader.Name = "LBL_ConvertHeader"
        Me.LBL_ConvertHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConvertHeader.Size = New System.Drawing.Size(213, 18)
        Me.LBL_ConvertHeader.TabIndex = 12
        Me.LBL_ConvertHeader.Text = "To Convert Custom Units To Base Units:"
        '
        'LBL_UnitSystem
        '
        Me.LBL_UnitSystem.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_UnitSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UnitSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UnitSystem.Location = New System.Drawing.Point(49, 129)
        Me.LBL_UnitSystem.Name = "LBL_UnitSystem"
        Me.LBL_UnitSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UnitSystem.Size = New System.Drawing.Size(69, 19)
        Me.LBL_UnitSystem.TabIndex = 8
        Me.LBL_UnitSystem.Text = "Unit System:"
        '
        'LBL_Description
        '
        Me.LBL_Description.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Description.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Description.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Description.Location = New System.Drawing.Point(51, 100)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Description.Size = New System.Drawing.Size(71, 18)
        Me.LBL_Description.TabIndex = 6
        Me.LBL_Description.Text = "Description:"
        '
        'LBL_CustomUnit
        '
        Me.LBL_CustomUnit.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CustomUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CustomUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CustomUnit.Location = New System.Drawing.Point(17, 70)
        Me.LBL_CustomUnit.Name = "LBL_CustomUnit"
        Me.LBL_CustomUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CustomUnit.Size = New System.Drawing.Size(98, 18)
        Me.LBL_CustomUnit.TabIndex = 4
        Me.LBL_CustomUnit.Text = "Custom Unit Name:"
        '
        'LBL_BaseUnit
        '
        Me.LBL_BaseUnit.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BaseUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BaseUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BaseUnit.Location = New System.Drawing.Point(75, 35)
        Me.LBL_BaseUnit.Name = "LBL_BaseUnit"
        Me.LBL_BaseUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BaseUnit.Size = New System.Drawing.Size(195, 14)
        Me.LBL_BaseUnit.TabIndex = 3
        Me.LBL_BaseUnit.Text = "Base Unit"
        '
        'LBL_BaseUnitHeader
        '
        Me.LBL_BaseUnitHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BaseUnitHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BaseUnitHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BaseUnitHeader.Location = New System.Drawing.Point(18, 35)
        Me.LBL_BaseUnitHeader.Name = "LBL_BaseUnitHeader"
        Me.LBL_BaseUnitHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BaseUnitHeader.Size = New System.Drawing.Size(61, 14)
        Me.LBL_BaseUnitHeader.TabIndex = 2
        Me.LBL_BaseUnitHeader.Text = "Base Unit:"
        '
        'LBL_UnitType
        '
        Me.LBL_UnitType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_UnitType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UnitType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UnitType.Location = New System.Drawing.Point(75, 17)
        Me.LBL_UnitType.Name = "LBL_UnitType"
        Me.LBL_UnitType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UnitType.Size = New System.Drawing.Size(195, 14)
        Me.LBL_UnitType.TabIndex = 1
        Me.LBL_UnitType.Text = "Unit Type"
        '
        'LBL_UnitTypeHeader
        '
        Me.LBL_UnitTypeHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_UnitTypeHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UnitTypeHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UnitTypeHeader.Location = New System.Drawing.Point(18, 17)
        Me.LBL_UnitTypeHeader.Name = "LBL_UnitTypeHeader"
        Me.LBL_UnitTypeHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UnitTypeHeader.Size = New System.Drawing.Size(61, 14)
        Me.LBL_UnitTypeHeader.TabIndex = 0
        Me.LBL_UnitTypeHeader.Text = "Unit Type:"
        '
        'CustomUnit_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(325, 279)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.TXT_ConvertAdd)
        Me.Controls.Add(Me.TXT_ConvertMultiply)
        Me.Controls.Add(Me.OPT_UnitSystem_Both)
        Me.Controls.Add(Me.OPT_UnitSystem_SI)
        Me.Controls.Add(Me.OPT_UnitSystem_English)
        Me.Controls.Add(Me.TXT_Description)
        Me.Controls.Add(Me.TXT_UnitName)
        Me.Controls.Add(Me.LBL_Example)
        Me.Controls.Add(Me.LBL_ConvertAdd)
        Me.Controls.Add(Me.LBL_ConvertMultiply)
        Me.Controls.Add(Me.LBL_ConvertHeader)
        Me.Controls.Add(Me.LBL_UnitSystem)
        Me.Controls.Add(Me.LBL_Description)
        Me.Controls.Add(Me.LBL_CustomUnit)
        Me.Controls.Add(Me.LBL_BaseUnit)
        Me.Controls.Add(Me.LBL_BaseUnitHeader)
        Me.Controls.Add(Me.LBL_UnitType)
        Me.Controls.Add(Me.LBL_UnitTypeHeader)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomUnit_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Custom Unit Edit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
