Partial Class Pump_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Pump_Form))
        Me.LBL_ConfigNameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConfigNameHeader.Location = New System.Drawing.Point(241, 71)
        Me.LBL_ConfigNameHeader.Name = "LBL_ConfigNameHeader"
        Me.LBL_ConfigNameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConfigNameHeader.Size = New System.Drawing.Size(68, 16)
        Me.LBL_ConfigNameHeader.TabIndex = 5
        Me.LBL_ConfigNameHeader.Text = "Description:"
        Me.LBL_ConfigNameHeader.Visible = False
        Me.TAB_VariableSpeed.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_VariableSpeed.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_VariableSpeed.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_VariableSpeed.Name = "TAB_VariableSpeed"
        Me.TAB_VariableSpeed.Size = New System.Drawing.Size(822, 568)
        Me.TAB_VariableSpeed.TabVisible = True
        Me.TAB_VariableSpeed.Text = "Variab&le Speed"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Speed)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_Speed)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'FRM_Speed
        '
        Me.FRM_Speed.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Speed.Controls.Add(Me.LBL_FixedSpeedDisableInfo)
        Me.FRM_Speed.Controls.Add(Me.LBL_MinSpeed)
        Me.FRM_Speed.Controls.Add(Me.TXT_MinSpeed)
        Me.FRM_Speed.Controls.Add(Me.OPT_Speed_Variable)
        Me.FRM_Speed.Controls.Add(Me.OPT_Speed_Fixed)
        Me.FRM_Speed.Controls.Add(Me.FRM_Control)
        Me.FRM_Speed.Controls.Add(Me.TXT_Speed)
        Me.FRM_Speed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Speed.Location = New System.Drawing.Point(20, 13)
        Me.FRM_Speed.Name = "FRM_Speed"
        Me.FRM_Speed.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Speed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Speed.Size = New System.Drawing.Size(475, 244)
        Me.FRM_Speed.TabIndex = 0
        Me.FRM_Speed.TabStop = False
        Me.FRM_Speed.Text = "Pump Speed"
        '
        'LBL_FixedSpeedDisableInfo
        '
        Me.LBL_FixedSpeedDisableInfo.AutoSize = True
        Me.LBL_FixedSpeedDisableInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_FixedSpeedDisableInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_FixedSpeedDisableInfo.Location = New System.Drawing.Point(198, 45)
        Me.LBL_FixedSpeedDisableInfo.Name = "LBL_FixedSpeedDisableInfo"
        Me.LBL_FixedSpeedDisableInfo.Size = New System.Drawing.Size(114, 13)
        Me.LBL_FixedSpeedDisableInfo.TabIndex = 340
        Me.LBL_FixedSpeedDisableInfo.Text = "(Why is this Disabled?)"
        Me.LBL_FixedSpeedDisableInfo.Visible = False
        '
        'LBL_MinSpeed
        '
        Me.LBL_MinSpeed.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MinSpeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MinSpeed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MinSpeed.Location = New System.Drawing.Point(305, 22)
        Me.LBL_MinSpeed.Name = "LBL_MinSpeed"
        Me.LBL_MinSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MinSpeed.Size = New System.Drawing.Size(102, 13)
        Me.LBL_MinSpeed.TabIndex = 2
        Me.LBL_MinSpeed.Text = "Minimum Speed (%)"
        Me.LBL_MinSpeed.Visible = False
        '
        'TXT_MinSpeed
        '
        Me.TXT_MinSpeed.AcceptsReturn = True
        Me.TXT_MinSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MinSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MinSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MinSpeed.Location = New System.Drawing.Point(410, 19)
        Me.TXT_MinSpeed.MaxLength = 0
        Me.TXT_MinSpeed.Name = "TXT_MinSpeed"
        Me.TXT_MinSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MinSpeed.Size = New System.Drawing.Size(53, 20)
        Me.TXT_MinSpeed.TabIndex = 3
        Me.TXT_MinSpeed.Visible = False
        '
        'OPT_Speed_Variable
        '
        Me.OPT_Speed_Variable.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Speed_Variable.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Speed_Variable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Speed_Variable.Location = New System.Drawing.Point(20, 43)
        Me.OPT_Speed_Variable.Name = "OPT_Speed_Variable"
        Me.OPT_Speed_Variable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Speed_Variable.Size = New System.Drawing.Size(183, 17)
        Me.OPT_Speed_Variable.TabIndex = 5
        Me.OPT_Speed_Variable.TabStop = True
        Me.OPT_Speed_Variable.Tag = "1"
        Me.OPT_Speed_Variable.Text = "Controlled Pump (Variable Speed)"
        Me.OPT_Speed_Variable.UseVisualStyleBackColor = False
        '
        'OPT_Speed_Fixed
        '
        Me.OPT_Speed_Fixed.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Speed_Fixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Speed_Fixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Speed_Fixed.Location = New System.Drawing.Point(20, 22)
        Me.OPT_Speed_Fixed.Name = "OPT_Speed_Fixed"
        Me.OPT_Speed_Fixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Speed_Fixed.Size = New System.Drawing.Size(104, 17)
        Me.OPT_Speed_Fixed.TabIndex = 0
        Me.OPT_Speed_Fixed.TabStop = True
        Me.OPT_Speed_Fixed.Tag = "0"
        Me.OPT_Speed_Fixed.Text = "Fixed Speed (%)"
        Me.OPT_Speed_Fixed.UseVisualStyleBackColor = False
        '
        'FRM_Control
        '
        Me.FRM_Control.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Control.Controls.Add(Me.CMB_ControlFlowTypeSlurry)
        Me.FRM_Control.Controls.Add(Me.FRM_ControlExceed)
        Me.FRM_Control.Controls.Add(Me.OPT_ControlType_SuctionHead)
        Me.FRM_Control.Controls.Add(Me.OPT_ControlType_SuctionPressure)
        Me.FRM_Control.Controls.Add(Me.OPT_ControlType_DischargePressure)
        Me.FRM_Control.Controls.Add(Me.FRM_StagnationControl)
        Me.FRM_Control.Controls.Add(Me.CMB_ControlSetpointUnits)
        Me.FRM_Control.Controls.Add(Me.TXT_ControlSetpoint)
        Me.FRM_Control.Controls.Add(Me.OPT_ControlType_DischargeHead)
        Me.FRM_Control.Controls.Add(Me.OPT_ControlType_MassFlow)
        Me.FRM_Control.Controls.Add(Me.OPT_ControlType_VolumetricFlow)
        Me.FRM_Control.Controls.Add(Me.LBL_ControlFlowTypeSlurry)
        Me.FRM_Control.Controls.Add(Me.LBL_ControlledSetting)
        Me.FRM_Control.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Control.Location = New System.Drawing.Point(12, 44)
        Me.FRM_Control.Name = "FRM_Control"
        Me.FRM_Control.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Control.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Control.Size = New System.Drawing.Size(451, 188)
        Me.FRM_Control.TabIndex = 4
        Me.FRM_Control.TabStop = False
        '
        'CMB_ControlFlowTypeSlurry
        '
        Me.CMB_ControlFlowTypeSlurry.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ControlFlowTypeSlurry.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ControlFlowTypeSlurry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ControlFlowTypeSlurry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ControlFlowTypeSlurry.Location = New System.Drawing.Point(265, 45)
        Me.CMB_ControlFlowTypeSlurry.Name = "CMB_ControlFlowTypeSlurry"
        Me.CMB_ControlFlowTypeSlurry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ControlFlowTypeSlurry.Size = New System.Drawing.Size(167, 21)
        Me.CMB_ControlFlowTypeSlurry.TabIndex = 11
        Me.CMB_ControlFlowTypeSlurry.Visible = False
        '
        'FRM_ControlExceed
        '
        Me.FRM_ControlExceed.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ControlExceed.Controls.Add(Me.OPT_ControlExceed_BelowSetting)
        Me.FRM_ControlExceed.Controls.Add(Me.OPT_ControlExceed_ExceedsSetting)
        Me.FRM_ControlExceed.Controls.Add(Me.OPT_ControlExceed_Always)
        Me.FRM_ControlExceed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ControlExceed.Location = New System.Drawing.Point(177, 92)
        Me.FRM_ControlExceed.Name = "FRM_ControlExceed"
        Me.FRM_ControlExceed.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ControlExceed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ControlExceed.Size = New System.Drawing.Size(255, 85)
        Me.FRM_ControlExceed.TabIndex = 12
        Me.FRM_ControlExceed.TabStop = False
        Me.FRM_ControlExceed.Text = "Control Applicability"
        '
        'OPT_ControlExceed_BelowSetting
        '
        Me.OPT_ControlExceed_BelowSetting.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlExceed_BelowSetting.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlExceed_BelowSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlExceed_BelowSetting.Location = New System.Drawing.Point(12, 57)
        Me.OPT_ControlExceed_BelowSetting.Name = "OPT_ControlExceed_BelowSetting"
        Me.OPT_ControlExceed_BelowSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlExceed_BelowSetting.Size = New System.Drawing.Size(225, 19)
        Me.OPT_ControlExceed_BelowSetting.TabIndex = 2
        Me.OPT_ControlExceed_BelowSetting.TabStop = True
        Me.OPT_ControlExceed_BelowSetting.Tag = "2"
        Me.OPT_ControlExceed_BelowSetting.Text = "When Pressure/Head Is Below Setting"
        Me.OPT_ControlExceed_BelowSetting.UseVisualStyleBackColor = False
        '
        'OPT_ControlExceed_ExceedsSetting
        '
        Me.OPT_ControlExceed_ExceedsSetting.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlExceed_ExceedsSetting.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlExceed_ExceedsSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlExceed_ExceedsSetting.Location = New System.Drawing.Point(12, 37)
        Me.OPT_ControlExceed_ExceedsSetting.Name = "OPT_ControlExceed_ExceedsSetting"
        Me.OPT_ControlExceed_ExceedsSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlExceed_ExceedsSetting.Size = New System.Drawing.Size(225, 19)
        Me.OPT_ControlExceed_ExceedsSetting.TabIndex = 1
        Me.OPT_ControlExceed_ExceedsSetting.TabStop = True
        Me.OPT_ControlExceed_ExceedsSetting.Tag = "1"
        Me.OPT_ControlExceed_ExceedsSetting.Text = "When Pressure/Head Exceeds Setting"
        Me.OPT_ControlExceed_ExceedsSetting.UseVisualStyleBackColor = False
        '
        'OPT_ControlExceed_Always
        '
        Me.OPT_ControlExceed_Always.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlExceed_Always.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlExceed_Always.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlExceed_Always.Location = New System.Drawing.Point(12, 17)
        Me.OPT_ControlExceed_Always.Name = "OPT_ControlExceed_Always"
        Me.OPT_ControlExceed_Always.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlExceed_Always.Size = New System.Drawing.Size(87, 19)
        Me.OPT_ControlExceed_Always.TabIndex = 0
        Me.OPT_ControlExceed_Always.TabStop = True
        Me.OPT_ControlExceed_Always.Tag = "0"
        Me.OPT_ControlExceed_Always.Text = "Always"
        Me.OPT_ControlExceed_Always.UseVisualStyleBackColor = False
        '
        'OPT_ControlType_SuctionHead
        '
        Me.OPT_ControlType_SuctionHead.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlType_SuctionHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlType_SuctionHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlType_SuctionHead.Location = New System.Drawing.Point(15, 108)
        Me.OPT_ControlType_SuctionHead.Name = "OPT_ControlType_SuctionHead"
        Me.OPT_ControlType_SuctionHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlType_SuctionHead.Size = New System.Drawing.Size(152, 18)
        Me.OPT_ControlType_SuctionHead.TabIndex = 4
        Me.OPT_ControlType_SuctionHead.TabStop = True
        Me.OPT_ControlType_SuctionHead.Tag = "5"
        Me.OPT_ControlType_SuctionHead.Text = "Suction Hea&d (HGL/EGL)"
        Me.OPT_ControlType_SuctionHead.UseVisualStyleBackColor = False
        '
        'OPT_ControlType_SuctionPressure
        '
        Me.OPT_ControlType_SuctionPressure.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlType_SuctionPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlType_SuctionPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlType_SuctionPressure.Location = New System.Drawing.Point(15, 130)
        Me.OPT_ControlType_SuctionPressure.Name = "OPT_ControlType_SuctionPressure"
        Me.OPT_ControlType_SuctionPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlType_SuctionPressure.Size = New System.Drawing.Size(134, 18)
        Me.OPT_ControlType_SuctionPressure.TabIndex = 5
        Me.OPT_ControlType_SuctionPressure.TabStop = True
        Me.OPT_ControlType_SuctionPressure.Tag = "6"
        Me.OPT_ControlType_SuctionPressure.Text = "S&uction Pressure"
        Me.OPT_ControlType_SuctionPressure.UseVisualStyleBackColor = False
        '
        'OPT_ControlType_DischargePressure
        '
        Me.OPT_ControlType_DischargePressure.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlType_DischargePressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlType_DischargePressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlType_DischargePressure.Location = New System.Drawing.Point(15, 86)
        Me.OPT_ControlType_DischargePressure.Name = "OPT_ControlType_DischargePressure"
        Me.OPT_ControlType_DischargePressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlType_DischargePressure.Size = New System.Drawing.Size(134, 18)
        Me.OPT_ControlType_DischargePressure.TabIndex = 3
        Me.OPT_ControlType_DischargePressure.TabStop = True
        Me.OPT_ControlType_DischargePressure.Tag = "4"
        Me.OPT_ControlType_DischargePressure.Text = "Dischar&ge Pressure"
        Me.OPT_ControlType_DischargePressure.UseVisualStyleBackColor = False
        '
        'FRM_StagnationControl
        '
        Me.FRM_StagnationControl.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_StagnationControl.Controls.Add(Me.OPT_StagnationControl_Static)
        Me.FRM_StagnationControl.Controls.Add(Me.OPT_StagnationControl_Stagnation)
        Me.FRM_StagnationControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_StagnationControl.Location = New System.Drawing.Point(177, 46)
        Me.FRM_StagnationControl.Name = "FRM_StagnationControl"
        Me.FRM_StagnationControl.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_StagnationControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_StagnationControl.Size = New System.Drawing.Size(255, 43)
        Me.FRM_StagnationControl.TabIndex = 9
        Me.FRM_StagnationControl.TabStop = False
        Me.FRM_StagnationControl.Text = "Control Pressure/Head Type"
        '
        'OPT_StagnationControl_Static
        '
        Me.OPT_StagnationControl_Static.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StagnationControl_Static.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StagnationControl_Static.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StagnationControl_Static.Location = New System.Drawing.Point(114, 17)
        Me.OPT_StagnationControl_Static.Name = "OPT_StagnationControl_Static"
        Me.OPT_StagnationControl_Static.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StagnationControl_Static.Size = New System.Drawing.Size(91, 19)
        Me.OPT_StagnationControl_Static.TabIndex = 1
        Me.OPT_StagnationControl_Static.TabStop = True
        Me.OPT_StagnationControl_Static.Tag = "1"
        Me.OPT_StagnationControl_Static.Text = "Stat&ic"
        Me.OPT_StagnationControl_Static.UseVisualStyleBackColor = False
        '
        'OPT_StagnationControl_Stagnation
        '
        Me.OPT_StagnationControl_Stagnation.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StagnationControl_Stagnation.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StagnationControl_Stagnation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StagnationControl_Stagnation.Location = New System.Drawing.Point(12, 17)
        Me.OPT_StagnationControl_Stagnation.Name = "OPT_StagnationControl_Stagnation"
        Me.OPT_StagnationControl_Stagnation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StagnationControl_Stagnation.Size = New System.Drawing.Size(87, 19)
        Me.OPT_StagnationControl_Stagnation.TabIndex = 0
        Me.OPT_StagnationControl_Stagnation.TabStop = True
        Me.OPT_StagnationControl_Stagnation.Tag = "0"
        Me.OPT_StagnationControl_Stagnation.Text = "Stag&nation"
        Me.OPT_StagnationControl_Stagnation.UseVisualStyleBackColor = False
        '
        'CMB_ControlSetpointUnits
        '
        Me.CMB_ControlSetpointUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ControlSetpointUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ControlSetpointUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ControlSetpointUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ControlSetpointUnits.Location = New System.Drawing.Point(336, 21)
        Me.CMB_ControlSetpointUnits.Name = "CMB_ControlSetpointUnits"
        Me.CMB_ControlSetpointUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ControlSetpointUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_ControlSetpointUnits.TabIndex = 8
        '
        'TXT_ControlSetpoint
        '
        Me.TXT_ControlSetpoint.AcceptsReturn = True
        Me.TXT_ControlSetpoint.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ControlSetpoint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ControlSetpoint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ControlSetpoint.Location = New System.Drawing.Point(265, 21)
        Me.TXT_ControlSetpoint.MaxLength = 0
        Me.TXT_ControlSetpoint.Name = "TXT_ControlSetpoint"
        Me.TXT_ControlSetpoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ControlSetpoint.Size = New System.Drawing.Size(66, 20)
        Me.TXT_ControlSetpoint.TabIndex = 7
        '
        'OPT_ControlType_DischargeHead
        '
        Me.OPT_ControlType_DischargeHead.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlType_DischargeHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlType_DischargeHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlType_DischargeHead.Location = New System.Drawing.Point(15, 64)
        Me.OPT_ControlType_DischargeHead.Name = "OPT_ControlType_DischargeHead"
        Me.OPT_ControlType_DischargeHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlType_DischargeHead.Size = New System.Drawing.Size(159, 18)
        Me.OPT_ControlType_DischargeHead.TabIndex = 2
        Me.OPT_ControlType_DischargeHead.TabStop = True
        Me.OPT_ControlType_DischargeHead.Tag = "3"
        Me.OPT_ControlType_DischargeHead.Text = "Discharge Hea&d (HGL/EGL)"
        Me.OPT_ControlType_DischargeHead.UseVisualStyleBackColor = False
        '
        'OPT_ControlType_MassFlow
        '
        Me.OPT_ControlType_MassFlow.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlType_MassFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlType_MassFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlType_MassFlow.Location = New System.Drawing.Point(15, 42)
        Me.OPT_ControlType_MassFlow.Name = "OPT_ControlType_MassFlow"
        Me.OPT_ControlType_MassFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlType_MassFlow.Size = New System.Drawing.Size(134, 18)
        Me.OPT_ControlType_MassFlow.TabIndex = 1
        Me.OPT_ControlType_MassFlow.TabStop = True
        Me.OPT_ControlType_MassFlow.Tag = "2"
        Me.OPT_ControlType_MassFlow.Text = "Mass Flo&w Rate"
        Me.OPT_ControlType_MassFlow.UseVisualStyleBackColor = False
        '
        'OPT_ControlType_VolumetricFlow
        '
        Me.OPT_ControlType_VolumetricFlow.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ControlType_VolumetricFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ControlType_VolumetricFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ControlType_VolumetricFlow.Location = New System.Drawing.Point(15, 21)
        Me.OPT_ControlType_VolumetricFlow.Name = "OPT_ControlType_VolumetricFlow"
        Me.OPT_ControlType_VolumetricFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ControlType_VolumetricFlow.Size = New System.Drawing.Size(134, 18)
        Me.OPT_ControlType_VolumetricFlow.TabIndex = 0
        Me.OPT_ControlType_VolumetricFlow.TabStop = True
        Me.OPT_ControlType_VolumetricFlow.Tag = "1"
        Me.OPT_ControlType_VolumetricFlow.Text = "Volumetric &Flow Rate"
        Me.OPT_ControlType_VolumetricFlow.UseVisualStyleBackColor = False
        '
        'LBL_ControlFlowTypeSlurry
        '
        Me.LBL_ControlFlowTypeSlurry.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ControlFlowTypeSlurry.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ControlFlowTypeSlurry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ControlFlowTypeSlurry.Location = New System.Drawing.Point(177, 50)
        Me.LBL_ControlFlowTypeSlurry.Name = "LBL_ControlFlowTypeSlurry"
        Me.LBL_ControlFlowTypeSlurry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ControlFlowTypeSlurry.Size = New System.Drawing.Size(89, 16)
        Me.LBL_ControlFlowTypeSlurry.TabIndex = 10
        Me.LBL_ControlFlowTypeSlurry.Text = "Flow Rate of:"
        '
        'LBL_ControlledSetting
        '
        Me.LBL_ControlledSetting.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ControlledSetting.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ControlledSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ControlledSetting.Location = New System.Drawing.Point(177, 26)
        Me.LBL_ControlledSetting.Name = "LBL_ControlledSetting"
        Me.LBL_ControlledSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ControlledSetting.Size = New System.Drawing.Size(89, 16)
        Me.LBL_ControlledSetting.TabIndex = 6
        Me.LBL_ControlledSetting.Text = "Control Setpoint:"
        '
        'TXT_Speed
        '
        Me.TXT_Speed.AcceptsReturn = True
        Me.TXT_Speed.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Speed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Speed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Speed.Location = New System.Drawing.Point(126, 19)
        Me.TXT_Speed.MaxLength = 0
        Me.TXT_Speed.Name = "TXT_Speed"
        Me.TXT_Speed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Speed.Size = New System.Drawing.Size(53, 20)
        Me.TXT_Speed.TabIndex = 1
        '
        'LBL_Speed
        '
        Me.LBL_Speed.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Speed.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Speed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Speed.Location = New System.Drawing.Point(500, 18)
        Me.LBL_Speed.Name = "LBL_Speed"
        Me.LBL_Speed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Speed.Size = New System.Drawing.Size(259, 73)
        Me.LBL_Speed.TabIndex = 1
        Me.LBL_Speed.Text = "The 'Speed' is the pump speed relative to entered pump curve data. Pumps operatin" &
    "g on the entered pump curve data below should be entered as 100%. No entry is as" &
    "sumed to mean 100%."
        '
        'TAB_Thermal
        '
        Me.TAB_Thermal.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Thermal.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Thermal.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_Thermal.Name = "TAB_Thermal"
        Me.TAB_Thermal.Size = New System.Drawing.Size(822, 568)
        Me.TAB_Thermal.TabVisible = True
        Me.TAB_Thermal.Text = "&Thermal"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Thermal)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'FRM_Thermal
        '
        Me.FRM_Thermal.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Thermal.Controls.Add(Me.TXT_ThermalPercentage)
        Me.FRM_Thermal.Controls.Add(Me.OPT_HeatAddedType_PercentOfInefficiency)
        Me.FRM_Thermal.Controls.Add(Me.OPT_HeatAddedType_PercentOfIdeal)
        Me.FRM_Thermal.Controls.Add(Me.OPT_HeatAddedType_UserSpecified)
        Me.FRM_Thermal.Controls.Add(Me.CMB_ThermalPercentageUnits)
        Me.FRM_Thermal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Thermal.Location = New System.Drawing.Point(20, 13)
        Me.FRM_Thermal.Name = "FRM_Thermal"
        Me.FRM_Thermal.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Thermal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Thermal.Size = New System.Drawing.Size(199, 111)
        Me.FRM_Thermal.TabIndex = 0
        Me.FRM_Thermal.TabStop = False
        Me.FRM_Thermal.Text = "Heat Added to Fluid"
        '
        'TXT_ThermalPercentage
        '
        Me.TXT_ThermalPercentage.AcceptsReturn = True
        Me.TXT_ThermalPercentage.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ThermalPercentage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ThermalPercentage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ThermalPercentage.Location = New System.Drawing.Point(30, 82)
        Me.TXT_ThermalPercentage.MaxLength = 0
        Me.TXT_ThermalPercentage.Name = "TXT_ThermalPercentage"
        Me.TXT_ThermalPercentage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ThermalPercentage.Size = New System.Drawing.Size(54, 20)
        Me.TXT_ThermalPercentage.TabIndex = 3
        '
        'OPT_HeatAddedType_PercentOfInefficiency
        '
        Me.OPT_HeatAddedType_PercentOfInefficiency.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_HeatAddedType_PercentOfInefficiency.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_HeatAddedType_PercentOfInefficiency.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_HeatAddedType_PercentOfInefficiency.Location = New System.Drawing.Point(15, 39)
        Me.OPT_HeatAddedType_PercentOfInefficiency.Name = "OPT_HeatAddedType_PercentOfInefficiency"
        Me.OPT_HeatAddedType_PercentOfInefficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_HeatAddedType_PercentOfInefficiency.Size = New System.Drawing.Size(155, 19)
        Me.OPT_HeatAddedType_PercentOfInefficiency.TabIndex = 1
        Me.OPT_HeatAddedType_PercentOfInefficiency.TabStop = True
        Me.OPT_HeatAddedType_PercentOfInefficiency.Tag = "1"
        Me.OPT_HeatAddedType_PercentOfInefficiency.Text = "Percent of &Inefficiency"
        Me.OPT_HeatAddedType_PercentOfInefficiency.UseVisualStyleBackColor = False
        '
        'OPT_HeatAddedType_PercentOfIdeal
        '
        Me.OPT_HeatAddedType_PercentOfIdeal.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_HeatAddedType_PercentOfIdeal.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_HeatAddedType_PercentOfIdeal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_HeatAddedType_PercentOfIdeal.Location = New System.Drawing.Point(15, 19)
        Me.OPT_HeatAddedType_PercentOfIdeal.Name = "OPT_HeatAddedType_PercentOfIdeal"
        Me.OPT_HeatAddedType_PercentOfIdeal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_HeatAddedType_PercentOfIdeal.Size = New System.Drawing.Size(149, 19)
        Me.OPT_HeatAddedType_PercentOfIdeal.TabIndex = 0
        Me.OPT_HeatAddedType_PercentOfIdeal.TabStop = True
        Me.OPT_HeatAddedType_PercentOfIdeal.Tag = "0"
        Me.OPT_HeatAddedType_PercentOfIdeal.Text = "Percent of Ideal Efficienc&y"
        Me.OPT_HeatAddedType_PercentOfIdeal.UseVisualStyleBackColor = False
        '
        'OPT_HeatAddedType_UserSpecified
        '
        Me.OPT_HeatAddedType_UserSpecified.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_HeatAddedType_UserSpecified.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_HeatAddedType_UserSpecified.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_HeatAddedType_UserSpecified.Location = New System.Drawing.Point(15, 58)
        Me.OPT_HeatAddedType_UserSpecified.Name = "OPT_HeatAddedType_UserSpecified"
        Me.OPT_HeatAddedType_UserSpecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_HeatAddedType_UserSpecified.Size = New System.Drawing.Size(155, 19)
        Me.OPT_HeatAddedType_UserSpecified.TabIndex = 2
        Me.OPT_HeatAddedType_UserSpecified.TabStop = True
        Me.OPT_HeatAddedType_UserSpecified.Tag = "2"
        Me.OPT_HeatAddedType_UserSpecified.Text = "User Specified Heat Rate"
        Me.OPT_HeatAddedType_UserSpecified.UseVisualStyleBackColor = False
        '
        'CMB_ThermalPercentageUnits
        '
        Me.CMB_ThermalPercentageUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ThermalPercentageUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ThermalPercentageUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ThermalPercentageUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ThermalPercentageUnits.Location = New System.Drawing.Point(88, 82)
        Me.CMB_ThermalPercentageUnits.Name = "CMB_ThermalPercentageUnits"
        Me.CMB_ThermalPercentageUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ThermalPercentageUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_ThermalPercentageUnits.TabIndex = 4
        '
        'TAB_DeRating
        '
        Me.TAB_DeRating.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_DeRating.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_DeRating.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_DeRating.Name = "TAB_DeRating"
        Me.TAB_DeRating.Size = New System.Drawing.Size(822, 568)
        Me.TAB_DeRating.TabVisible = True
        Me.TAB_DeRating.Text = "&Slurry Derating"
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_4CMViscosityCorrectionNote)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_UserDeratingFactors)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_EffDerating)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_DeratingMethod)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_DeratingData)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_3.TabIndex = 0
        '
        'LBL_4CMViscosityCorrectionNote
        '
        Me.LBL_4CMViscosityCorrectionNote.AutoSize = True
        Me.LBL_4CMViscosityCorrectionNote.ForeColor = System.Drawing.Color.Blue
        Me.LBL_4CMViscosityCorrectionNote.Location = New System.Drawing.Point(17, 251)
        Me.LBL_4CMViscosityCorrectionNote.Name = "LBL_4CMViscosityCorrectionNote"
        Me.LBL_4CMViscosityCorrectionNote.Size = New System.Drawing.Size(333, 65)
        Me.LBL_4CMViscosityCorrectionNote.TabIndex = 4
        Me.LBL_4CMViscosityCorrectionNote.Text = resources.GetString("LBL_4CMViscosityCorrectionNote.Text")
        '
        'FRM_UserDeratingFactors
        '
        Me.FRM_UserDeratingFactors.Controls.Add(Me.TXT_UserHeadDerating)
        Me.FRM_UserDeratingFactors.Controls.Add(Me.TXT_UserFlowDerating)
        Me.FRM_UserDeratingFactors.Controls.Add(Me.TXT_UserEffDerating)
        Me.FRM_UserDeratingFactors.Controls.Add(Me.LBL_UserFlowDerating)
        Me.FRM_UserDeratingFactors.Controls.Add(Me.LBL_UserEffDerating)
        Me.FRM_UserDeratingFactors.Controls.Add(Me.LBL_UserHeadDerating)
        Me.FRM_UserDeratingFactors.Location = New System.Drawing.Point(357, 13)
        Me.FRM_UserDeratingFactors.Name = "FRM_UserDeratingFactors"
        Me.FRM_UserDeratingFactors.Size = New System.Drawing.Size(183, 109)
        Me.FRM_UserDeratingFactors.TabIndex = 3
        Me.FRM_UserDeratingFactors.TabStop = False
        Me.FRM_UserDeratingFactors.Text = "User Derating Factors"
        '
        'TXT_UserHeadDerating
        '
        Me.TXT_UserHeadDerating.Location = New System.Drawing.Point(90, 25)
        Me.TXT_UserHeadDerating.Name = "TXT_UserHeadDerating"
        Me.TXT_UserHeadDerating.Size = New System.Drawing.Size(79, 20)
        Me.TXT_UserHeadDerating.TabIndex = 1
        '
        'TXT_UserFlowDerating
        '
        Me.TXT_UserFlowDerating.Location = New System.Drawing.Point(90, 50)
        Me.TXT_UserFlowDerating.Name = "TXT_UserFlowDerating"
        Me.TXT_UserFlowDerating.Size = New System.Drawing.Size(79, 20)
        Me.TXT_UserFlowDerating.TabIndex = 3
        '
        'TXT_UserEffDerating
        '
        Me.TXT_UserEffDerating.Location = New System.Drawing.Point(90, 75)
        Me.TXT_UserEffDerating.Name = "TXT_UserEffDerating"
        Me.TXT_UserEffDerating.Size = New System.Drawing.Size(79, 20)
        Me.TXT_UserEffDerating.TabIndex = 5
        '
        'LBL_UserFlowDerating
        '
        Me.LBL_UserFlowDerating.AutoSize = True
        Me.LBL_UserFlowDerating.Location = New System.Drawing.Point(9, 53)
        Me.LBL_UserFlowDerating.Name = "LBL_UserFlowDerating"
        Me.LBL_UserFlowDerating.Size = New System.Drawing.Size(56, 13)
        Me.LBL_UserFlowDerating.TabIndex = 2
        Me.LBL_UserFlowDerating.Text = "Flow (CQ):"
        '
        'LBL_UserEffDerating
        '
        Me.LBL_UserEffDerating.AutoSize = True
        Me.LBL_UserEffDerating.Location = New System.Drawing.Point(9, 78)
        Me.LBL_UserEffDerating.Name = "LBL_UserEffDerating"
        Me.LBL_UserEffDerating.Size = New System.Drawing.Size(79, 13)
        Me.LBL_UserEffDerating.TabIndex = 4
        Me.LBL_UserEffDerating.Text = "Efficiency (CE):"
        '
        'LBL_UserHeadDerating
        '
        Me.LBL_UserHeadDerating.AutoSize = True
        Me.LBL_UserHeadDerating.Location = New System.Drawing.Point(9, 28)
        Me.LBL_UserHeadDerating.Name = "LBL_UserHeadDerating"
        Me.LBL_UserHeadDerating.Size = New System.Drawing.Size(60, 13)
        Me.LBL_UserHeadDerating.TabIndex = 0
        Me.LBL_UserHeadDerating.Text = "Head (CH):"
        Me.LBL_UserHeadDerating.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FRM_EffDerating
        '
        Me.FRM_EffDerating.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EffDerating.Controls.Add(Me.BTN_Help_4CMEfficiencyDerating)
        Me.FRM_EffDerating.Controls.Add(Me.OPT_EffDerating_EffSameAsHead)
        Me.FRM_EffDerating.Controls.Add(Me.TXT_EffDerating)
        Me.FRM_EffDerating.Controls.Add(Me.OPT_EffDerating_UserSpecified)
        Me.FRM_EffDerating.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EffDerating.Location = New System.Drawing.Point(20, 179)
        Me.FRM_EffDerating.Name = "FRM_EffDerating"
        Me.FRM_EffDerating.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_EffDerating.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EffDerating.Size = New System.Drawing.Size(331, 66)
        Me.FRM_EffDerating.TabIndex = 2
        Me.FRM_EffDerating.TabStop = False
        Me.FRM_EffDerating.Text = "Efficiency Derating Data"
        '
        'BTN_Help_4CMEfficiencyDerating
        '
        Me.BTN_Help_4CMEfficiencyDerating.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_4CMEfficiencyDerating.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_4CMEfficiencyDerating.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_4CMEfficiencyDerating.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_4CMEfficiencyDerating.Location = New System.Drawing.Point(261, 19)
        Me.BTN_Help_4CMEfficiencyDerating.Name = "BTN_Help_4CMEfficiencyDerating"
        Me.BTN_Help_4CMEfficiencyDerating.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_4CMEfficiencyDerating.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_4CMEfficiencyDerating.TabIndex = 3
        Me.BTN_Help_4CMEfficiencyDerating.Text = "?"
        Me.BTN_Help_4CMEfficiencyDerating.UseVisualStyleBackColor = False
        '
        'OPT_EffDerating_EffSameAsHead
        '
        Me.OPT_EffDerating_EffSameAsHead.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EffDerating_EffSameAsHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EffDerating_EffSameAsHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EffDerating_EffSameAsHead.Location = New System.Drawing.Point(13, 19)
        Me.OPT_EffDerating_EffSameAsHead.Name = "OPT_EffDerating_EffSameAsHead"
        Me.OPT_EffDerating_EffSameAsHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EffDerating_EffSameAsHead.Size = New System.Drawing.Size(247, 18)
        Me.OPT_EffDerating_EffSameAsHead.TabIndex = 0
        Me.OPT_EffDerating_EffSameAsHead.TabStop = True
        Me.OPT_EffDerating_EffSameAsHead.Tag = "0"
        Me.OPT_EffDerating_EffSameAsHead.Text = "Efficiency Derating Same as Head Derating"
        Me.OPT_EffDerating_EffSameAsHead.UseVisualStyleBackColor = False
        '
        'TXT_EffDerating
        '
        Me.TXT_EffDerating.AcceptsReturn = True
        Me.TXT_EffDerating.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EffDerating.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EffDerating.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EffDerating.Location = New System.Drawing.Point(194, 37)
        Me.TXT_EffDerating.MaxLength = 0
        Me.TXT_EffDerating.Name = "TXT_EffDerating"
        Me.TXT_EffDerating.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EffDerating.Size = New System.Drawing.Size(61, 20)
        Me.TXT_EffDerating.TabIndex = 2
        '
        'OPT_EffDerating_UserSpecified
        '
        Me.OPT_EffDerating_UserSpecified.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EffDerating_UserSpecified.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EffDerating_UserSpecified.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EffDerating_UserSpecified.Location = New System.Drawing.Point(13, 38)
        Me.OPT_EffDerating_UserSpecified.Name = "OPT_EffDerating_UserSpecified"
        Me.OPT_EffDerating_UserSpecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EffDerating_UserSpecified.Size = New System.Drawing.Size(247, 18)
        Me.OPT_EffDerating_UserSpecified.TabIndex = 1
        Me.OPT_EffDerating_UserSpecified.TabStop = True
        Me.OPT_EffDerating_UserSpecified.Tag = "1"
        Me.OPT_EffDerating_UserSpecified.Text = "User-Specified Derating Factor"
        Me.OPT_EffDerating_UserSpecified.UseVisualStyleBackColor = False
        '
        'FRM_DeratingMethod
        '
        Me.FRM_DeratingMethod.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DeratingMethod.Controls.Add(Me.CMB_DeratingMethod)
        Me.FRM_DeratingMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_DeratingMethod.Location = New System.Drawing.Point(20, 13)
        Me.FRM_DeratingMethod.Name = "FRM_DeratingMethod"
        Me.FRM_DeratingMethod.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_DeratingMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_DeratingMethod.Size = New System.Drawing.Size(331, 46)
        Me.FRM_DeratingMethod.TabIndex = 0
        Me.FRM_DeratingMethod.TabStop = False
        Me.FRM_DeratingMethod.Text = "Derating Method"
        '
        'CMB_DeratingMethod
        '
        Me.CMB_DeratingMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DeratingMethod.Location = New System.Drawing.Point(13, 17)
        Me.CMB_DeratingMethod.Name = "CMB_DeratingMethod"
        Me.CMB_DeratingMethod.Size = New System.Drawing.Size(308, 21)
        Me.CMB_DeratingMethod.TabIndex = 0
        '
        'FRM_DeratingData
        '
        Me.FRM_DeratingData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DeratingData.Controls.Add(Me.CMB_DerateImpellerSizeUnits)
        Me.FRM_DeratingData.Controls.Add(Me.TXT_DerateImpellerSize)
        Me.FRM_DeratingData.Controls.Add(Me.TXT_DeratePercentFines)
        Me.FRM_DeratingData.Controls.Add(Me.OPT_DeratingImpellerLink_LinkToPumpCurve)
        Me.FRM_DeratingData.Controls.Add(Me.OPT_DeratingImpellerLink_Specify)
        Me.FRM_DeratingData.Controls.Add(Me.LBL_DerateImpellerSize)
        Me.FRM_DeratingData.Controls.Add(Me.LBL_DeratePercentFinesUnits)
        Me.FRM_DeratingData.Controls.Add(Me.LBL_DeratePercentFines)
        Me.FRM_DeratingData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_DeratingData.Location = New System.Drawing.Point(20, 63)
        Me.FRM_DeratingData.Name = "FRM_DeratingData"
        Me.FRM_DeratingData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_DeratingData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_DeratingData.Size = New System.Drawing.Size(331, 110)
        Me.FRM_DeratingData.TabIndex = 1
        Me.FRM_DeratingData.TabStop = False
        Me.FRM_DeratingData.Text = "Head Derating Data"
        '
        'CMB_DerateImpellerSizeUnits
        '
        Me.CMB_DerateImpellerSizeUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DerateImpellerSizeUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DerateImpellerSizeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DerateImpellerSizeUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DerateImpellerSizeUnits.Location = New System.Drawing.Point(169, 84)
        Me.CMB_DerateImpellerSizeUnits.Name = "CMB_DerateImpellerSizeUnits"
        Me.CMB_DerateImpellerSizeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DerateImpellerSizeUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_DerateImpellerSizeUnits.TabIndex = 7
        '
        'TXT_DerateImpellerSize
        '
        Me.TXT_DerateImpellerSize.AcceptsReturn = True
        Me.TXT_DerateImpellerSize.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DerateImpellerSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DerateImpellerSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DerateImpellerSize.Location = New System.Drawing.Point(99, 84)
        Me.TXT_DerateImpellerSize.MaxLength = 0
        Me.TXT_DerateImpellerSize.Name = "TXT_DerateImpellerSize"
        Me.TXT_DerateImpellerSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DerateImpellerSize.Size = New System.Drawing.Size(66, 20)
        Me.TXT_DerateImpellerSize.TabIndex = 6
        '
        'TXT_DeratePercentFines
        '
        Me.TXT_DeratePercentFines.AcceptsReturn = True
        Me.TXT_DeratePercentFines.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DeratePercentFines.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DeratePercentFines.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DeratePercentFines.Location = New System.Drawing.Point(99, 19)
        Me.TXT_DeratePercentFines.MaxLength = 0
        Me.TXT_DeratePercentFines.Name = "TXT_DeratePercentFines"
        Me.TXT_DeratePercentFines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DeratePercentFines.Size = New System.Drawing.Size(66, 20)
        Me.TXT_DeratePercentFines.TabIndex = 1
        '
        'OPT_DeratingImpellerLink_LinkToPumpCurve
        '
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.Location = New System.Drawing.Point(13, 45)
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.Name = "OPT_DeratingImpellerLink_LinkToPumpCurve"
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.Size = New System.Drawing.Size(254, 19)
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.TabIndex = 3
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.TabStop = True
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.Tag = "0"
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.Text = "Link to Pump Curve Configuration Impeller Data"
        Me.OPT_DeratingImpellerLink_LinkToPumpCurve.UseVisualStyleBackColor = False
        '
        'OPT_DeratingImpellerLink_Specify
        '
        Me.OPT_DeratingImpellerLink_Specify.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DeratingImpellerLink_Specify.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DeratingImpellerLink_Specify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DeratingImpellerLink_Specify.Location = New System.Drawing.Point(13, 63)
        Me.OPT_DeratingImpellerLink_Specify.Name = "OPT_DeratingImpellerLink_Specify"
        Me.OPT_DeratingImpellerLink_Specify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DeratingImpellerLink_Specify.Size = New System.Drawing.Size(254, 19)
        Me.OPT_DeratingImpellerLink_Specify.TabIndex = 4
        Me.OPT_DeratingImpellerLink_Specify.TabStop = True
        Me.OPT_DeratingImpellerLink_Specify.Tag = "1"
        Me.OPT_DeratingImpellerLink_Specify.Text = "Specify Impeller Size Directly"
        Me.OPT_DeratingImpellerLink_Specify.UseVisualStyleBackColor = False
        '
        'LBL_DerateImpellerSize
        '
        Me.LBL_DerateImpellerSize.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DerateImpellerSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DerateImpellerSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DerateImpellerSize.Location = New System.Drawing.Point(16, 89)
        Me.LBL_DerateImpellerSize.Name = "LBL_DerateImpellerSize"
        Me.LBL_DerateImpellerSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DerateImpellerSize.Size = New System.Drawing.Size(117, 19)
        Me.LBL_DerateImpellerSize.TabIndex = 5
        Me.LBL_DerateImpellerSize.Text = "Impeller Size:"
        '
        'LBL_DeratePercentFinesUnits
        '
        Me.LBL_DeratePercentFinesUnits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DeratePercentFinesUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DeratePercentFinesUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DeratePercentFinesUnits.Location = New System.Drawing.Point(170, 22)
        Me.LBL_DeratePercentFinesUnits.Name = "LBL_DeratePercentFinesUnits"
        Me.LBL_DeratePercentFinesUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DeratePercentFinesUnits.Size = New System.Drawing.Size(52, 19)
        Me.LBL_DeratePercentFinesUnits.TabIndex = 2
        Me.LBL_DeratePercentFinesUnits.Text = "%"
        '
        'LBL_DeratePercentFines
        '
        Me.LBL_DeratePercentFines.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DeratePercentFines.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DeratePercentFines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DeratePercentFines.Location = New System.Drawing.Point(16, 22)
        Me.LBL_DeratePercentFines.Name = "LBL_DeratePercentFines"
        Me.LBL_DeratePercentFines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DeratePercentFines.Size = New System.Drawing.Size(117, 19)
        Me.LBL_DeratePercentFines.TabIndex = 0
        Me.LBL_DeratePercentFines.Text = "Percent Fines:"
        '
        'TAB_Transient
        '
        Me.TAB_Transient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Transient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Transient.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Size = New System.Drawing.Size(822, 568)
        Me.TAB_Transient.TabVisible = True
        Me.TAB_Transient.Text = "&Transient"
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_wInertDisableInfo)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_WithInert)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_WithoutInert)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_vTime)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_Startup)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_Trip)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_None)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_Trans_vTime)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_Trans_Startup)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_Trans_Trip)
        Me._FRM_TabFolder_4.Controls.Add(Me.FRM_TransientData)
        Me._FRM_TabFolder_4.Controls.Add(Me.FRM_Event)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_wInertSep)
        Me._FRM_TabFolder_4.Controls.Add(Me.FRM_ApplyTransient)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_trans_woutInertSep)
        Me._FRM_TabFolder_4.Controls.Add(Me.CMB_TransientModel)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_Trans_None)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_TransientModel)
        Me._FRM_TabFolder_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_4.TabIndex = 0
        Me._FRM_TabFolder_4.Text = "Frame1"
        '
        'LBL_wInertDisableInfo
        '
        Me.LBL_wInertDisableInfo.AutoSize = True
        Me.LBL_wInertDisableInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_wInertDisableInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_wInertDisableInfo.Location = New System.Drawing.Point(732, 340)
        Me.LBL_wInertDisableInfo.Name = "LBL_wInertDisableInfo"
        Me.LBL_wInertDisableInfo.Size = New System.Drawing.Size(132, 13)
        Me.LBL_wInertDisableInfo.TabIndex = 343
        Me.LBL_wInertDisableInfo.Text = "(Why are these Disabled?)"
        Me.LBL_wInertDisableInfo.Visible = False
        '
        'LBL_trans_WithInert
        '
        Me.LBL_trans_WithInert.AutoSize = True
        Me.LBL_trans_WithInert.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_trans_WithInert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_trans_WithInert.ForeColor = System.Drawing.SystemColors.MenuText
        Me.LBL_trans_WithInert.Location = New System.Drawing.Point(558, 4)
        Me.LBL_trans_WithInert.Name = "LBL_trans_WithInert"
        Me.LBL_trans_WithInert.Size = New System.Drawing.Size(63, 15)
        Me.LBL_trans_WithInert.TabIndex = 19
        Me.LBL_trans_WithInert.Text = "With Inertia"
        Me.LBL_trans_WithInert.Visible = False
        '
        'LBL_trans_WithoutInert
        '
        Me.LBL_trans_WithoutInert.AutoSize = True
        Me.LBL_trans_WithoutInert.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_trans_WithoutInert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_trans_WithoutInert.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_trans_WithoutInert.Location = New System.Drawing.Point(556, 21)
        Me.LBL_trans_WithoutInert.Name = "LBL_trans_WithoutInert"
        Me.LBL_trans_WithoutInert.Size = New System.Drawing.Size(78, 15)
        Me.LBL_trans_WithoutInert.TabIndex = 20
        Me.LBL_trans_WithoutInert.Text = "Without Inertia"
        Me.LBL_trans_WithoutInert.Visible = False
        '
        'LBL_trans_vTime
        '
        Me.LBL_trans_vTime.AutoSize = True
        Me.LBL_trans_vTime.Location = New System.Drawing.Point(726, 321)
        Me.LBL_trans_vTime.Name = "LBL_trans_vTime"
        Me.LBL_trans_vTime.Size = New System.Drawing.Size(89, 13)
        Me.LBL_trans_vTime.TabIndex = 28
        Me.LBL_trans_vTime.Text = "Setpoint vs. Time"
        Me.LBL_trans_vTime.Visible = False
        '
        'LBL_trans_Startup
        '
        Me.LBL_trans_Startup.AutoSize = True
        Me.LBL_trans_Startup.Location = New System.Drawing.Point(748, 242)
        Me.LBL_trans_Startup.Name = "LBL_trans_Startup"
        Me.LBL_trans_Startup.Size = New System.Drawing.Size(41, 13)
        Me.LBL_trans_Startup.TabIndex = 27
        Me.LBL_trans_Startup.Text = "Startup"
        Me.LBL_trans_Startup.Visible = False
        '
        'LBL_trans_Trip
        '
        Me.LBL_trans_Trip.AutoSize = True
        Me.LBL_trans_Trip.Location = New System.Drawing.Point(756, 169)
        Me.LBL_trans_Trip.Name = "LBL_trans_Trip"
        Me.LBL_trans_Trip.Size = New System.Drawing.Size(25, 13)
        Me.LBL_trans_Trip.TabIndex = 26
        Me.LBL_trans_Trip.Text = "Trip"
        Me.LBL_trans_Trip.Visible = False
        '
        'LBL_trans_None
        '
        Me.LBL_trans_None.AutoSize = True
        Me.LBL_trans_None.Location = New System.Drawing.Point(748, 91)
        Me.LBL_trans_None.Name = "LBL_trans_None"
        Me.LBL_trans_None.Size = New System.Drawing.Size(33, 13)
        Me.LBL_trans_None.TabIndex = 25
        Me.LBL_trans_None.Text = "None"
        Me.LBL_trans_None.Visible = False
        '
        'OPT_Trans_vTime
        '
        Me.OPT_Trans_vTime.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Trans_vTime.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Trans_vTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Trans_vTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Trans_vTime.Location = New System.Drawing.Point(735, 258)
        Me.OPT_Trans_vTime.Name = "OPT_Trans_vTime"
        Me.OPT_Trans_vTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Trans_vTime.Size = New System.Drawing.Size(60, 60)
        Me.OPT_Trans_vTime.TabIndex = 24
        Me.OPT_Trans_vTime.TabStop = True
        Me.OPT_Trans_vTime.Tag = "0"
        Me.OPT_Trans_vTime.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_Trans_vTime.UseVisualStyleBackColor = False
        Me.OPT_Trans_vTime.Visible = False
        '
    End Sub
#End Region 
End Class
