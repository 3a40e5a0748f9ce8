Partial Class ReliefValve_Form
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
		Me.FRM_Display.Text = "Display on Workspace"
		Me.FRM_Display.Visible = False
		Me.CHK_DisplayName.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayName.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayName.Location = New System.Drawing.Point(16, 45)
		Me.CHK_DisplayName.Name = "CHK_DisplayName"
		Me.CHK_DisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayName.Size = New System.Drawing.Size(127, 19)
		Me.CHK_DisplayName.TabIndex = 1
		Me.CHK_DisplayName.Text = "J&unction Name"
		Me.CHK_DisplayName.UseVisualStyleBackColor = False
		Me.CHK_DisplayNumber.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayNumber.Location = New System.Drawing.Point(16, 20)
		Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
		Me.CHK_DisplayNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayNumber.Size = New System.Drawing.Size(127, 19)
		Me.CHK_DisplayNumber.TabIndex = 0
		Me.CHK_DisplayNumber.Text = "Junction Numb&er"
		Me.CHK_DisplayNumber.UseVisualStyleBackColor = False
		Me.FRM_SpecialCondition.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_SpecialCondition.Controls.Add(OPT_SpecialCondition_Ignore)
		Me.FRM_SpecialCondition.Controls.Add(OPT_SpecialCondition_FailedOpen)
		Me.FRM_SpecialCondition.Controls.Add(OPT_SpecialCondition_None)
		Me.FRM_SpecialCondition.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_SpecialCondition.Location = New System.Drawing.Point(236, 13)
		Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
		Me.FRM_SpecialCondition.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_SpecialCondition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_SpecialCondition.Size = New System.Drawing.Size(181, 85)
		Me.FRM_SpecialCondition.TabIndex = 4
		Me.FRM_SpecialCondition.TabStop = False
		Me.FRM_SpecialCondition.Text = "Special Condition"
		Me.OPT_SpecialCondition_Ignore.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SpecialCondition_Ignore.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SpecialCondition_Ignore.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SpecialCondition_Ignore.Location = New System.Drawing.Point(16, 58)
		Me.OPT_SpecialCondition_Ignore.Name = "OPT_SpecialCondition_Ignore"
		Me.OPT_SpecialCondition_Ignore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SpecialCondition_Ignore.Size = New System.Drawing.Size(132, 19)
		Me.OPT_SpecialCondition_Ignore.TabIndex = 2
		Me.OPT_SpecialCondition_Ignore.TabStop = True
		Me.OPT_SpecialCondition_Ignore.Tag = "2"
		Me.OPT_SpecialCondition_Ignore.Text = "Ignore Relief Valve"
		Me.OPT_SpecialCondition_Ignore.UseVisualStyleBackColor = False
		Me.OPT_SpecialCondition_FailedOpen.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SpecialCondition_FailedOpen.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SpecialCondition_FailedOpen.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SpecialCondition_FailedOpen.Location = New System.Drawing.Point(16, 38)
		Me.OPT_SpecialCondition_FailedOpen.Name = "OPT_SpecialCondition_FailedOpen"
		Me.OPT_SpecialCondition_FailedOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SpecialCondition_FailedOpen.Size = New System.Drawing.Size(97, 19)
		Me.OPT_SpecialCondition_FailedOpen.TabIndex = 1
		Me.OPT_SpecialCondition_FailedOpen.TabStop = True
		Me.OPT_SpecialCondition_FailedOpen.Tag = "1"
		Me.OPT_SpecialCondition_FailedOpen.Text = "&Failed Open"
		Me.OPT_SpecialCondition_FailedOpen.UseVisualStyleBackColor = False
		Me.OPT_SpecialCondition_None.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SpecialCondition_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SpecialCondition_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(16, 18)
		Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
		Me.OPT_SpecialCondition_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(71, 19)
		Me.OPT_SpecialCondition_None.TabIndex = 0
		Me.OPT_SpecialCondition_None.TabStop = True
		Me.OPT_SpecialCondition_None.Tag = "0"
		Me.OPT_SpecialCondition_None.Text = "&None"
		Me.OPT_SpecialCondition_None.UseVisualStyleBackColor = False
		Me.FRM_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_InitialPressure.Controls.Add(OPT_InitialPressure_Head)
		Me.FRM_InitialPressure.Controls.Add(OPT_InitialPressure_Pressure)
		Me.FRM_InitialPressure.Controls.Add(TXT_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(CMB_InitialPressureUnits)
		Me.FRM_InitialPressure.Controls.Add(CMB_InitialTemperatureUnits)
		Me.FRM_InitialPressure.Controls.Add(TXT_InitialTemperature)
		Me.FRM_InitialPressure.Controls.Add(LBL_InitialTemperature)
		Me.FRM_InitialPressure.Controls.Add(LBL_InitialPressure)
		Me.FRM_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_InitialPressure.Location = New System.Drawing.Point(14, 13)
		Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
		Me.FRM_InitialPressure.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_InitialPressure.Size = New System.Drawing.Size(204, 102)
		Me.FRM_InitialPressure.TabIndex = 0
		Me.FRM_InitialPressure.TabStop = False
		Me.FRM_InitialPressure.Text = "Initial Guesses"
		Me.OPT_InitialPressure_Head.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_InitialPressure_Head.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_InitialPressure_Head.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_InitialPressure_Head.Location = New System.Drawing.Point(16, 16)
		Me.OPT_InitialPressure_Head.Name = "OPT_InitialPressure_Head"
		Me.OPT_InitialPressure_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_InitialPressure_Head.Size = New System.Drawing.Size(82, 17)
		Me.OPT_InitialPressure_Head.TabIndex = 0
		Me.OPT_InitialPressure_Head.TabStop = True
		Me.OPT_InitialPressure_Head.Tag = "0"
		Me.OPT_InitialPressure_Head.Text = "Hea&d (HGL)"
		Me.OPT_InitialPressure_Head.UseVisualStyleBackColor = False
		Me.OPT_InitialPressure_Pressure.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_InitialPressure_Pressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_InitialPressure_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_InitialPressure_Pressure.Location = New System.Drawing.Point(107, 16)
		Me.OPT_InitialPressure_Pressure.Name = "OPT_InitialPressure_Pressure"
		Me.OPT_InitialPressure_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_InitialPressure_Pressure.Size = New System.Drawing.Size(73, 17)
		Me.OPT_InitialPressure_Pressure.TabIndex = 2
		Me.OPT_InitialPressure_Pressure.TabStop = True
		Me.OPT_InitialPressure_Pressure.Tag = "1"
		Me.OPT_InitialPressure_Pressure.Text = "Pressu&re"
		Me.OPT_InitialPressure_Pressure.UseVisualStyleBackColor = False
		Me.TXT_InitialPressure.AcceptsReturn = True
		Me.TXT_InitialPressure.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InitialPressure.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InitialPressure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InitialPressure.Location = New System.Drawing.Point(14, 35)
		Me.TXT_InitialPressure.MaxLength = 0
		Me.TXT_InitialPressure.Name = "TXT_InitialPressure"
		Me.TXT_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InitialPressure.Size = New System.Drawing.Size(67, 23)
		Me.TXT_InitialPressure.TabIndex = 3
		Me.CMB_InitialPressureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InitialPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InitialPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InitialPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(89, 35)
		Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
		Me.CMB_InitialPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(96, 25)
		Me.CMB_InitialPressureUnits.TabIndex = 4
		Me.CMB_InitialTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InitialTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InitialTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InitialTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(89, 73)
		Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
		Me.CMB_InitialTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(96, 25)
		Me.CMB_InitialTemperatureUnits.TabIndex = 7
		Me.TXT_InitialTemperature.AcceptsReturn = True
		Me.TXT_InitialTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InitialTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InitialTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InitialTemperature.Location = New System.Drawing.Point(14, 73)
		Me.TXT_InitialTemperature.MaxLength = 0
		Me.TXT_InitialTemperature.Name = "TXT_InitialTemperature"
		Me.TXT_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InitialTemperature.Size = New System.Drawing.Size(67, 23)
		Me.TXT_InitialTemperature.TabIndex = 6
		Me.LBL_InitialTemperature.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_InitialTemperature.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InitialTemperature.Location = New System.Drawing.Point(15, 58)
		Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
		Me.LBL_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InitialTemperature.Size = New System.Drawing.Size(135, 13)
		Me.LBL_InitialTemperature.TabIndex = 5
		Me.LBL_InitialTemperature.Text = "Initial Temperatu&re:"
		Me.LBL_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_InitialPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InitialPressure.Location = New System.Drawing.Point(15, 19)
		Me.LBL_InitialPressure.Name = "LBL_InitialPressure"
		Me.LBL_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InitialPressure.Size = New System.Drawing.Size(135, 13)
		Me.LBL_InitialPressure.TabIndex = 1
		Me.LBL_InitialPressure.Text = "Initial &Pressure:"
		Me.FRM_Design.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Design.Controls.Add(TXT_DesignFactorJct)
		Me.FRM_Design.Controls.Add(LBL_JctFrictionLoss)
		Me.FRM_Design.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Design.Location = New System.Drawing.Point(14, 119)
		Me.FRM_Design.Name = "FRM_Design"
		Me.FRM_Design.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Design.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Design.Size = New System.Drawing.Size(204, 45)
		Me.FRM_Design.TabIndex = 1
		Me.FRM_Design.TabStop = False
		Me.FRM_Design.Text = "Design Factor"
		Me.TXT_DesignFactorJct.AcceptsReturn = True
		Me.TXT_DesignFactorJct.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_DesignFactorJct.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_DesignFactorJct.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_DesignFactorJct.Location = New System.Drawing.Point(157, 16)
		Me.TXT_DesignFactorJct.MaxLength = 0
		Me.TXT_DesignFactorJct.Name = "TXT_DesignFactorJct"
		Me.TXT_DesignFactorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_DesignFactorJct.Size = New System.Drawing.Size(33, 23)
		Me.TXT_DesignFactorJct.TabIndex = 1
		Me.TXT_DesignFactorJct.Text = "1"
		Me.LBL_JctFrictionLoss.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_JctFrictionLoss.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_JctFrictionLoss.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_JctFrictionLoss.Location = New System.Drawing.Point(16, 21)
		Me.LBL_JctFrictionLoss.Name = "LBL_JctFrictionLoss"
		Me.LBL_JctFrictionLoss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_JctFrictionLoss.Size = New System.Drawing.Size(133, 17)
		Me.LBL_JctFrictionLoss.TabIndex = 0
		Me.LBL_JctFrictionLoss.Text = "Junction Friction Loss:"
		Me.FRM_Icon.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Icon.Controls.Add(CHK_DefaultIconSize)
		Me.FRM_Icon.Controls.Add(CMB_IconSize)
		Me.FRM_Icon.Controls.Add(BTN_ChangeIcon)
		Me.FRM_Icon.Controls.Add(LBL_IconSize)
		Me.FRM_Icon.Controls.Add(IMG_Icon)
		Me.FRM_Icon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Icon.Location = New System.Drawing.Point(14, 169)
		Me.FRM_Icon.Name = "FRM_Icon"
		Me.FRM_Icon.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Icon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Icon.Size = New System.Drawing.Size(204, 55)
		Me.FRM_Icon.TabIndex = 2
		Me.FRM_Icon.TabStop = False
		Me.FRM_Icon.Text = "Workspace Icon"
		Me.CHK_DefaultIconSize.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DefaultIconSize.Checked = True
		Me.CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_DefaultIconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DefaultIconSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(16, 51)
		Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
		Me.CHK_DefaultIconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(180, 21)
		Me.CHK_DefaultIconSize.TabIndex = 1
		Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
		Me.CHK_DefaultIconSize.UseVisualStyleBackColor = False
		Me.CHK_DefaultIconSize.Visible = False
		Me.CMB_IconSize.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_IconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_IconSize.Enabled = False
		Me.CMB_IconSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_IconSize.Location = New System.Drawing.Point(123, 72)
		Me.CMB_IconSize.Name = "CMB_IconSize"
		Me.CMB_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_IconSize.Size = New System.Drawing.Size(73, 25)
		Me.CMB_IconSize.TabIndex = 3
		Me.BTN_ChangeIcon.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ChangeIcon.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ChangeIcon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ChangeIcon.Location = New System.Drawing.Point(73, 22)
		Me.BTN_ChangeIcon.Name = "BTN_ChangeIcon"
		Me.BTN_ChangeIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ChangeIcon.Size = New System.Drawing.Size(104, 21)
		Me.BTN_ChangeIcon.TabIndex = 0
		Me.BTN_ChangeIcon.Text = "Change &Icon..."
		Me.BTN_ChangeIcon.UseVisualStyleBackColor = False
		Me.LBL_IconSize.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_IconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_IconSize.Enabled = False
		Me.LBL_IconSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_IconSize.Location = New System.Drawing.Point(33, 75)
		Me.LBL_IconSize.Name = "LBL_IconSize"
		Me.LBL_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_IconSize.Size = New System.Drawing.Size(97, 14)
		Me.LBL_IconSize.TabIndex = 2
		Me.LBL_IconSize.Text = "Custom Icon Si&ze:"
		Me.IMG_Icon.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Icon.Location = New System.Drawing.Point(16, 17)
		Me.IMG_Icon.Name = "IMG_Icon"
		Me.IMG_Icon.Size = New System.Drawing.Size(42, 32)
		Me.IMG_Icon.TabIndex = 118
		Me.IMG_Icon.TabStop = False
		TAB_DesignAlerts.Controls.Add(_FRM_DesignAlerts)
		Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
		Me.TAB_DesignAlerts.Size = New System.Drawing.Size(690, 489)
		Me.TAB_DesignAlerts.TabVisible = True
		Me.TAB_DesignAlerts.Text = "&Design Alerts"
		Me._FRM_DesignAlerts.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_DesignAlerts.Controls.Add(Me.Label1)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAInvert)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAAll)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DANone)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAManager)
		Me._FRM_DesignAlerts.Controls.Add(Me.LST_DesignAlerts)
		Me._FRM_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_DesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_DesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_DesignAlerts.Location = New System.Drawing.Point(0, 0)
		Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
		Me._FRM_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_DesignAlerts.Size = New System.Drawing.Size(690, 489)
		Me._FRM_DesignAlerts.TabIndex = 0
		Me._FRM_DesignAlerts.Text = "Frame1"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(26, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(185, 14)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "D&efined Design Alerts:"
		Me.BTN_DAInvert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAInvert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAInvert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAInvert.Location = New System.Drawing.Point(110, 189)
		Me.BTN_DAInvert.Name = "BTN_DAInvert"
		Me.BTN_DAInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAInvert.Size = New System.Drawing.Size(48, 21)
		Me.BTN_DAInvert.TabIndex = 4
		Me.BTN_DAInvert.Text = "Invert"
		Me.BTN_DAInvert.UseVisualStyleBackColor = False
		Me.BTN_DAAll.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAAll.Location = New System.Drawing.Point(28, 189)
		Me.BTN_DAAll.Name = "BTN_DAAll"
		Me.BTN_DAAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAAll.Size = New System.Drawing.Size(41, 21)
		Me.BTN_DAAll.TabIndex = 2
		Me.BTN_DAAll.Text = "All"
		Me.BTN_DAAll.UseVisualStyleBackColor = False
		Me.BTN_DANone.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DANone.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DANone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DANone.Location = New System.Drawing.Point(69, 189)
		Me.BTN_DANone.Name = "BTN_DANone"
		Me.BTN_DANone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DANone.Size = New System.Drawing.Size(41, 21)
		Me.BTN_DANone.TabIndex = 3
		Me.BTN_DANone.Text = "None"
		Me.BTN_DANone.UseVisualStyleBackColor = False
		Me.BTN_DAManager.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAManager.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAManager.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAManager.Image = My.Resources.Resources.DesignAlertBlack_16
		Me.BTN_DAManager.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_DAManager.Location = New System.Drawing.Point(326, 189)
		Me.BTN_DAManager.Name = "BTN_DAManager"
		Me.BTN_DAManager.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAManager.Size = New System.Drawing.Size(150, 27)
		Me.BTN_DAManager.TabIndex = 5
		Me.BTN_DAManager.Text = "     Design Alert &Manager..."
		Me.BTN_DAManager.UseVisualStyleBackColor = False
		Me.LST_DesignAlerts.BackColor = System.Drawing.SystemColors.Window
		Me.LST_DesignAlerts.CheckOnClick = True
		Me.LST_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_DesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_DesignAlerts.HorizontalScrollbar = True
		Me.LST_DesignAlerts.Location = New System.Drawing.Point(28, 33)
		Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
		Me.LST_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_DesignAlerts.SelectedIndexLast = 0
		Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 130)
		Me.LST_DesignAlerts.TabIndex = 1
		TAB_Sizing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		TAB_Sizing.Appearance.PageClient.Options.UseBackColor = True
		TAB_Sizing.Controls.Add(_FRM_TabFolder_3)
		Me.TAB_Sizing.Name = "TAB_Sizing"
		Me.TAB_Sizing.Size = New System.Drawing.Size(690, 489)
		Me.TAB_Sizing.TabVisible = True
		Me.TAB_Sizing.Text = "Sizing"
		Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Sizing)
		Me._FRM_TabFolder_3.Controls.Add(Me.LST_CostsInfo)
		Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SetJctCost)
		Me._FRM_TabFolder_3.Controls.Add(Me.LST_Constraints)
		Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SelectConstraint_Invert)
		Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SelectConstraint_All)
		Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SelectConstraint_None)
		Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SizingSummary)
		Me._FRM_TabFolder_3.Controls.Add(Me.BTN_Constraints)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_CostDBDesc)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Constraints)
		Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
		Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_3.Size = New System.Drawing.Size(690, 489)
		Me._FRM_TabFolder_3.TabIndex = 0
		Me._FRM_TabFolder_3.Text = "Frame1"
		Me.FRM_Sizing.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
		Me.FRM_Sizing.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Sizing.Location = New System.Drawing.Point(17, 13)
		Me.FRM_Sizing.Name = "FRM_Sizing"
		Me.FRM_Sizing.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Sizing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Sizing.Size = New System.Drawing.Size(257, 87)
		Me.FRM_Sizing.TabIndex = 0
		Me.FRM_Sizing.TabStop = False
		Me.FRM_Sizing.Text = "Sizing and Cost"
		Me.OPT_IncludeCost_All.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(10, 60)
		Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
		Me.OPT_IncludeCost_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(242, 19)
		Me.OPT_IncludeCost_All.TabIndex = 2
		Me.OPT_IncludeCost_All.TabStop = True
		Me.OPT_IncludeCost_All.Tag = "2"
		Me.OPT_IncludeCost_All.Text = "&Include in Cost Report and Sizing Calculations"
		Me.OPT_IncludeCost_All.UseVisualStyleBackColor = False
		Me.OPT_IncludeCost_CostReportOnly.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_CostReportOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_CostReportOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_CostReportOnly.Location = New System.Drawing.Point(10, 40)
		Me.OPT_IncludeCost_CostReportOnly.Name = "OPT_IncludeCost_CostReportOnly"
		Me.OPT_IncludeCost_CostReportOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_CostReportOnly.Size = New System.Drawing.Size(240, 19)
		Me.OPT_IncludeCost_CostReportOnly.TabIndex = 1
		Me.OPT_IncludeCost_CostReportOnly.TabStop = True
		Me.OPT_IncludeCost_CostReportOnly.Tag = "1"
		Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in Cost &Report Only"
		Me.OPT_IncludeCost_CostReportOnly.UseVisualStyleBackColor = False
		Me.OPT_IncludeCost_DoNotInclude.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_DoNotInclude.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_DoNotInclude.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(10, 19)
		Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
		Me.OPT_IncludeCost_DoNotInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(169, 19)
		Me.OPT_IncludeCost_DoNotInclude.TabIndex = 0
		Me.OPT_IncludeCost_DoNotInclude.TabStop = True
		Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
		Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost"
		Me.OPT_IncludeCost_DoNotInclude.UseVisualStyleBackColor = False
		Me.LST_CostsInfo.BackColor = System.Drawing.SystemColors.Window
		Me.LST_CostsInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_CostsInfo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_CostsInfo.ItemHeight = 17
		Me.LST_CostsInfo.Location = New System.Drawing.Point(290, 31)
		Me.LST_CostsInfo.Name = "LST_CostsInfo"
		Me.LST_CostsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_CostsInfo.SelectedIndexLast = 0
		Me.LST_CostsInfo.Size = New System.Drawing.Size(334, 55)
		Me.LST_CostsInfo.TabIndex = 2
		Me.BTN_SetJctCost.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetJctCost.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetJctCost.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetJctCost.Location = New System.Drawing.Point(290, 119)
		Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
		Me.BTN_SetJctCost.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetJctCost.Size = New System.Drawing.Size(155, 21)
		Me.BTN_SetJctCost.TabIndex = 3
		Me.BTN_SetJctCost.Text = "Cost Application..."
		Me.BTN_SetJctCost.UseVisualStyleBackColor = False
		Me.LST_Constraints.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Constraints.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Constraints.Location = New System.Drawing.Point(290, 170)
		Me.LST_Constraints.Name = "LST_Constraints"
		Me.LST_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Constraints.SelectedIndexLast = 0
		Me.LST_Constraints.Size = New System.Drawing.Size(334, 4)
		Me.LST_Constraints.Sorted = True
		Me.LST_Constraints.TabIndex = 5
		Me.BTN_SelectConstraint_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectConstraint_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectConstraint_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectConstraint_Invert.Location = New System.Drawing.Point(374, 255)
		Me.BTN_SelectConstraint_Invert.Name = "BTN_SelectConstraint_Invert"
		Me.BTN_SelectConstraint_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectConstraint_Invert.Size = New System.Drawing.Size(42, 21)
		Me.BTN_SelectConstraint_Invert.TabIndex = 8
		Me.BTN_SelectConstraint_Invert.Text = "Invert"
		Me.BTN_SelectConstraint_Invert.UseVisualStyleBackColor = False
		Me.BTN_SelectConstraint_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectConstraint_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectConstraint_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectConstraint_All.Location = New System.Drawing.Point(290, 255)
		Me.BTN_SelectConstraint_All.Name = "BTN_SelectConstraint_All"
		Me.BTN_SelectConstraint_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectConstraint_All.Size = New System.Drawing.Size(42, 21)
		Me.BTN_SelectConstraint_All.TabIndex = 6
		Me.BTN_SelectConstraint_All.Text = "All"
		Me.BTN_SelectConstraint_All.UseVisualStyleBackColor = False
		Me.BTN_SelectConstraint_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectConstraint_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectConstraint_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectConstraint_None.Location = New System.Drawing.Point(332, 255)
		Me.BTN_SelectConstraint_None.Name = "BTN_SelectConstraint_None"
		Me.BTN_SelectConstraint_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectConstraint_None.Size = New System.Drawing.Size(42, 21)
		Me.BTN_SelectConstraint_None.TabIndex = 7
		Me.BTN_SelectConstraint_None.Text = "None"
		Me.BTN_SelectConstraint_None.UseVisualStyleBackColor = False
		Me.BTN_SizingSummary.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SizingSummary.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SizingSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SizingSummary.Location = New System.Drawing.Point(290, 282)
		Me.BTN_SizingSummary.Name = "BTN_SizingSummary"
		Me.BTN_SizingSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SizingSummary.Size = New System.Drawing.Size(116, 21)
		Me.BTN_SizingSummary.TabIndex = 9
		Me.BTN_SizingSummary.Text = "Sizing Summar&y..."
		Me.BTN_SizingSummary.UseVisualStyleBackColor = False
		Me.BTN_Constraints.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Constraints.Location = New System.Drawing.Point(412, 282)
		Me.BTN_Constraints.Name = "BTN_Constraints"
		Me.BTN_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Constraints.Size = New System.Drawing.Size(118, 21)
		Me.BTN_Constraints.TabIndex = 10
		Me.BTN_Constraints.Text = "Sizing &Parameters..."
		Me.BTN_Constraints.UseVisualStyleBackColor = False
		Me.LBL_CostDBDesc.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_CostDBDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_CostDBDesc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_CostDBDesc.Location = New System.Drawing.Point(290, 15)
		Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
		Me.LBL_CostDBDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_CostDBDesc.Size = New System.Drawing.Size(275, 14)
		Me.LBL_CostDBDesc.TabIndex = 1
		Me.LBL_CostDBDesc.Text = "Cost Information:"
		Me.LBL_Constraints.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Constraints.Location = New System.Drawing.Point(290, 154)
		Me.LBL_Constraints.Name = "LBL_Constraints"
		Me.LBL_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Constraints.Size = New System.Drawing.Size(168, 14)
		Me.LBL_Constraints.TabIndex = 4
		Me.LBL_Constraints.Text = "Design Requirements:"
		TAB_Notes.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		TAB_Notes.Appearance.PageClient.Options.UseBackColor = True
		TAB_Notes.Controls.Add(_FRM_TabFolder_4)
		Me.TAB_Notes.Name = "TAB_Notes"
		Me.TAB_Notes.Size = New System.Drawing.Size(690, 489)
		Me.TAB_Notes.TabVisible = True
		Me.TAB_Notes.Text = "No&tes"
		Me._FRM_TabFolder_4.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_ClearText)
		Me._FRM_TabFolder_4.Controls.Add(Me.TXT_Notes)
		Me._FRM_TabFolder_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
		Me._FRM_TabFolder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_4.Size = New System.Drawing.Size(690, 489)
		Me._FRM_TabFolder_4.TabIndex = 0
		Me._FRM_TabFolder_4.Text = "Frame1"
		Me.BTN_ClearText.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ClearText.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ClearText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ClearText.Location = New System.Drawing.Point(294, 445)
		Me.BTN_ClearText.Name = "BTN_ClearText"
		Me.BTN_ClearText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ClearText.Size = New System.Drawing.Size(105, 20)
		Me.BTN_ClearText.TabIndex = 1
		Me.BTN_ClearText.Text = "Clear Te&xt"
		Me.BTN_ClearText.UseVisualStyleBackColor = False
		Me.TXT_Notes.AcceptsReturn = True
		Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Notes.Location = New System.Drawing.Point(20, 36)
		Me.TXT_Notes.MaxLength = 0
		Me.TXT_Notes.Multiline = True
		Me.TXT_Notes.Name = "TXT_Notes"
		Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Notes.Size = New System.Drawing.Size(650, 394)
		Me.TXT_Notes.TabIndex = 0
		TAB_Status.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		TAB_Status.Appearance.PageClient.Options.UseBackColor = True
		TAB_Status.Controls.Add(_FRM_TabFolder_5)
		Me.TAB_Status.Name = "TAB_Status"
		Me.TAB_Status.Size = New System.Drawing.Size(690, 489)
		Me.TAB_Status.TabVisible = True
		Me.TAB_Status.Text = "&Status"
		Me._FRM_TabFolder_5.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_5.Controls.Add(Me.LST_Undefined)
		Me._FRM_TabFolder_5.Controls.Add(Me.LBL_Undefined)
		Me._FRM_TabFolder_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_5.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_5.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
		Me._FRM_TabFolder_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_5.Size = New System.Drawing.Size(690, 489)
		Me._FRM_TabFolder_5.TabIndex = 0
		Me._FRM_TabFolder_5.Text = "Frame1"
		Me.LST_Undefined.ItemHeight = 17
		Me.LST_Undefined.Location = New System.Drawing.Point(20, 36)
		Me.LST_Undefined.Name = "LST_Undefined"
		Me.LST_Undefined.SelectedIndexLast = 0
		Me.LST_Undefined.Size = New System.Drawing.Size(650, 361)
		Me.LST_Undefined.TabIndex = 1
		Me.LBL_Undefined.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Undefined.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Undefined.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Undefined.Location = New System.Drawing.Point(17, 17)
		Me.LBL_Undefined.Name = "LBL_Undefined"
		Me.LBL_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Undefined.Size = New System.Drawing.Size(208, 13)
		Me.LBL_Undefined.TabIndex = 0
		Me.LBL_Undefined.Text = "Undefined Items:"
		Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
		Me.LBL_ReadOnly.Location = New System.Drawing.Point(260, 6)
		Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
		Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
		Me.LBL_ReadOnly.TabIndex = 6
		Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
		Me.LBL_ReadOnly.Visible = False
		Me.LBL_JctNumber.AutoSize = True
		Me.LBL_JctNumber.BackColor = System.Drawing.Color.Transparent
		Me.LBL_JctNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_JctNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_JctNumber.Location = New System.Drawing.Point(19, 16)
		Me.LBL_JctNumber.Name = "LBL_JctNumber"
		Me.LBL_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_JctNumber.Size = New System.Drawing.Size(62, 17)
		Me.LBL_JctNumber.TabIndex = 4
		Me.LBL_JctNumber.Text = "Num&ber:"
		Me.LBL_JctNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_SameAs.AutoSize = True
		Me.LBL_SameAs.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SameAs.Location = New System.Drawing.Point(19, 85)
		Me.LBL_SameAs.Name = "LBL_SameAs"
		Me.LBL_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SameAs.Size = New System.Drawing.Size(144, 17)
		Me.LBL_SameAs.TabIndex = 11
		Me.LBL_SameAs.Text = "Copy Data From J&ct..."
		Me.LBL_Name.AutoSize = True
		Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Name.Location = New System.Drawing.Point(19, 39)
		Me.LBL_Name.Name = "LBL_Name"
		Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Name.Size = New System.Drawing.Size(49, 17)
		Me.LBL_Name.TabIndex = 7
		Me.LBL_Name.Text = "Na&me:"
		Me.LBL_CustomList.AutoSize = True
		Me.LBL_CustomList.BackColor = System.Drawing.Color.Transparent
		Me.LBL_CustomList.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_CustomList.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_CustomList.Location = New System.Drawing.Point(19, 62)
		Me.LBL_CustomList.Name = "LBL_CustomList"
		Me.LBL_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_CustomList.Size = New System.Drawing.Size(78, 17)
		Me.LBL_CustomList.TabIndex = 9
		Me.LBL_CustomList.Text = "&Library Jct:"
		Me.IMG_PressureIllustrations.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.IMG_PressureIllustrations.ImageSize = New System.Drawing.Size(160, 141)
		Me.IMG_PressureIllustrations.TransparentColor = System.Drawing.Color.Transparent
		Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SameAs.Location = New System.Drawing.Point(128, 82)
		Me.CMB_SameAs.Name = "CMB_SameAs"
		Me.CMB_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SameAs.Size = New System.Drawing.Size(220, 25)
		Me.CMB_SameAs.TabIndex = 12
		Me.CMB_Name.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_Name.Location = New System.Drawing.Point(128, 35)
		Me.CMB_Name.Name = "CMB_Name"
		Me.CMB_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_Name.Size = New System.Drawing.Size(220, 25)
		Me.CMB_Name.Sorted = True
		Me.CMB_Name.TabIndex = 8
		Me.CMB_CustomList.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_CustomList.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_CustomList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_CustomList.Location = New System.Drawing.Point(128, 58)
		Me.CMB_CustomList.Name = "CMB_CustomList"
		Me.CMB_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_CustomList.Size = New System.Drawing.Size(220, 25)
		Me.CMB_CustomList.Sorted = True
		Me.CMB_CustomList.TabIndex = 10
		Me.PNL_ExitTemperature.Controls.Add(Me.TXT_ExitTemperature)
		Me.PNL_ExitTemperature.Controls.Add(Me.CMB_ExitTemperatureUnits)
		Me.PNL_ExitTemperature.Controls.Add(Me.LBL_ExitTemperature)
		Me.PNL_ExitTemperature.Location = New System.Drawing.Point(708, 147)
		Me.PNL_ExitTemperature.Name = "PNL_ExitTemperature"
		Me.PNL_ExitTemperature.Size = New System.Drawing.Size(279, 27)
		Me.PNL_ExitTemperature.TabIndex = 17
		Me.PNL_ExitTemperature.Visible = False
		Me.TXT_ExitTemperature.AcceptsReturn = True
		Me.TXT_ExitTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ExitTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ExitTemperature.Enabled = False
		Me.TXT_ExitTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ExitTemperature.Location = New System.Drawing.Point(100, 3)
		Me.TXT_ExitTemperature.MaxLength = 0
		Me.TXT_ExitTemperature.Name = "TXT_ExitTemperature"
		Me.TXT_ExitTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ExitTemperature.Size = New System.Drawing.Size(67, 23)
		Me.TXT_ExitTemperature.TabIndex = 4
		Me.CMB_ExitTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ExitTemperatureUnits.Location = New System.Drawing.Point(173, 3)
		Me.CMB_ExitTemperatureUnits.Name = "CMB_ExitTemperatureUnits"
		Me.CMB_ExitTemperatureUnits.Size = New System.Drawing.Size(100, 25)
		Me.CMB_ExitTemperatureUnits.TabIndex = 5
		Me.LBL_ExitTemperature.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ExitTemperature.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ExitTemperature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ExitTemperature.Location = New System.Drawing.Point(6, 7)
		Me.LBL_ExitTemperature.Name = "LBL_ExitTemperature"
		Me.LBL_ExitTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ExitTemperature.Size = New System.Drawing.Size(96, 13)
		Me.LBL_ExitTemperature.TabIndex = 3
		Me.LBL_ExitTemperature.Text = "Exit Temperature:"
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(714, 655)
		Me.Controls.Add(Me.PNL_ExitTemperature)
		Me.Controls.Add(Me.FRM_Elevation)
		Me.Controls.Add(Me.FRM_Pipes)
		Me.Controls.Add(Me.BTN_Jump)
		Me.Controls.Add(Me.CMB_SameAs)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.CMB_Name)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.TXT_JctNumber)
		Me.Controls.Add(Me.TAB_Specs)
		Me.Controls.Add(Me.CMB_CustomList)
		Me.Controls.Add(Me.LBL_ReadOnly)
		Me.Controls.Add(Me.LBL_JctNumber)
		Me.Controls.Add(Me.LBL_SameAs)
		Me.Controls.Add(Me.LBL_Name)
		Me.Controls.Add(Me.LBL_CustomList)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(174, 160)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ReliefValve_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = " Relief Valve Properties"
		Me.FRM_Elevation.ResumeLayout(False)
		Me.FRM_Elevation.PerformLayout()
		Me.FRM_Pipes.ResumeLayout(False)
		Me.FRM_Pipes.PerformLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Specs.ResumeLayout(False)
		Me.TAB_ValveModel.ResumeLayout(False)
		Me._FRM_TabFolder_0.ResumeLayout(False)
		Me._FRM_TabFolder_0.PerformLayout()
		CType(Me.PIC_PressureIllustration, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Profiles.ResumeLayout(False)
		Me.FRM_OpeningType.ResumeLayout(False)
		Me.FRM_OpeningType.PerformLayout()
		Me.FRM_ClosingType.ResumeLayout(False)
		Me.FRM_ClosingType.PerformLayout()
		Me.FRM_ValveSetpoints.ResumeLayout(False)
		Me.FRM_ValveSetpoints.PerformLayout()
		Me.FRM_ExitPressure.ResumeLayout(False)
		Me.FRM_ExitPressure.PerformLayout()
		Me.FRM_Pressure.ResumeLayout(False)
		Me.FRM_Pressure.PerformLayout()
		Me.FRM_CrackingPressures.ResumeLayout(False)
		Me.FRM_CrackingPressures.PerformLayout()
		CType(Me.PIC_Overpressure, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PIC_SetPressure, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PIC_Blowdown, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_RemoteSensing.ResumeLayout(False)
		Me.FRM_RemoteSensing.PerformLayout()
		Me.FRM_RemoteSetPoints.ResumeLayout(False)
		Me.FRM_RemoteSetPoints.PerformLayout()
		Me.TAB_LossModel.ResumeLayout(False)
		Me.Panel4.ResumeLayout(False)
		Me.Panel4.PerformLayout()
		CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve.ResumeLayout(False)
		Me.TAB_Curve_LossMultipliers.ResumeLayout(False)
		Me.TAB_Curve_LossMultipliers.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.mEditGrid.ResumeLayout(False)
		CType(Me.GRD_LossMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve_Graph.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve_ParametersAndConstants.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_LossModel.ResumeLayout(False)
		Me.FRM_LossModel.PerformLayout()
		Me.FRM_VariableLossData.ResumeLayout(False)
		Me.FRM_VariableLossData.PerformLayout()
		Me.FRM_RestrictedArea.ResumeLayout(False)
		Me.FRM_RestrictedArea.PerformLayout()
		Me.FRM_CdALoss.ResumeLayout(False)
		Me.FRM_CdALoss.PerformLayout()
		Me.FRM_OrificeAreaDataSource.ResumeLayout(False)
		Me.FRM_RateLimits.ResumeLayout(False)
		Me.FRM_RateLimits.PerformLayout()
		Me.FRM_ApplyLimits.ResumeLayout(False)
		Me.FRM_ApplyLimits.PerformLayout()
		CType(Me.GRD_RateLimits, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Loss.ResumeLayout(False)
		Me.FRM_Loss.PerformLayout()
		Me.FRM_BaseAreaType.ResumeLayout(False)
		Me.FRM_BaseAreaType.PerformLayout()
		Me.TAB_Transient.ResumeLayout(False)
		Me._FRM_TabFolder_1.ResumeLayout(False)
		Me.FRM_ApplyTransient.ResumeLayout(False)
		Me.FRM_TransientData.ResumeLayout(False)
		CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_TransientData.ResumeLayout(False)
		Me.TAB_TransientData_OpeningTransient.ResumeLayout(False)
		Me.FRM_TransientTab_OpeningTransient.ResumeLayout(False)
		CType(Me.GRD_TransientData_OpeningTransient, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_TransientData_ClosingTransient.ResumeLayout(False)
		Me.FRM_TransientTab_ClosingTransient.ResumeLayout(False)
		CType(Me.GRD_TransientData_ClosingTransient, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Optional.ResumeLayout(False)
		Me._FRM_TabFolder_2.ResumeLayout(False)
		Me.FRM_FillingDrainingVentProperties.ResumeLayout(False)
		Me.FRM_FillingDrainingVentProperties.PerformLayout()
		Me.FRM_Cv_Xt.ResumeLayout(False)
		Me.FRM_Cv_Xt.PerformLayout()
		CType(Me.GRD_Cv_Xt, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Display.ResumeLayout(False)
		Me.FRM_SpecialCondition.ResumeLayout(False)
		Me.FRM_InitialPressure.ResumeLayout(False)
		Me.FRM_InitialPressure.PerformLayout()
		Me.FRM_Design.ResumeLayout(False)
		Me.FRM_Design.PerformLayout()
		Me.FRM_Icon.ResumeLayout(False)
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_DesignAlerts.ResumeLayout(False)
		Me._FRM_DesignAlerts.ResumeLayout(False)
		Me.TAB_Sizing.ResumeLayout(False)
		Me._FRM_TabFolder_3.ResumeLayout(False)
		Me.FRM_Sizing.ResumeLayout(False)
		Me.TAB_Notes.ResumeLayout(False)
		Me._FRM_TabFolder_4.ResumeLayout(False)
		Me._FRM_TabFolder_4.PerformLayout()
		Me.TAB_Status.ResumeLayout(False)
		Me._FRM_TabFolder_5.ResumeLayout(False)
		Me.PNL_ExitTemperature.ResumeLayout(False)
		Me.PNL_ExitTemperature.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
