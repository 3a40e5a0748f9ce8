<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class GlobalEdit_JctCommon_Form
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
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
	Public WithEvents CMB_ElevationUnits As UnitComboBox
	Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
	Public WithEvents CMB_InitialPressureUnits As UnitComboBox
	Public WithEvents OPT_InitialPressure As System.Windows.Forms.RadioButton
	Public WithEvents OPT_InitialHead As System.Windows.Forms.RadioButton
	Public WithEvents CMB_InitialTemperatureUnits As UnitComboBox
	Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
	Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
	Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
	Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
	Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
	Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
	Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
	Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
	Public WithEvents CMB_IconSize As RENVEVIAComboBox
	Public WithEvents LBL_IconSize As System.Windows.Forms.Label
	Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
	Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
	Public WithEvents LBL_JunctionFrictionLoss As System.Windows.Forms.Label
	Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
	Public WithEvents LBL_Elevation As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.BTN_OK = New System.Windows.Forms.Button
		Me.BTN_Help = New System.Windows.Forms.Button
		Me.BTN_Cancel = New System.Windows.Forms.Button
		Me.TXT_Elevation = New System.Windows.Forms.TextBox
		Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox
		Me.TXT_InitialPressure = New System.Windows.Forms.TextBox
		Me.OPT_InitialPressure = New System.Windows.Forms.RadioButton
		Me.OPT_InitialHead = New System.Windows.Forms.RadioButton
		Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox
		Me.LBL_InitialPressure = New System.Windows.Forms.Label
		Me.LBL_InitialTemperature = New System.Windows.Forms.Label
		Me.FRM_Display = New System.Windows.Forms.GroupBox
		Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox
		Me.CHK_DisplayName = New System.Windows.Forms.CheckBox
		Me.FRM_Icon = New System.Windows.Forms.GroupBox
		Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox
		Me.LBL_IconSize = New System.Windows.Forms.Label
		Me.FRM_Design = New System.Windows.Forms.GroupBox
		Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox
		Me.LBL_JunctionFrictionLoss = New System.Windows.Forms.Label
		Me.LBL_Elevation = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.BTN_DAInvert = New System.Windows.Forms.Button
		Me.BTN_DAAll = New System.Windows.Forms.Button
		Me.BTN_DANone = New System.Windows.Forms.Button
		Me.TXT_Notes = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.PNL_Elevation = New System.Windows.Forms.Panel
		Me.PNL_DesignAlerts = New System.Windows.Forms.Panel
		Me.PNL_Notes = New System.Windows.Forms.Panel
		Me.LST_DesignAlerts = New RENVEVIACheckedListBox()
		Me.CMB_ElevationUnits = New UnitComboBox()
		Me.CMB_InitialPressureUnits = New UnitComboBox()
		Me.CMB_InitialTemperatureUnits = New UnitComboBox()
		Me.CMB_IconSize = New RENVEVIAComboBox()
		Me.FRM_InitialPressure.SuspendLayout()
		Me.FRM_Display.SuspendLayout()
		Me.FRM_Icon.SuspendLayout()
		Me.FRM_Design.SuspendLayout()
		Me.PNL_Elevation.SuspendLayout()
		Me.PNL_DesignAlerts.SuspendLayout()
		Me.PNL_Notes.SuspendLayout()
		Me.SuspendLayout()
		Me.BTN_OK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(179, 474)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
		Me.BTN_OK.TabIndex = 12
		Me.BTN_OK.Text = "&OK"
		Me.BTN_OK.UseVisualStyleBackColor = False
		Me.BTN_Help.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(378, 474)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Help.TabIndex = 14
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		Me.BTN_Cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(274, 474)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Cancel.TabIndex = 13
		Me.BTN_Cancel.Text = "     Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		Me.TXT_Elevation.AcceptsReturn = True
		Me.TXT_Elevation.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Elevation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Elevation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Elevation.Location = New System.Drawing.Point(61, 0)
		Me.TXT_Elevation.MaxLength = 0
		Me.TXT_Elevation.Name = "TXT_Elevation"
		Me.TXT_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Elevation.Size = New System.Drawing.Size(75, 20)
		Me.TXT_Elevation.TabIndex = 5
		Me.FRM_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_InitialPressure.Controls.Add(TXT_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(CMB_InitialPressureUnits)
		Me.FRM_InitialPressure.Controls.Add(OPT_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(OPT_InitialHead)
		Me.FRM_InitialPressure.Controls.Add(CMB_InitialTemperatureUnits)
		Me.FRM_InitialPressure.Controls.Add(TXT_InitialTemperature)
		Me.FRM_InitialPressure.Controls.Add(LBL_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(LBL_InitialTemperature)
		Me.FRM_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_InitialPressure.Location = New System.Drawing.Point(15, 14)
		Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
		Me.FRM_InitialPressure.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_InitialPressure.Size = New System.Drawing.Size(205, 102)
		Me.FRM_InitialPressure.TabIndex = 1
		Me.FRM_InitialPressure.TabStop = False
		Me.FRM_InitialPressure.Text = "Initial Guesses"
		Me.TXT_InitialPressure.AcceptsReturn = True
		Me.TXT_InitialPressure.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InitialPressure.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InitialPressure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InitialPressure.Location = New System.Drawing.Point(14, 35)
		Me.TXT_InitialPressure.MaxLength = 0
		Me.TXT_InitialPressure.Name = "TXT_InitialPressure"
		Me.TXT_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InitialPressure.Size = New System.Drawing.Size(67, 20)
		Me.TXT_InitialPressure.TabIndex = 3
		Me.OPT_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_InitialPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_InitialPressure.Location = New System.Drawing.Point(107, 15)
		Me.OPT_InitialPressure.Name = "OPT_InitialPressure"
		Me.OPT_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_InitialPressure.Size = New System.Drawing.Size(73, 18)
		Me.OPT_InitialPressure.TabIndex = 2
		Me.OPT_InitialPressure.TabStop = True
		Me.OPT_InitialPressure.Tag = "1"
		Me.OPT_InitialPressure.Text = "Pressu&re"
		Me.OPT_InitialPressure.UseVisualStyleBackColor = False
		Me.OPT_InitialHead.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_InitialHead.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_InitialHead.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_InitialHead.Location = New System.Drawing.Point(16, 12)
		Me.OPT_InitialHead.Name = "OPT_InitialHead"
		Me.OPT_InitialHead.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_InitialHead.Size = New System.Drawing.Size(82, 21)
		Me.OPT_InitialHead.TabIndex = 0
		Me.OPT_InitialHead.TabStop = True
		Me.OPT_InitialHead.Tag = "0"
		Me.OPT_InitialHead.Text = "Hea&d (HGL)"
		Me.OPT_InitialHead.UseVisualStyleBackColor = False
		Me.TXT_InitialTemperature.AcceptsReturn = True
		Me.TXT_InitialTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InitialTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InitialTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InitialTemperature.Location = New System.Drawing.Point(14, 73)
		Me.TXT_InitialTemperature.MaxLength = 0
		Me.TXT_InitialTemperature.Name = "TXT_InitialTemperature"
		Me.TXT_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InitialTemperature.Size = New System.Drawing.Size(67, 20)
		Me.TXT_InitialTemperature.TabIndex = 6
		Me.LBL_InitialPressure.BackColor = System.Drawing.Color.Transparent
		Me.LBL_InitialPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InitialPressure.Location = New System.Drawing.Point(14, 20)
		Me.LBL_InitialPressure.Name = "LBL_InitialPressure"
		Me.LBL_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InitialPressure.Size = New System.Drawing.Size(135, 13)
		Me.LBL_InitialPressure.TabIndex = 1
		Me.LBL_InitialPressure.Text = "Initial &Pressure:"
		Me.LBL_InitialTemperature.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_InitialTemperature.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InitialTemperature.Location = New System.Drawing.Point(15, 58)
		Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
		Me.LBL_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InitialTemperature.Size = New System.Drawing.Size(135, 13)
		Me.LBL_InitialTemperature.TabIndex = 5
		Me.LBL_InitialTemperature.Text = "Ini&tial Temperature:"
		Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Display.Controls.Add(CHK_DisplayNumber)
		Me.FRM_Display.Controls.Add(CHK_DisplayName)
		Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Display.Location = New System.Drawing.Point(649, 86)
		Me.FRM_Display.Name = "FRM_Display"
		Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Display.Size = New System.Drawing.Size(205, 58)
		Me.FRM_Display.TabIndex = 0
		Me.FRM_Display.TabStop = False
		Me.FRM_Display.Text = "Display On Workspace"
		Me.FRM_Display.Visible = False
		Me.CHK_DisplayNumber.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayNumber.Checked = True
		Me.CHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_DisplayNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayNumber.Location = New System.Drawing.Point(16, 16)
		Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
		Me.CHK_DisplayNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayNumber.Size = New System.Drawing.Size(127, 19)
		Me.CHK_DisplayNumber.TabIndex = 0
		Me.CHK_DisplayNumber.Text = "Junction Num&ber"
		Me.CHK_DisplayNumber.UseVisualStyleBackColor = False
		Me.CHK_DisplayName.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayName.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayName.Location = New System.Drawing.Point(16, 35)
		Me.CHK_DisplayName.Name = "CHK_DisplayName"
		Me.CHK_DisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayName.Size = New System.Drawing.Size(127, 19)
		Me.CHK_DisplayName.TabIndex = 1
		Me.CHK_DisplayName.Text = "J&unction Name"
		Me.CHK_DisplayName.UseVisualStyleBackColor = False
		Me.FRM_Icon.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Icon.Controls.Add(CHK_DefaultIconSize)
		Me.FRM_Icon.Controls.Add(CMB_IconSize)
		Me.FRM_Icon.Controls.Add(LBL_IconSize)
		Me.FRM_Icon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Icon.Location = New System.Drawing.Point(649, 14)
		Me.FRM_Icon.Name = "FRM_Icon"
		Me.FRM_Icon.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Icon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Icon.Size = New System.Drawing.Size(237, 66)
		Me.FRM_Icon.TabIndex = 3
		Me.FRM_Icon.TabStop = False
		Me.FRM_Icon.Text = "Workspace Icon"
		Me.FRM_Icon.Visible = False
		Me.CHK_DefaultIconSize.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DefaultIconSize.Checked = True
		Me.CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_DefaultIconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DefaultIconSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(15, 16)
		Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
		Me.CHK_DefaultIconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(181, 17)
		Me.CHK_DefaultIconSize.TabIndex = 0
		Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
		Me.CHK_DefaultIconSize.UseVisualStyleBackColor = False
		Me.LBL_IconSize.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_IconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_IconSize.Enabled = False
		Me.LBL_IconSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_IconSize.Location = New System.Drawing.Point(31, 38)
		Me.LBL_IconSize.Name = "LBL_IconSize"
		Me.LBL_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_IconSize.Size = New System.Drawing.Size(92, 14)
		Me.LBL_IconSize.TabIndex = 1
		Me.LBL_IconSize.Text = "Custom Icon Si&ze:"
		Me.FRM_Design.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Design.Controls.Add(TXT_DesignFactorJct)
		Me.FRM_Design.Controls.Add(LBL_JunctionFrictionLoss)
		Me.FRM_Design.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Design.Location = New System.Drawing.Point(227, 14)
		Me.FRM_Design.Name = "FRM_Design"
		Me.FRM_Design.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Design.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Design.Size = New System.Drawing.Size(237, 58)
		Me.FRM_Design.TabIndex = 2
		Me.FRM_Design.TabStop = False
		Me.FRM_Design.Text = "Design Factor"
		Me.TXT_DesignFactorJct.AcceptsReturn = True
		Me.TXT_DesignFactorJct.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_DesignFactorJct.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_DesignFactorJct.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_DesignFactorJct.Location = New System.Drawing.Point(148, 22)
		Me.TXT_DesignFactorJct.MaxLength = 0
		Me.TXT_DesignFactorJct.Name = "TXT_DesignFactorJct"
		Me.TXT_DesignFactorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_DesignFactorJct.Size = New System.Drawing.Size(33, 20)
		Me.TXT_DesignFactorJct.TabIndex = 1
		Me.TXT_DesignFactorJct.Text = "1"
		Me.LBL_JunctionFrictionLoss.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_JunctionFrictionLoss.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_JunctionFrictionLoss.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_JunctionFrictionLoss.Location = New System.Drawing.Point(15, 24)
		Me.LBL_JunctionFrictionLoss.Name = "LBL_JunctionFrictionLoss"
		Me.LBL_JunctionFrictionLoss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_JunctionFrictionLoss.Size = New System.Drawing.Size(132, 17)
		Me.LBL_JunctionFrictionLoss.TabIndex = 0
		Me.LBL_JunctionFrictionLoss.Text = "Junction &Friction Loss:"
		Me.LBL_Elevation.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Elevation.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Elevation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Elevation.Location = New System.Drawing.Point(3, 2)
		Me.LBL_Elevation.Name = "LBL_Elevation"
		Me.LBL_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Elevation.Size = New System.Drawing.Size(65, 13)
		Me.LBL_Elevation.TabIndex = 4
		Me.LBL_Elevation.Text = "Ele&vation:"
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(1, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(185, 14)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "D&efined Design Alerts:"
		Me.BTN_DAInvert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAInvert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAInvert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAInvert.Location = New System.Drawing.Point(83, 147)
		Me.BTN_DAInvert.Name = "BTN_DAInvert"
		Me.BTN_DAInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAInvert.Size = New System.Drawing.Size(48, 21)
		Me.BTN_DAInvert.TabIndex = 11
		Me.BTN_DAInvert.Text = "Invert"
		Me.BTN_DAInvert.UseVisualStyleBackColor = False
		Me.BTN_DAAll.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAAll.Location = New System.Drawing.Point(1, 147)
		Me.BTN_DAAll.Name = "BTN_DAAll"
		Me.BTN_DAAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAAll.Size = New System.Drawing.Size(41, 21)
		Me.BTN_DAAll.TabIndex = 9
		Me.BTN_DAAll.Text = "All"
		Me.BTN_DAAll.UseVisualStyleBackColor = False
		Me.BTN_DANone.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DANone.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DANone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DANone.Location = New System.Drawing.Point(42, 147)
		Me.BTN_DANone.Name = "BTN_DANone"
		Me.BTN_DANone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DANone.Size = New System.Drawing.Size(41, 21)
		Me.BTN_DANone.TabIndex = 10
		Me.BTN_DANone.Text = "None"
		Me.BTN_DANone.UseVisualStyleBackColor = False
		Me.TXT_Notes.AcceptsReturn = True
		Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Notes.Location = New System.Drawing.Point(3, 17)
		Me.TXT_Notes.MaxLength = 0
		Me.TXT_Notes.Multiline = True
		Me.TXT_Notes.Name = "TXT_Notes"
		Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TXT_Notes.Size = New System.Drawing.Size(448, 124)
		Me.TXT_Notes.TabIndex = 15
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(3, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(185, 14)
		Me.Label1.TabIndex = 16
		Me.Label1.Text = "Notes:"
		Me.PNL_Elevation.Controls.Add(TXT_Elevation)
		Me.PNL_Elevation.Controls.Add(LBL_Elevation)
		Me.PNL_Elevation.Controls.Add(CMB_ElevationUnits)
		Me.PNL_Elevation.Location = New System.Drawing.Point(227, 83)
		Me.PNL_Elevation.Name = "PNL_Elevation"
		Me.PNL_Elevation.Size = New System.Drawing.Size(237, 23)
		Me.PNL_Elevation.TabIndex = 17
		Me.PNL_DesignAlerts.Controls.Add(LST_DesignAlerts)
		Me.PNL_DesignAlerts.Controls.Add(BTN_DANone)
		Me.PNL_DesignAlerts.Controls.Add(BTN_DAAll)
		Me.PNL_DesignAlerts.Controls.Add(BTN_DAInvert)
		Me.PNL_DesignAlerts.Controls.Add(Label3)
		Me.PNL_DesignAlerts.Location = New System.Drawing.Point(12, 127)
		Me.PNL_DesignAlerts.Name = "PNL_DesignAlerts"
		Me.PNL_DesignAlerts.Size = New System.Drawing.Size(457, 176)
		Me.PNL_DesignAlerts.TabIndex = 18
		Me.PNL_Notes.Controls.Add(Label1)
		Me.PNL_Notes.Controls.Add(TXT_Notes)
		Me.PNL_Notes.Location = New System.Drawing.Point(11, 309)
		Me.PNL_Notes.Name = "PNL_Notes"
		Me.PNL_Notes.Size = New System.Drawing.Size(455, 155)
		Me.PNL_Notes.TabIndex = 19
		Me.LST_DesignAlerts.BackColor = System.Drawing.SystemColors.Window
		Me.LST_DesignAlerts.CheckOnClick = True
		Me.LST_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_DesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_DesignAlerts.HorizontalScrollbar = True
		Me.LST_DesignAlerts.Location = New System.Drawing.Point(3, 17)
		Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
		Me.LST_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_DesignAlerts.SelectedIndexLast = 0
		Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 124)
		Me.LST_DesignAlerts.TabIndex = 8
		Me.CMB_ElevationUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ElevationUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ElevationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ElevationUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ElevationUnits.Location = New System.Drawing.Point(142, 0)
		Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
		Me.CMB_ElevationUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ElevationUnits.Size = New System.Drawing.Size(89, 21)
		Me.CMB_ElevationUnits.TabIndex = 6
		Me.CMB_InitialPressureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InitialPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InitialPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InitialPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(89, 35)
		Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
		Me.CMB_InitialPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_InitialPressureUnits.TabIndex = 4
		Me.CMB_InitialTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InitialTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InitialTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InitialTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(89, 73)
		Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
		Me.CMB_InitialTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_InitialTemperatureUnits.TabIndex = 7
		Me.CMB_IconSize.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_IconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_IconSize.Enabled = False
		Me.CMB_IconSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_IconSize.Location = New System.Drawing.Point(123, 35)
		Me.CMB_IconSize.Name = "CMB_IconSize"
		Me.CMB_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_IconSize.Size = New System.Drawing.Size(73, 21)
		Me.CMB_IconSize.TabIndex = 2
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(480, 513)
		Me.Controls.Add(PNL_Notes)
		Me.Controls.Add(PNL_DesignAlerts)
		Me.Controls.Add(PNL_Elevation)
		Me.Controls.Add(BTN_OK)
		Me.Controls.Add(BTN_Help)
		Me.Controls.Add(BTN_Cancel)
		Me.Controls.Add(FRM_InitialPressure)
		Me.Controls.Add(FRM_Display)
		Me.Controls.Add(FRM_Icon)
		Me.Controls.Add(FRM_Design)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "GlobalEdit_JctCommon_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Common Junction Data Edit"
		Me.FRM_InitialPressure.ResumeLayout(False)
		Me.FRM_InitialPressure.PerformLayout()
		Me.FRM_Display.ResumeLayout(False)
		Me.FRM_Icon.ResumeLayout(False)
		Me.FRM_Design.ResumeLayout(False)
		Me.FRM_Design.PerformLayout()
		Me.PNL_Elevation.ResumeLayout(False)
		Me.PNL_Elevation.PerformLayout()
		Me.PNL_DesignAlerts.ResumeLayout(False)
		Me.PNL_Notes.ResumeLayout(False)
		Me.PNL_Notes.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
	Public WithEvents BTN_DAAll As System.Windows.Forms.Button
	Public WithEvents BTN_DANone As System.Windows.Forms.Button
	Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
	Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents PNL_Elevation As System.Windows.Forms.Panel
	Friend WithEvents PNL_DesignAlerts As System.Windows.Forms.Panel
	Friend WithEvents PNL_Notes As System.Windows.Forms.Panel
#End Region 
End Class
