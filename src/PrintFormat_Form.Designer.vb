<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintFormat_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
		InitListControls(Me)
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
	Public WithEvents CHK_ModelData As System.Windows.Forms.CheckBox
	Public WithEvents FRM_GeneralOptions As System.Windows.Forms.GroupBox
	Public WithEvents BTN_SelectSpecial_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectSpecial_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectSpecial_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJct_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJct_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJct_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipe_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipe_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipe_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGeneral_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGeneral_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGeneral_All As System.Windows.Forms.Button
	Public WithEvents LST_Special As RENVEVIACheckedListBox
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents LST_Junctions As RENVEVIACheckedListBox
	Public WithEvents LST_Pipes As RENVEVIACheckedListBox
	Public WithEvents LST_General As RENVEVIACheckedListBox
	Public WithEvents BTN_Font As System.Windows.Forms.Button
	Public WithEvents LBL_Font As System.Windows.Forms.Label
	Public WithEvents FRA_Font As System.Windows.Forms.GroupBox
	Public WithEvents CHK_NewPage As System.Windows.Forms.CheckBox
	Public WithEvents FRA_Format As System.Windows.Forms.GroupBox
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents OPT_Delimit As System.Windows.Forms.RadioButton
	Public WithEvents OPT_PreFormatted As System.Windows.Forms.RadioButton
	Public WithEvents CHK_Quotes As System.Windows.Forms.CheckBox
	Public WithEvents FRM_Format As System.Windows.Forms.GroupBox
	Public WithEvents LBL_Special As System.Windows.Forms.Label
	Public WithEvents LBL_Junction As System.Windows.Forms.Label
	Public WithEvents LBL_General As System.Windows.Forms.Label
	Public WithEvents LBL_Pipes As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.FRM_GeneralOptions = New System.Windows.Forms.GroupBox
		Me.CHK_ModelData = New System.Windows.Forms.CheckBox
		Me.BTN_SelectSpecial_All = New System.Windows.Forms.Button
		Me.BTN_SelectSpecial_None = New System.Windows.Forms.Button
		Me.BTN_SelectSpecial_Invert = New System.Windows.Forms.Button
		Me.BTN_SelectJct_None = New System.Windows.Forms.Button
		Me.BTN_SelectJct_Invert = New System.Windows.Forms.Button
		Me.BTN_SelectJct_All = New System.Windows.Forms.Button
		Me.BTN_SelectPipe_None = New System.Windows.Forms.Button
		Me.BTN_SelectPipe_Invert = New System.Windows.Forms.Button
		Me.BTN_SelectPipe_All = New System.Windows.Forms.Button
		Me.BTN_SelectGeneral_None = New System.Windows.Forms.Button
		Me.BTN_SelectGeneral_Invert = New System.Windows.Forms.Button
		Me.BTN_SelectGeneral_All = New System.Windows.Forms.Button
		Me.BTN_Cancel = New System.Windows.Forms.Button
		Me.FRA_Font = New System.Windows.Forms.GroupBox
		Me.LBL_Font = New System.Windows.Forms.Label
		Me.BTN_Font = New System.Windows.Forms.Button
		Me.FRA_Format = New System.Windows.Forms.GroupBox
		Me.CHK_NewPage = New System.Windows.Forms.CheckBox
		Me.BTN_Help = New System.Windows.Forms.Button
		Me.BTN_OK = New System.Windows.Forms.Button
		Me.FRM_Format = New System.Windows.Forms.GroupBox
		Me.cmb_Delimiter = New System.Windows.Forms.ComboBox
		Me.OPT_PreFormatted = New System.Windows.Forms.RadioButton
		Me.CHK_Quotes = New System.Windows.Forms.CheckBox
		Me.OPT_Delimit = New System.Windows.Forms.RadioButton
		Me.Opt_Format_Excel = New System.Windows.Forms.RadioButton
		Me.LBL_Special = New System.Windows.Forms.Label
		Me.LBL_Junction = New System.Windows.Forms.Label
		Me.LBL_General = New System.Windows.Forms.Label
		Me.LBL_Pipes = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.lblSep3 = New System.Windows.Forms.Label
		Me.lblSep2 = New System.Windows.Forms.Label
		Me.lblSep1 = New System.Windows.Forms.Label
		Me.lblstatus = New System.Windows.Forms.Label
		Me.LST_Special = New RENVEVIACheckedListBox
		Me.LST_Junctions = New RENVEVIACheckedListBox
		Me.LST_Pipes = New RENVEVIACheckedListBox
		Me.LST_General = New RENVEVIACheckedListBox
		Me.FRM_GeneralOptions.SuspendLayout()
		Me.FRA_Font.SuspendLayout()
		Me.FRA_Format.SuspendLayout()
		Me.FRM_Format.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		Me.FRM_GeneralOptions.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_GeneralOptions.Controls.Add(Me.CHK_ModelData)
		Me.FRM_GeneralOptions.Dock = System.Windows.Forms.DockStyle.Top
		Me.FRM_GeneralOptions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_GeneralOptions.Location = New System.Drawing.Point(0, 159)
		Me.FRM_GeneralOptions.Name = "FRM_GeneralOptions"
		Me.FRM_GeneralOptions.Padding = New System.Windows.Forms.Padding(10)
		Me.FRM_GeneralOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_GeneralOptions.Size = New System.Drawing.Size(276, 51)
		Me.FRM_GeneralOptions.TabIndex = 2
		Me.FRM_GeneralOptions.TabStop = False
		Me.FRM_GeneralOptions.Text = "General Options"
		Me.CHK_ModelData.AutoSize = True
		Me.CHK_ModelData.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_ModelData.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_ModelData.Dock = System.Windows.Forms.DockStyle.Top
		Me.CHK_ModelData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_ModelData.Location = New System.Drawing.Point(10, 23)
		Me.CHK_ModelData.Name = "CHK_ModelData"
		Me.CHK_ModelData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_ModelData.Size = New System.Drawing.Size(256, 17)
		Me.CHK_ModelData.TabIndex = 0
		Me.CHK_ModelData.Text = "Include Model Data With Output"
		Me.CHK_ModelData.UseVisualStyleBackColor = False
		Me.BTN_SelectSpecial_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectSpecial_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectSpecial_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectSpecial_All.Location = New System.Drawing.Point(316, 505)
		Me.BTN_SelectSpecial_All.Name = "BTN_SelectSpecial_All"
		Me.BTN_SelectSpecial_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectSpecial_All.Size = New System.Drawing.Size(40, 21)
		Me.BTN_SelectSpecial_All.TabIndex = 16
		Me.BTN_SelectSpecial_All.Text = "All"
		Me.BTN_SelectSpecial_All.UseVisualStyleBackColor = False
		Me.BTN_SelectSpecial_All.Visible = False
		Me.BTN_SelectSpecial_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectSpecial_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectSpecial_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectSpecial_None.Location = New System.Drawing.Point(356, 505)
		Me.BTN_SelectSpecial_None.Name = "BTN_SelectSpecial_None"
		Me.BTN_SelectSpecial_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectSpecial_None.Size = New System.Drawing.Size(43, 21)
		Me.BTN_SelectSpecial_None.TabIndex = 17
		Me.BTN_SelectSpecial_None.Text = "None"
		Me.BTN_SelectSpecial_None.UseVisualStyleBackColor = False
		Me.BTN_SelectSpecial_None.Visible = False
		Me.BTN_SelectSpecial_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectSpecial_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectSpecial_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectSpecial_Invert.Location = New System.Drawing.Point(399, 505)
		Me.BTN_SelectSpecial_Invert.Name = "BTN_SelectSpecial_Invert"
		Me.BTN_SelectSpecial_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectSpecial_Invert.Size = New System.Drawing.Size(43, 21)
		Me.BTN_SelectSpecial_Invert.TabIndex = 18
		Me.BTN_SelectSpecial_Invert.Text = "Invert"
		Me.BTN_SelectSpecial_Invert.UseVisualStyleBackColor = False
		Me.BTN_SelectSpecial_Invert.Visible = False
		Me.BTN_SelectJct_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectJct_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectJct_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectJct_None.Location = New System.Drawing.Point(57, 505)
		Me.BTN_SelectJct_None.Name = "BTN_SelectJct_None"
		Me.BTN_SelectJct_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectJct_None.Size = New System.Drawing.Size(43, 22)
		Me.BTN_SelectJct_None.TabIndex = 12
		Me.BTN_SelectJct_None.Text = "None"
		Me.BTN_SelectJct_None.UseVisualStyleBackColor = False
		Me.BTN_SelectJct_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectJct_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectJct_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectJct_Invert.Location = New System.Drawing.Point(100, 505)
		Me.BTN_SelectJct_Invert.Name = "BTN_SelectJct_Invert"
		Me.BTN_SelectJct_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectJct_Invert.Size = New System.Drawing.Size(43, 22)
		Me.BTN_SelectJct_Invert.TabIndex = 13
		Me.BTN_SelectJct_Invert.Text = "Invert"
		Me.BTN_SelectJct_Invert.UseVisualStyleBackColor = False
		Me.BTN_SelectJct_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectJct_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectJct_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectJct_All.Location = New System.Drawing.Point(17, 505)
		Me.BTN_SelectJct_All.Name = "BTN_SelectJct_All"
		Me.BTN_SelectJct_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectJct_All.Size = New System.Drawing.Size(40, 22)
		Me.BTN_SelectJct_All.TabIndex = 11
		Me.BTN_SelectJct_All.Text = "All"
		Me.BTN_SelectJct_All.UseVisualStyleBackColor = False
		Me.BTN_SelectPipe_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectPipe_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectPipe_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectPipe_None.Location = New System.Drawing.Point(57, 320)
		Me.BTN_SelectPipe_None.Name = "BTN_SelectPipe_None"
		Me.BTN_SelectPipe_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectPipe_None.Size = New System.Drawing.Size(43, 22)
		Me.BTN_SelectPipe_None.TabIndex = 7
		Me.BTN_SelectPipe_None.Text = "None"
		Me.BTN_SelectPipe_None.UseVisualStyleBackColor = False
		Me.BTN_SelectPipe_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectPipe_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectPipe_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectPipe_Invert.Location = New System.Drawing.Point(100, 320)
		Me.BTN_SelectPipe_Invert.Name = "BTN_SelectPipe_Invert"
		Me.BTN_SelectPipe_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectPipe_Invert.Size = New System.Drawing.Size(43, 22)
		Me.BTN_SelectPipe_Invert.TabIndex = 8
		Me.BTN_SelectPipe_Invert.Text = "Invert"
		Me.BTN_SelectPipe_Invert.UseVisualStyleBackColor = False
		Me.BTN_SelectPipe_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectPipe_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectPipe_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectPipe_All.Location = New System.Drawing.Point(17, 320)
		Me.BTN_SelectPipe_All.Name = "BTN_SelectPipe_All"
		Me.BTN_SelectPipe_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectPipe_All.Size = New System.Drawing.Size(40, 22)
		Me.BTN_SelectPipe_All.TabIndex = 6
		Me.BTN_SelectPipe_All.Text = "All"
		Me.BTN_SelectPipe_All.UseVisualStyleBackColor = False
		Me.BTN_SelectGeneral_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectGeneral_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectGeneral_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectGeneral_None.Location = New System.Drawing.Point(57, 167)
		Me.BTN_SelectGeneral_None.Name = "BTN_SelectGeneral_None"
		Me.BTN_SelectGeneral_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectGeneral_None.Size = New System.Drawing.Size(43, 22)
		Me.BTN_SelectGeneral_None.TabIndex = 12
		Me.BTN_SelectGeneral_None.Text = "None"
		Me.BTN_SelectGeneral_None.UseVisualStyleBackColor = False
		Me.BTN_SelectGeneral_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectGeneral_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectGeneral_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectGeneral_Invert.Location = New System.Drawing.Point(100, 167)
		Me.BTN_SelectGeneral_Invert.Name = "BTN_SelectGeneral_Invert"
		Me.BTN_SelectGeneral_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectGeneral_Invert.Size = New System.Drawing.Size(43, 22)
		Me.BTN_SelectGeneral_Invert.TabIndex = 3
		Me.BTN_SelectGeneral_Invert.Text = "Invert"
		Me.BTN_SelectGeneral_Invert.UseVisualStyleBackColor = False
		Me.BTN_SelectGeneral_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectGeneral_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectGeneral_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectGeneral_All.Location = New System.Drawing.Point(17, 167)
		Me.BTN_SelectGeneral_All.Name = "BTN_SelectGeneral_All"
		Me.BTN_SelectGeneral_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectGeneral_All.Size = New System.Drawing.Size(40, 22)
		Me.BTN_SelectGeneral_All.TabIndex = 11
		Me.BTN_SelectGeneral_All.Text = "All"
		Me.BTN_SelectGeneral_All.UseVisualStyleBackColor = False
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(406, 542)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Cancel.TabIndex = 2
		Me.BTN_Cancel.Text = "   Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		Me.FRA_Font.AutoSize = True
		Me.FRA_Font.BackColor = System.Drawing.SystemColors.Control
		Me.FRA_Font.Controls.Add(Me.LBL_Font)
		Me.FRA_Font.Controls.Add(Me.BTN_Font)
		Me.FRA_Font.Dock = System.Windows.Forms.DockStyle.Top
		Me.FRA_Font.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRA_Font.Location = New System.Drawing.Point(0, 214)
		Me.FRA_Font.Name = "FRA_Font"
		Me.FRA_Font.Padding = New System.Windows.Forms.Padding(10, 4, 10, 10)
		Me.FRA_Font.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRA_Font.Size = New System.Drawing.Size(276, 53)
		Me.FRA_Font.TabIndex = 3
		Me.FRA_Font.TabStop = False
		Me.FRA_Font.Text = "Font"
		Me.LBL_Font.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Font.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Font.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LBL_Font.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Font.Location = New System.Drawing.Point(10, 43)
		Me.LBL_Font.Name = "LBL_Font"
		Me.LBL_Font.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
		Me.LBL_Font.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Font.Size = New System.Drawing.Size(256, 0)
		Me.LBL_Font.TabIndex = 1
		Me.LBL_Font.Text = "This is the Font"
		Me.BTN_Font.AutoSize = True
		Me.BTN_Font.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Font.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Font.Dock = System.Windows.Forms.DockStyle.Top
		Me.BTN_Font.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Font.Location = New System.Drawing.Point(10, 17)
		Me.BTN_Font.Name = "BTN_Font"
		Me.BTN_Font.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Font.Size = New System.Drawing.Size(256, 26)
		Me.BTN_Font.TabIndex = 0
		Me.BTN_Font.Text = "&Font Select..."
		Me.BTN_Font.UseVisualStyleBackColor = False
		Me.FRA_Format.BackColor = System.Drawing.SystemColors.Control
		Me.FRA_Format.Controls.Add(Me.CHK_NewPage)
		Me.FRA_Format.Dock = System.Windows.Forms.DockStyle.Top
		Me.FRA_Format.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRA_Format.Location = New System.Drawing.Point(0, 0)
		Me.FRA_Format.Name = "FRA_Format"
		Me.FRA_Format.Padding = New System.Windows.Forms.Padding(0)
		Me.FRA_Format.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRA_Format.Size = New System.Drawing.Size(276, 42)
		Me.FRA_Format.TabIndex = 0
		Me.FRA_Format.TabStop = False
		Me.FRA_Format.Text = "Formatting Options"
		Me.CHK_NewPage.AutoSize = True
		Me.CHK_NewPage.Checked = True
		Me.CHK_NewPage.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_NewPage.Location = New System.Drawing.Point(10, 19)
		Me.CHK_NewPage.Name = "CHK_NewPage"
		Me.CHK_NewPage.Size = New System.Drawing.Size(183, 17)
		Me.CHK_NewPage.TabIndex = 0
		Me.CHK_NewPage.Text = "Start Each Sectio&n on New Page"
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(502, 542)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Help.TabIndex = 20
		Me.BTN_Help.Text = "  &Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(310, 542)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
		Me.BTN_OK.TabIndex = 1
		Me.BTN_OK.Text = "&OK"
		Me.BTN_OK.UseVisualStyleBackColor = False
		Me.FRM_Format.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Format.Controls.Add(Me.cmb_Delimiter)
		Me.FRM_Format.Controls.Add(Me.OPT_PreFormatted)
		Me.FRM_Format.Controls.Add(Me.CHK_Quotes)
		Me.FRM_Format.Controls.Add(Me.OPT_Delimit)
		Me.FRM_Format.Controls.Add(Me.Opt_Format_Excel)
		Me.FRM_Format.Dock = System.Windows.Forms.DockStyle.Top
		Me.FRM_Format.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Format.Location = New System.Drawing.Point(0, 46)
		Me.FRM_Format.Name = "FRM_Format"
		Me.FRM_Format.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Format.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Format.Size = New System.Drawing.Size(276, 109)
		Me.FRM_Format.TabIndex = 1
		Me.FRM_Format.TabStop = False
		Me.FRM_Format.Text = "File Type"
		Me.FRM_Format.Visible = False
		Me.cmb_Delimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_Delimiter.FormattingEnabled = True
		Me.cmb_Delimiter.Items.AddRange(New Object() {"Comma", "Tab", "Single Space", "Double Space"})
		Me.cmb_Delimiter.Location = New System.Drawing.Point(125, 37)
		Me.cmb_Delimiter.Name = "cmb_Delimiter"
		Me.cmb_Delimiter.Size = New System.Drawing.Size(129, 21)
		Me.cmb_Delimiter.TabIndex = 6
		Me.OPT_PreFormatted.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_PreFormatted.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_PreFormatted.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_PreFormatted.Location = New System.Drawing.Point(10, 83)
		Me.OPT_PreFormatted.Name = "OPT_PreFormatted"
		Me.OPT_PreFormatted.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_PreFormatted.Size = New System.Drawing.Size(170, 19)
		Me.OPT_PreFormatted.TabIndex = 1
		Me.OPT_PreFormatted.Tag = "1"
		Me.OPT_PreFormatted.Text = "&Preformatted Report"
		Me.OPT_PreFormatted.UseVisualStyleBackColor = False
		Me.CHK_Quotes.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Quotes.Checked = True
		Me.CHK_Quotes.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_Quotes.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Quotes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Quotes.Location = New System.Drawing.Point(125, 64)
		Me.CHK_Quotes.Name = "CHK_Quotes"
		Me.CHK_Quotes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Quotes.Size = New System.Drawing.Size(142, 18)
		Me.CHK_Quotes.TabIndex = 4
		Me.CHK_Quotes.Text = "&Enclose Text in Quotes"
		Me.CHK_Quotes.UseVisualStyleBackColor = False
		Me.OPT_Delimit.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Delimit.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Delimit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Delimit.Location = New System.Drawing.Point(10, 38)
		Me.OPT_Delimit.Name = "OPT_Delimit"
		Me.OPT_Delimit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Delimit.Size = New System.Drawing.Size(113, 19)
		Me.OPT_Delimit.TabIndex = 0
		Me.OPT_Delimit.Tag = "0"
		Me.OPT_Delimit.Text = "&Delimited Text File"
		Me.OPT_Delimit.UseVisualStyleBackColor = False
		Me.Opt_Format_Excel.BackColor = System.Drawing.SystemColors.Control
		Me.Opt_Format_Excel.Checked = True
		Me.Opt_Format_Excel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Opt_Format_Excel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Opt_Format_Excel.Location = New System.Drawing.Point(10, 17)
		Me.Opt_Format_Excel.Name = "Opt_Format_Excel"
		Me.Opt_Format_Excel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Opt_Format_Excel.Size = New System.Drawing.Size(256, 19)
		Me.Opt_Format_Excel.TabIndex = 5
		Me.Opt_Format_Excel.TabStop = True
		Me.Opt_Format_Excel.Tag = "0"
		Me.Opt_Format_Excel.Text = "E&xcel"
		Me.Opt_Format_Excel.UseVisualStyleBackColor = False
		Me.LBL_Special.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Special.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Special.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Special.Location = New System.Drawing.Point(316, 393)
		Me.LBL_Special.Name = "LBL_Special"
		Me.LBL_Special.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Special.Size = New System.Drawing.Size(123, 13)
		Me.LBL_Special.TabIndex = 15
		Me.LBL_Special.Text = "Speci&al Output:"
		Me.LBL_Special.Visible = False
		Me.LBL_Junction.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Junction.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Junction.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Junction.Location = New System.Drawing.Point(17, 351)
		Me.LBL_Junction.Name = "LBL_Junction"
		Me.LBL_Junction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Junction.Size = New System.Drawing.Size(123, 13)
		Me.LBL_Junction.TabIndex = 10
		Me.LBL_Junction.Text = "&Junction Output:"
		Me.LBL_General.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_General.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_General.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_General.Location = New System.Drawing.Point(17, 14)
		Me.LBL_General.Name = "LBL_General"
		Me.LBL_General.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_General.Size = New System.Drawing.Size(123, 13)
		Me.LBL_General.TabIndex = 0
		Me.LBL_General.Text = "&General Output:"
		Me.LBL_Pipes.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Pipes.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Pipes.Location = New System.Drawing.Point(17, 199)
		Me.LBL_Pipes.Name = "LBL_Pipes"
		Me.LBL_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Pipes.Size = New System.Drawing.Size(123, 13)
		Me.LBL_Pipes.TabIndex = 5
		Me.LBL_Pipes.Text = "&Pipe Output:"
		Me.Panel1.Controls.Add(Me.FRA_Font)
		Me.Panel1.Controls.Add(Me.lblSep3)
		Me.Panel1.Controls.Add(Me.FRM_GeneralOptions)
		Me.Panel1.Controls.Add(Me.lblSep2)
		Me.Panel1.Controls.Add(Me.FRM_Format)
		Me.Panel1.Controls.Add(Me.lblSep1)
		Me.Panel1.Controls.Add(Me.FRA_Format)
		Me.Panel1.Location = New System.Drawing.Point(316, 24)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(276, 341)
		Me.Panel1.TabIndex = 37
		Me.lblSep3.BackColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblSep3.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblSep3.ForeColor = System.Drawing.SystemColors.Control
		Me.lblSep3.Location = New System.Drawing.Point(0, 210)
		Me.lblSep3.Name = "lblSep3"
		Me.lblSep3.Size = New System.Drawing.Size(276, 4)
		Me.lblSep3.TabIndex = 5
		Me.lblSep2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblSep2.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblSep2.ForeColor = System.Drawing.SystemColors.Control
		Me.lblSep2.Location = New System.Drawing.Point(0, 155)
		Me.lblSep2.Name = "lblSep2"
		Me.lblSep2.Size = New System.Drawing.Size(276, 4)
		Me.lblSep2.TabIndex = 6
		Me.lblSep1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lblSep1.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblSep1.ForeColor = System.Drawing.SystemColors.Control
		Me.lblSep1.Location = New System.Drawing.Point(0, 42)
		Me.lblSep1.Name = "lblSep1"
		Me.lblSep1.Size = New System.Drawing.Size(276, 4)
		Me.lblSep1.TabIndex = 4
		Me.lblstatus.AutoSize = True
		Me.lblstatus.Location = New System.Drawing.Point(113, 517)
		Me.lblstatus.Name = "lblstatus"
		Me.lblstatus.Size = New System.Drawing.Size(0, 13)
		Me.lblstatus.TabIndex = 41
		Me.LST_Special.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Special.CheckOnClick = True
		Me.LST_Special.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Special.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Special.IntegralHeight = False
		Me.LST_Special.Location = New System.Drawing.Point(316, 408)
		Me.LST_Special.Name = "LST_Special"
		Me.LST_Special.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Special.SelectedIndexLast = 0
		Me.LST_Special.Size = New System.Drawing.Size(277, 94)
		Me.LST_Special.TabIndex = 19
		Me.LST_Special.Visible = False
		Me.LST_Junctions.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Junctions.CheckOnClick = True
		Me.LST_Junctions.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Junctions.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Junctions.IntegralHeight = False
		Me.LST_Junctions.Location = New System.Drawing.Point(17, 367)
		Me.LST_Junctions.Name = "LST_Junctions"
		Me.LST_Junctions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Junctions.SelectedIndexLast = 0
		Me.LST_Junctions.Size = New System.Drawing.Size(277, 135)
		Me.LST_Junctions.TabIndex = 14
		Me.LST_Pipes.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Pipes.CheckOnClick = True
		Me.LST_Pipes.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Pipes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Pipes.IntegralHeight = False
		Me.LST_Pipes.Location = New System.Drawing.Point(17, 216)
		Me.LST_Pipes.Name = "LST_Pipes"
		Me.LST_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Pipes.SelectedIndexLast = 0
		Me.LST_Pipes.Size = New System.Drawing.Size(277, 101)
		Me.LST_Pipes.TabIndex = 9
		Me.LST_General.BackColor = System.Drawing.SystemColors.Window
		Me.LST_General.CheckOnClick = True
		Me.LST_General.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_General.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_General.IntegralHeight = False
		Me.LST_General.Location = New System.Drawing.Point(17, 31)
		Me.LST_General.Name = "LST_General"
		Me.LST_General.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_General.SelectedIndexLast = 0
		Me.LST_General.Size = New System.Drawing.Size(278, 133)
		Me.LST_General.TabIndex = 4
		Me.AcceptButton = Me.BTN_OK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(608, 578)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblstatus)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.BTN_SelectSpecial_All)
		Me.Controls.Add(Me.BTN_SelectSpecial_None)
		Me.Controls.Add(Me.BTN_SelectSpecial_Invert)
		Me.Controls.Add(Me.BTN_SelectJct_None)
		Me.Controls.Add(Me.BTN_SelectJct_Invert)
		Me.Controls.Add(Me.BTN_SelectJct_All)
		Me.Controls.Add(Me.BTN_SelectPipe_None)
		Me.Controls.Add(Me.BTN_SelectPipe_Invert)
		Me.Controls.Add(Me.BTN_SelectPipe_All)
		Me.Controls.Add(Me.BTN_SelectGeneral_None)
		Me.Controls.Add(Me.BTN_SelectGeneral_Invert)
		Me.Controls.Add(Me.BTN_SelectGeneral_All)
		Me.Controls.Add(Me.LST_Special)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.LST_Junctions)
		Me.Controls.Add(Me.LST_Pipes)
		Me.Controls.Add(Me.LST_General)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.LBL_Special)
		Me.Controls.Add(Me.LBL_Junction)
		Me.Controls.Add(Me.LBL_General)
		Me.Controls.Add(Me.LBL_Pipes)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(237, 384)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PrintFormat_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Print Settings"
		Me.FRM_GeneralOptions.ResumeLayout(False)
		Me.FRM_GeneralOptions.PerformLayout()
		Me.FRA_Font.ResumeLayout(False)
		Me.FRA_Font.PerformLayout()
		Me.FRA_Format.ResumeLayout(False)
		Me.FRA_Format.PerformLayout()
		Me.FRM_Format.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Public WithEvents Opt_Format_Excel As System.Windows.Forms.RadioButton
	Friend WithEvents lblstatus As System.Windows.Forms.Label
	Friend WithEvents cmb_Delimiter As System.Windows.Forms.ComboBox
	Friend WithEvents lblSep3 As System.Windows.Forms.Label
	Friend WithEvents lblSep2 As System.Windows.Forms.Label
	Friend WithEvents lblSep1 As System.Windows.Forms.Label
#End Region
End Class
