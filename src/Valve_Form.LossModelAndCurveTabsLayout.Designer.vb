Partial Class Valve_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Valve_Form))
        Me.CMB_IDUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IDUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IDUnits.Location = New System.Drawing.Point(174, 156)
        Me.CMB_IDUnits.Name = "CMB_IDUnits"
        Me.CMB_IDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IDUnits.Size = New System.Drawing.Size(99, 21)
        Me.CMB_IDUnits.TabIndex = 20
        Me.LBL_RestrictedArea.AutoSize = True
        Me.LBL_RestrictedArea.Location = New System.Drawing.Point(20, 41)
        Me.LBL_RestrictedArea.Name = "LBL_RestrictedArea"
        Me.LBL_RestrictedArea.Size = New System.Drawing.Size(83, 13)
        Me.LBL_RestrictedArea.TabIndex = 2
        Me.LBL_RestrictedArea.Text = "Restricted Area:"
        Me.CMB_BaseAreaType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_BaseAreaType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_BaseAreaType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_BaseAreaType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_BaseAreaType.Location = New System.Drawing.Point(121, 72)
        Me.CMB_BaseAreaType.Name = "CMB_BaseAreaType"
        Me.CMB_BaseAreaType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_BaseAreaType.Size = New System.Drawing.Size(152, 21)
        Me.CMB_BaseAreaType.TabIndex = 0
        Me.CMB_RestrictedAreaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RestrictedAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RestrictedAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RestrictedAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RestrictedAreaUnits.Location = New System.Drawing.Point(185, 38)
        Me.CMB_RestrictedAreaUnits.Name = "CMB_RestrictedAreaUnits"
        Me.CMB_RestrictedAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RestrictedAreaUnits.Size = New System.Drawing.Size(87, 21)
        Me.CMB_RestrictedAreaUnits.TabIndex = 1
        Me.TXT_RestrictedArea.AcceptsReturn = True
        Me.TXT_RestrictedArea.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RestrictedArea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RestrictedArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RestrictedArea.Location = New System.Drawing.Point(121, 38)
        Me.TXT_RestrictedArea.MaxLength = 0
        Me.TXT_RestrictedArea.Name = "TXT_RestrictedArea"
        Me.TXT_RestrictedArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RestrictedArea.Size = New System.Drawing.Size(59, 20)
        Me.TXT_RestrictedArea.TabIndex = 0
        Me.LBL_LeftPanelDockGap4.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_LeftPanelDockGap4.Location = New System.Drawing.Point(0, 388)
        Me.LBL_LeftPanelDockGap4.Name = "LBL_LeftPanelDockGap4"
        Me.LBL_LeftPanelDockGap4.Size = New System.Drawing.Size(357, 13)
        Me.LBL_LeftPanelDockGap4.TabIndex = 232
        Me.GRP_ExitValve.AFTLineColor = System.Drawing.Color.LightGray
        Me.GRP_ExitValve.AFTText = "Exit Valve"
        Me.GRP_ExitValve.Controls.Add(Me.TXT_BackPressure)
        Me.GRP_ExitValve.Controls.Add(Me.OPT_BackPressureType_Pressure)
        Me.GRP_ExitValve.Controls.Add(Me.LBL_BackTemperature)
        Me.GRP_ExitValve.Controls.Add(Me.OPT_BackPressureType_Head)
        Me.GRP_ExitValve.Controls.Add(Me.LBL_BackPressure)
        Me.GRP_ExitValve.Controls.Add(Me.TXT_BackTemperature)
        Me.GRP_ExitValve.Controls.Add(Me.CMB_BackPressureUnits)
        Me.GRP_ExitValve.Controls.Add(Me.CMB_BackTemperatureUnits)
        Me.GRP_ExitValve.Dock = System.Windows.Forms.DockStyle.Top
        Me.GRP_ExitValve.Location = New System.Drawing.Point(0, 360)
        Me.GRP_ExitValve.Name = "GRP_ExitValve"
        Me.GRP_ExitValve.Size = New System.Drawing.Size(357, 28)
        Me.GRP_ExitValve.TabIndex = 230
        Me.TXT_BackPressure.AcceptsReturn = True
        Me.TXT_BackPressure.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_BackPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_BackPressure.Enabled = False
        Me.TXT_BackPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_BackPressure.Location = New System.Drawing.Point(150, 57)
        Me.TXT_BackPressure.MaxLength = 0
        Me.TXT_BackPressure.Name = "TXT_BackPressure"
        Me.TXT_BackPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_BackPressure.Size = New System.Drawing.Size(55, 20)
        Me.TXT_BackPressure.TabIndex = 4
        Me.OPT_BackPressureType_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_BackPressureType_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_BackPressureType_Pressure.Enabled = False
        Me.OPT_BackPressureType_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_BackPressureType_Pressure.Location = New System.Drawing.Point(179, 27)
        Me.OPT_BackPressureType_Pressure.Name = "OPT_BackPressureType_Pressure"
        Me.OPT_BackPressureType_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_BackPressureType_Pressure.Size = New System.Drawing.Size(86, 19)
        Me.OPT_BackPressureType_Pressure.TabIndex = 1
        Me.OPT_BackPressureType_Pressure.TabStop = True
        Me.OPT_BackPressureType_Pressure.Tag = "1"
        Me.OPT_BackPressureType_Pressure.Text = "Pre&ssu&re"
        Me.OPT_BackPressureType_Pressure.UseVisualStyleBackColor = False
        Me.LBL_BackTemperature.BackColor = System.Drawing.Color.Transparent
        Me.LBL_BackTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BackTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BackTemperature.Location = New System.Drawing.Point(46, 84)
        Me.LBL_BackTemperature.Name = "LBL_BackTemperature"
        Me.LBL_BackTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BackTemperature.Size = New System.Drawing.Size(101, 16)
        Me.LBL_BackTemperature.TabIndex = 3
        Me.LBL_BackTemperature.Text = "Ex&it Temperature:"
        Me.OPT_BackPressureType_Head.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_BackPressureType_Head.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_BackPressureType_Head.Enabled = False
        Me.OPT_BackPressureType_Head.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_BackPressureType_Head.Location = New System.Drawing.Point(81, 28)
        Me.OPT_BackPressureType_Head.Name = "OPT_BackPressureType_Head"
        Me.OPT_BackPressureType_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_BackPressureType_Head.Size = New System.Drawing.Size(82, 18)
        Me.OPT_BackPressureType_Head.TabIndex = 0
        Me.OPT_BackPressureType_Head.TabStop = True
        Me.OPT_BackPressureType_Head.Tag = "0"
        Me.OPT_BackPressureType_Head.Text = "H&ead (HGL)"
        Me.OPT_BackPressureType_Head.UseVisualStyleBackColor = False
        Me.LBL_BackPressure.BackColor = System.Drawing.Color.Transparent
        Me.LBL_BackPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BackPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BackPressure.Location = New System.Drawing.Point(46, 60)
        Me.LBL_BackPressure.Name = "LBL_BackPressure"
        Me.LBL_BackPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BackPressure.Size = New System.Drawing.Size(98, 14)
        Me.LBL_BackPressure.TabIndex = 2
        Me.LBL_BackPressure.Text = "Ex&it Pressure:"
        Me.TXT_BackTemperature.AcceptsReturn = True
        Me.TXT_BackTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_BackTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_BackTemperature.Enabled = False
        Me.TXT_BackTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_BackTemperature.Location = New System.Drawing.Point(150, 81)
        Me.TXT_BackTemperature.MaxLength = 0
        Me.TXT_BackTemperature.Name = "TXT_BackTemperature"
        Me.TXT_BackTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_BackTemperature.Size = New System.Drawing.Size(55, 20)
        Me.TXT_BackTemperature.TabIndex = 6
        Me.CMB_BackPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_BackPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_BackPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_BackPressureUnits.Enabled = False
        Me.CMB_BackPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_BackPressureUnits.IntegralHeight = False
        Me.CMB_BackPressureUnits.Location = New System.Drawing.Point(211, 57)
        Me.CMB_BackPressureUnits.Name = "CMB_BackPressureUnits"
        Me.CMB_BackPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_BackPressureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_BackPressureUnits.TabIndex = 5
        Me.CMB_BackTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_BackTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_BackTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_BackTemperatureUnits.Enabled = False
        Me.CMB_BackTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_BackTemperatureUnits.Location = New System.Drawing.Point(211, 81)
        Me.CMB_BackTemperatureUnits.Name = "CMB_BackTemperatureUnits"
        Me.CMB_BackTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_BackTemperatureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_BackTemperatureUnits.TabIndex = 7
        Me.LBL_LeftPanelDockGap3.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_LeftPanelDockGap3.Location = New System.Drawing.Point(0, 347)
        Me.LBL_LeftPanelDockGap3.Name = "LBL_LeftPanelDockGap3"
        Me.LBL_LeftPanelDockGap3.Size = New System.Drawing.Size(357, 13)
        Me.LBL_LeftPanelDockGap3.TabIndex = 231
        Me.PNL_LossParams.Controls.Add(Me.PIC_EquivLengthInvalid)
        Me.PNL_LossParams.Controls.Add(Me.BTN_XTGuide)
        Me.PNL_LossParams.Controls.Add(Me.BTN_XTHelp)
        Me.PNL_LossParams.Controls.Add(Me.LBL_AdjustedLengthUnits)
        Me.PNL_LossParams.Controls.Add(Me.CMB_HandbookPctOpen)
        Me.PNL_LossParams.Controls.Add(Me.CMB_ValveSubtype)
        Me.PNL_LossParams.Controls.Add(Me.LBL_HandbookPctOpen)
        Me.PNL_LossParams.Controls.Add(Me.CMB_GenericValves)
        Me.PNL_LossParams.Controls.Add(Me.CMB_AltLoss)
        Me.PNL_LossParams.Controls.Add(Me.LBL_ValveSubtype)
        Me.PNL_LossParams.Controls.Add(Me.CMB_LengthUnits)
        Me.PNL_LossParams.Controls.Add(Me.TXT_AdjustedLengthVal)
        Me.PNL_LossParams.Controls.Add(Me.TXT_LengthVal)
        Me.PNL_LossParams.Controls.Add(Me.LBL_AdjustedLengthVal)
        Me.PNL_LossParams.Controls.Add(Me.LBL_LengthVal)
        Me.PNL_LossParams.Controls.Add(Me.CMB_RedPortUnits)
        Me.PNL_LossParams.Controls.Add(Me.TXT_Loss)
        Me.PNL_LossParams.Controls.Add(Me.CMB_RedPortType)
        Me.PNL_LossParams.Controls.Add(Me.LBL_RedPortType)
        Me.PNL_LossParams.Controls.Add(Me.LBL_Loss)
        Me.PNL_LossParams.Controls.Add(Me.LBL_OutletAngle)
        Me.PNL_LossParams.Controls.Add(Me.LBL_xt)
        Me.PNL_LossParams.Controls.Add(Me.LBL_InletAngle)
        Me.PNL_LossParams.Controls.Add(Me.TXT_PctOpen)
        Me.PNL_LossParams.Controls.Add(Me.TXT_Loss3)
        Me.PNL_LossParams.Controls.Add(Me.LBL_PortDia)
        Me.PNL_LossParams.Controls.Add(Me.TXT_Loss2)
        Me.PNL_LossParams.Controls.Add(Me.LBL_PctOpen)
        Me.PNL_LossParams.Controls.Add(Me.CHK_AngleSame)
        Me.PNL_LossParams.Controls.Add(Me.TXT_xt)
        Me.PNL_LossParams.Controls.Add(Me.TXT_OutletAngle)
        Me.PNL_LossParams.Controls.Add(Me.BTN_Constants)
        Me.PNL_LossParams.Controls.Add(Me.TXT_InletAngle)
        Me.PNL_LossParams.Controls.Add(Me.TXT_PortDia)
        Me.PNL_LossParams.Controls.Add(Me.LBL_Loss2)
        Me.PNL_LossParams.Controls.Add(Me.LBL_Loss3)
        Me.PNL_LossParams.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_LossParams.Location = New System.Drawing.Point(0, 170)
        Me.PNL_LossParams.Name = "PNL_LossParams"
        Me.PNL_LossParams.Size = New System.Drawing.Size(357, 177)
        Me.PNL_LossParams.TabIndex = 227
        Me.PNL_LossParams.TabStop = False
        Me.PNL_LossParams.Text = "Loss Parameters"
        Me.BTN_XTGuide.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_XTGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_XTGuide.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_XTGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_XTGuide.Location = New System.Drawing.Point(205, 66)
        Me.BTN_XTGuide.Name = "BTN_XTGuide"
        Me.BTN_XTGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_XTGuide.Size = New System.Drawing.Size(68, 20)
        Me.BTN_XTGuide.TabIndex = 232
        Me.BTN_XTGuide.Text = "Guide..."
        Me.BTN_XTGuide.UseVisualStyleBackColor = False
        Me.BTN_XTHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_XTHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_XTHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_XTHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_XTHelp.Location = New System.Drawing.Point(182, 66)
        Me.BTN_XTHelp.Name = "BTN_XTHelp"
        Me.BTN_XTHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_XTHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_XTHelp.TabIndex = 231
        Me.BTN_XTHelp.Text = "?"
        Me.BTN_XTHelp.UseVisualStyleBackColor = False
        Me.LBL_AdjustedLengthUnits.AutoSize = True
        Me.LBL_AdjustedLengthUnits.Location = New System.Drawing.Point(182, 298)
        Me.LBL_AdjustedLengthUnits.Name = "LBL_AdjustedLengthUnits"
        Me.LBL_AdjustedLengthUnits.Size = New System.Drawing.Size(25, 13)
        Me.LBL_AdjustedLengthUnits.TabIndex = 52
        Me.LBL_AdjustedLengthUnits.Text = "feet"
        Me.CMB_HandbookPctOpen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_HandbookPctOpen.FormattingEnabled = True
        Me.CMB_HandbookPctOpen.Location = New System.Drawing.Point(115, 342)
        Me.CMB_HandbookPctOpen.Name = "CMB_HandbookPctOpen"
        Me.CMB_HandbookPctOpen.Size = New System.Drawing.Size(157, 21)
        Me.CMB_HandbookPctOpen.TabIndex = 51
        Me.CMB_ValveSubtype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ValveSubtype.FormattingEnabled = True
        Me.CMB_ValveSubtype.Location = New System.Drawing.Point(115, 319)
        Me.CMB_ValveSubtype.Name = "CMB_ValveSubtype"
        Me.CMB_ValveSubtype.Size = New System.Drawing.Size(158, 21)
        Me.CMB_ValveSubtype.TabIndex = 50
        Me.LBL_HandbookPctOpen.AutoSize = True
        Me.LBL_HandbookPctOpen.Location = New System.Drawing.Point(20, 345)
        Me.LBL_HandbookPctOpen.Name = "LBL_HandbookPctOpen"
        Me.LBL_HandbookPctOpen.Size = New System.Drawing.Size(76, 13)
        Me.LBL_HandbookPctOpen.TabIndex = 49
        Me.LBL_HandbookPctOpen.Text = "Percent Open:"
        Me.CMB_GenericValves.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_GenericValves.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_GenericValves.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GenericValves.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_GenericValves.Location = New System.Drawing.Point(111, 396)
        Me.CMB_GenericValves.Name = "CMB_GenericValves"
        Me.CMB_GenericValves.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_GenericValves.Size = New System.Drawing.Size(232, 21)
        Me.CMB_GenericValves.TabIndex = 1
        Me.CMB_AltLoss.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AltLoss.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AltLoss.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AltLoss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AltLoss.Location = New System.Drawing.Point(115, 369)
        Me.CMB_AltLoss.Name = "CMB_AltLoss"
        Me.CMB_AltLoss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AltLoss.Size = New System.Drawing.Size(232, 21)
        Me.CMB_AltLoss.TabIndex = 5
        Me.LBL_ValveSubtype.AutoSize = True
        Me.LBL_ValveSubtype.Location = New System.Drawing.Point(19, 322)
        Me.LBL_ValveSubtype.Name = "LBL_ValveSubtype"
        Me.LBL_ValveSubtype.Size = New System.Drawing.Size(79, 13)
        Me.LBL_ValveSubtype.TabIndex = 48
        Me.LBL_ValveSubtype.Text = "Valve Subtype:"
        Me.CMB_LengthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_LengthUnits.FormattingEnabled = True
        Me.CMB_LengthUnits.Location = New System.Drawing.Point(181, 272)
        Me.CMB_LengthUnits.Name = "CMB_LengthUnits"
        Me.CMB_LengthUnits.Size = New System.Drawing.Size(92, 21)
        Me.CMB_LengthUnits.TabIndex = 46
        Me.TXT_AdjustedLengthVal.Enabled = False
        Me.TXT_AdjustedLengthVal.Location = New System.Drawing.Point(115, 295)
        Me.TXT_AdjustedLengthVal.Name = "TXT_AdjustedLengthVal"
        Me.TXT_AdjustedLengthVal.Size = New System.Drawing.Size(63, 20)
        Me.TXT_AdjustedLengthVal.TabIndex = 45
        Me.TXT_LengthVal.Location = New System.Drawing.Point(115, 272)
        Me.TXT_LengthVal.Name = "TXT_LengthVal"
        Me.TXT_LengthVal.Size = New System.Drawing.Size(63, 20)
        Me.TXT_LengthVal.TabIndex = 44
        Me.LBL_AdjustedLengthVal.AutoSize = True
        Me.LBL_AdjustedLengthVal.Location = New System.Drawing.Point(9, 298)
        Me.LBL_AdjustedLengthVal.Name = "LBL_AdjustedLengthVal"
        Me.LBL_AdjustedLengthVal.Size = New System.Drawing.Size(87, 13)
        Me.LBL_AdjustedLengthVal.TabIndex = 43
        Me.LBL_AdjustedLengthVal.Text = "Adjusted Length:"
        Me.LBL_LengthVal.AutoSize = True
        Me.LBL_LengthVal.Location = New System.Drawing.Point(53, 275)
        Me.LBL_LengthVal.Name = "LBL_LengthVal"
        Me.LBL_LengthVal.Size = New System.Drawing.Size(43, 13)
        Me.LBL_LengthVal.TabIndex = 42
        Me.LBL_LengthVal.Text = "Length:"
        Me.CMB_RedPortUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RedPortUnits.FormattingEnabled = True
        Me.CMB_RedPortUnits.Location = New System.Drawing.Point(181, 146)
        Me.CMB_RedPortUnits.Name = "CMB_RedPortUnits"
        Me.CMB_RedPortUnits.Size = New System.Drawing.Size(92, 21)
        Me.CMB_RedPortUnits.TabIndex = 4
        Me.TXT_Loss.AcceptsReturn = True
        Me.TXT_Loss.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Loss.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Loss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Loss.Location = New System.Drawing.Point(115, 43)
        Me.TXT_Loss.MaxLength = 0
        Me.TXT_Loss.Name = "TXT_Loss"
        Me.TXT_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Loss.Size = New System.Drawing.Size(63, 20)
        Me.TXT_Loss.TabIndex = 7
        Me.CMB_RedPortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RedPortType.FormattingEnabled = True
        Me.CMB_RedPortType.Location = New System.Drawing.Point(116, 120)
        Me.CMB_RedPortType.Name = "CMB_RedPortType"
        Me.CMB_RedPortType.Size = New System.Drawing.Size(157, 21)
        Me.CMB_RedPortType.TabIndex = 1
        Me.LBL_RedPortType.AutoSize = True
        Me.LBL_RedPortType.Location = New System.Drawing.Point(46, 124)
        Me.LBL_RedPortType.Name = "LBL_RedPortType"
        Me.LBL_RedPortType.Size = New System.Drawing.Size(64, 13)
        Me.LBL_RedPortType.TabIndex = 0
        Me.LBL_RedPortType.Text = "Valve Type:"
        Me.LBL_Loss.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Loss.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Loss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Loss.Location = New System.Drawing.Point(77, 45)
        Me.LBL_Loss.Name = "LBL_Loss"
        Me.LBL_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Loss.Size = New System.Drawing.Size(36, 15)
        Me.LBL_Loss.TabIndex = 6
        Me.LBL_Loss.Text = "C&v:"
        Me.LBL_OutletAngle.AutoSize = True
        Me.LBL_OutletAngle.Location = New System.Drawing.Point(42, 199)
        Me.LBL_OutletAngle.Name = "LBL_OutletAngle"
        Me.LBL_OutletAngle.Size = New System.Drawing.Size(68, 13)
        Me.LBL_OutletAngle.TabIndex = 7
        Me.LBL_OutletAngle.Text = "Outlet Angle:"
        Me.LBL_xt.BackColor = System.Drawing.Color.Transparent
        Me.LBL_xt.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_xt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_xt.Location = New System.Drawing.Point(77, 69)
        Me.LBL_xt.Name = "LBL_xt"
        Me.LBL_xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_xt.Size = New System.Drawing.Size(33, 15)
        Me.LBL_xt.TabIndex = 9
        Me.LBL_xt.Text = "&xT:"
        Me.LBL_InletAngle.AutoSize = True
        Me.LBL_InletAngle.Location = New System.Drawing.Point(49, 175)
        Me.LBL_InletAngle.Name = "LBL_InletAngle"
        Me.LBL_InletAngle.Size = New System.Drawing.Size(60, 13)
        Me.LBL_InletAngle.TabIndex = 5
        Me.LBL_InletAngle.Text = "Inlet Angle:"
        Me.TXT_PctOpen.AcceptsReturn = True
        Me.TXT_PctOpen.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_PctOpen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_PctOpen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_PctOpen.Location = New System.Drawing.Point(115, 19)
        Me.TXT_PctOpen.MaxLength = 0
        Me.TXT_PctOpen.Name = "TXT_PctOpen"
        Me.TXT_PctOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_PctOpen.Size = New System.Drawing.Size(63, 20)
        Me.TXT_PctOpen.TabIndex = 4
        Me.TXT_Loss3.AcceptsReturn = True
        Me.TXT_Loss3.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Loss3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Loss3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Loss3.Location = New System.Drawing.Point(115, 249)
        Me.TXT_Loss3.MaxLength = 0
        Me.TXT_Loss3.Name = "TXT_Loss3"
        Me.TXT_Loss3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Loss3.Size = New System.Drawing.Size(63, 20)
        Me.TXT_Loss3.TabIndex = 38
        Me.LBL_PortDia.AutoSize = True
        Me.LBL_PortDia.Location = New System.Drawing.Point(17, 150)
        Me.LBL_PortDia.Name = "LBL_PortDia"
        Me.LBL_PortDia.Size = New System.Drawing.Size(95, 13)
        Me.LBL_PortDia.TabIndex = 2
        Me.LBL_PortDia.Text = "Port Diameter (d1):"
        Me.TXT_Loss2.AcceptsReturn = True
        Me.TXT_Loss2.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Loss2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Loss2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Loss2.Location = New System.Drawing.Point(115, 226)
        Me.TXT_Loss2.MaxLength = 0
        Me.TXT_Loss2.Name = "TXT_Loss2"
        Me.TXT_Loss2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Loss2.Size = New System.Drawing.Size(63, 20)
        Me.TXT_Loss2.TabIndex = 35
        Me.LBL_PctOpen.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PctOpen.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PctOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PctOpen.Location = New System.Drawing.Point(9, 22)
        Me.LBL_PctOpen.Name = "LBL_PctOpen"
        Me.LBL_PctOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PctOpen.Size = New System.Drawing.Size(98, 15)
        Me.LBL_PctOpen.TabIndex = 3
        Me.LBL_PctOpen.Text = "Open Percentage:"
        Me.CHK_AngleSame.AutoSize = True
        Me.CHK_AngleSame.Location = New System.Drawing.Point(182, 197)
        Me.CHK_AngleSame.Name = "CHK_AngleSame"
        Me.CHK_AngleSame.Size = New System.Drawing.Size(90, 17)
        Me.CHK_AngleSame.TabIndex = 9
        Me.CHK_AngleSame.Text = "Same as Inlet"
        Me.CHK_AngleSame.UseVisualStyleBackColor = True
        Me.TXT_xt.AcceptsReturn = True
        Me.TXT_xt.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_xt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_xt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_xt.Location = New System.Drawing.Point(115, 66)
        Me.TXT_xt.MaxLength = 0
        Me.TXT_xt.Name = "TXT_xt"
        Me.TXT_xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_xt.Size = New System.Drawing.Size(63, 20)
        Me.TXT_xt.TabIndex = 10
        Me.TXT_OutletAngle.Location = New System.Drawing.Point(115, 195)
        Me.TXT_OutletAngle.Name = "TXT_OutletAngle"
        Me.TXT_OutletAngle.Size = New System.Drawing.Size(63, 20)
        Me.TXT_OutletAngle.TabIndex = 8
        Me.BTN_Constants.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Constants.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Constants.Enabled = False
        Me.BTN_Constants.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Constants.Location = New System.Drawing.Point(86, 90)
        Me.BTN_Constants.Name = "BTN_Constants"
        Me.BTN_Constants.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Constants.Size = New System.Drawing.Size(187, 24)
        Me.BTN_Constants.TabIndex = 6
        Me.BTN_Constants.Text = "&Enter Resistance Curve Data..."
        Me.BTN_Constants.UseVisualStyleBackColor = False
        Me.TXT_InletAngle.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_InletAngle.Location = New System.Drawing.Point(115, 171)
        Me.TXT_InletAngle.Name = "TXT_InletAngle"
        Me.TXT_InletAngle.Size = New System.Drawing.Size(63, 20)
        Me.TXT_InletAngle.TabIndex = 6
        Me.TXT_PortDia.AcceptsReturn = True
        Me.TXT_PortDia.Location = New System.Drawing.Point(115, 146)
        Me.TXT_PortDia.Name = "TXT_PortDia"
        Me.TXT_PortDia.Size = New System.Drawing.Size(63, 20)
        Me.TXT_PortDia.TabIndex = 3
        Me.LBL_Loss2.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Loss2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Loss2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Loss2.Location = New System.Drawing.Point(77, 228)
        Me.LBL_Loss2.Name = "LBL_Loss2"
        Me.LBL_Loss2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Loss2.Size = New System.Drawing.Size(30, 15)
        Me.LBL_Loss2.TabIndex = 34
        Me.LBL_Loss2.Text = "Ki:"
        Me.LBL_Loss3.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Loss3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Loss3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Loss3.Location = New System.Drawing.Point(74, 251)
        Me.LBL_Loss3.Name = "LBL_Loss3"
        Me.LBL_Loss3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Loss3.Size = New System.Drawing.Size(31, 15)
        Me.LBL_Loss3.TabIndex = 37
        Me.LBL_Loss3.Text = "Kd:"
        Me.LBL_LeftPanelDockGap2.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_LeftPanelDockGap2.Location = New System.Drawing.Point(0, 157)
        Me.LBL_LeftPanelDockGap2.Name = "LBL_LeftPanelDockGap2"
        Me.LBL_LeftPanelDockGap2.Size = New System.Drawing.Size(357, 13)
        Me.LBL_LeftPanelDockGap2.TabIndex = 229
        Me.FRM_LossModel.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_ReducedPort)
        Me.FRM_LossModel.Controls.Add(Me.OPT_ValveSource_Darby3K)
        Me.FRM_LossModel.Controls.Add(Me.OPT_ValveSource_EquivLength)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_KvConstant)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_CvConstant)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_KConstant)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_ResistanceCurve)
        Me.FRM_LossModel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FRM_LossModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_LossModel.Location = New System.Drawing.Point(0, 55)
        Me.FRM_LossModel.Name = "FRM_LossModel"
        Me.FRM_LossModel.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_LossModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_LossModel.Size = New System.Drawing.Size(357, 102)
        Me.FRM_LossModel.TabIndex = 1
        Me.FRM_LossModel.TabStop = False
        Me.FRM_LossModel.Text = "Loss Model"
        Me.OPT_Loss_ReducedPort.AutoSize = True
        Me.OPT_Loss_ReducedPort.Location = New System.Drawing.Point(11, 84)
        Me.OPT_Loss_ReducedPort.Name = "OPT_Loss_ReducedPort"
        Me.OPT_Loss_ReducedPort.Size = New System.Drawing.Size(91, 17)
        Me.OPT_Loss_ReducedPort.TabIndex = 5
        Me.OPT_Loss_ReducedPort.TabStop = True
        Me.OPT_Loss_ReducedPort.Text = "Reduced Port"
        Me.OPT_Loss_ReducedPort.UseVisualStyleBackColor = True
        Me.OPT_ValveSource_Darby3K.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveSource_Darby3K.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveSource_Darby3K.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveSource_Darby3K.Location = New System.Drawing.Point(143, 61)
        Me.OPT_ValveSource_Darby3K.Name = "OPT_ValveSource_Darby3K"
        Me.OPT_ValveSource_Darby3K.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveSource_Darby3K.Size = New System.Drawing.Size(93, 19)
        Me.OPT_ValveSource_Darby3K.TabIndex = 2
        Me.OPT_ValveSource_Darby3K.TabStop = True
        Me.OPT_ValveSource_Darby3K.Tag = "2"
        Me.OPT_ValveSource_Darby3K.Text = "3-K (Darby)"
        Me.OPT_ValveSource_Darby3K.UseVisualStyleBackColor = False
        Me.OPT_ValveSource_EquivLength.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveSource_EquivLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveSource_EquivLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveSource_EquivLength.Location = New System.Drawing.Point(11, 61)
        Me.OPT_ValveSource_EquivLength.Name = "OPT_ValveSource_EquivLength"
        Me.OPT_ValveSource_EquivLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveSource_EquivLength.Size = New System.Drawing.Size(115, 19)
        Me.OPT_ValveSource_EquivLength.TabIndex = 3
        Me.OPT_ValveSource_EquivLength.TabStop = True
        Me.OPT_ValveSource_EquivLength.Tag = "3"
        Me.OPT_ValveSource_EquivLength.Text = "Equivalent Length"
        Me.OPT_ValveSource_EquivLength.UseVisualStyleBackColor = False
        Me.OPT_Loss_KvConstant.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_KvConstant.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_KvConstant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_KvConstant.Location = New System.Drawing.Point(143, 17)
        Me.OPT_Loss_KvConstant.Name = "OPT_Loss_KvConstant"
        Me.OPT_Loss_KvConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_KvConstant.Size = New System.Drawing.Size(50, 18)
        Me.OPT_Loss_KvConstant.TabIndex = 2
        Me.OPT_Loss_KvConstant.TabStop = True
        Me.OPT_Loss_KvConstant.Tag = "7"
        Me.OPT_Loss_KvConstant.Text = "K&v"
        Me.OPT_Loss_KvConstant.UseVisualStyleBackColor = False
        Me.OPT_Loss_CvConstant.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_CvConstant.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_CvConstant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_CvConstant.Location = New System.Drawing.Point(11, 17)
        Me.OPT_Loss_CvConstant.Name = "OPT_Loss_CvConstant"
        Me.OPT_Loss_CvConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_CvConstant.Size = New System.Drawing.Size(41, 18)
        Me.OPT_Loss_CvConstant.TabIndex = 0
        Me.OPT_Loss_CvConstant.TabStop = True
        Me.OPT_Loss_CvConstant.Tag = "0"
        Me.OPT_Loss_CvConstant.Text = "C&v"
        Me.OPT_Loss_CvConstant.UseVisualStyleBackColor = False
        Me.OPT_Loss_KConstant.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_KConstant.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_KConstant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_KConstant.Location = New System.Drawing.Point(11, 39)
        Me.OPT_Loss_KConstant.Name = "OPT_Loss_KConstant"
        Me.OPT_Loss_KConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_KConstant.Size = New System.Drawing.Size(73, 18)
        Me.OPT_Loss_KConstant.TabIndex = 3
        Me.OPT_Loss_KConstant.TabStop = True
        Me.OPT_Loss_KConstant.Tag = "1"
        Me.OPT_Loss_KConstant.Text = "K &Factor"
        Me.OPT_Loss_KConstant.UseVisualStyleBackColor = False
        Me.OPT_Loss_ResistanceCurve.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_ResistanceCurve.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_ResistanceCurve.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_ResistanceCurve.Location = New System.Drawing.Point(143, 39)
        Me.OPT_Loss_ResistanceCurve.Name = "OPT_Loss_ResistanceCurve"
        Me.OPT_Loss_ResistanceCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_ResistanceCurve.Size = New System.Drawing.Size(115, 18)
        Me.OPT_Loss_ResistanceCurve.TabIndex = 4
        Me.OPT_Loss_ResistanceCurve.TabStop = True
        Me.OPT_Loss_ResistanceCurve.Tag = "3"
        Me.OPT_Loss_ResistanceCurve.Text = "&Resistance Curve"
        Me.OPT_Loss_ResistanceCurve.UseVisualStyleBackColor = False
        Me.LBL_LeftPanelDockGap1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_LeftPanelDockGap1.Location = New System.Drawing.Point(0, 45)
        Me.LBL_LeftPanelDockGap1.Name = "LBL_LeftPanelDockGap1"
        Me.LBL_LeftPanelDockGap1.Size = New System.Drawing.Size(357, 10)
        Me.LBL_LeftPanelDockGap1.TabIndex = 228
        Me.FRM_ValveSource.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ValveSource.Controls.Add(Me.OPT_ValveSource_Characteristic)
        Me.FRM_ValveSource.Controls.Add(Me.OPT_ValveSource_User)
        Me.FRM_ValveSource.Controls.Add(Me.OPT_ValveSource_Handbook)
        Me.FRM_ValveSource.Dock = System.Windows.Forms.DockStyle.Top
        Me.FRM_ValveSource.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ValveSource.Location = New System.Drawing.Point(0, 0)
        Me.FRM_ValveSource.Name = "FRM_ValveSource"
        Me.FRM_ValveSource.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ValveSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ValveSource.Size = New System.Drawing.Size(357, 45)
        Me.FRM_ValveSource.TabIndex = 0
        Me.FRM_ValveSource.TabStop = False
        Me.FRM_ValveSource.Text = "Loss Source"
        Me.OPT_ValveSource_Characteristic.AutoSize = True
        Me.OPT_ValveSource_Characteristic.Location = New System.Drawing.Point(125, 17)
        Me.OPT_ValveSource_Characteristic.Name = "OPT_ValveSource_Characteristic"
        Me.OPT_ValveSource_Characteristic.Size = New System.Drawing.Size(115, 17)
        Me.OPT_ValveSource_Characteristic.TabIndex = 7
        Me.OPT_ValveSource_Characteristic.TabStop = True
        Me.OPT_ValveSource_Characteristic.Text = "From Characteristic"
        Me.OPT_ValveSource_Characteristic.UseVisualStyleBackColor = True
        Me.OPT_ValveSource_User.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveSource_User.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveSource_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveSource_User.Location = New System.Drawing.Point(10, 16)
        Me.OPT_ValveSource_User.Name = "OPT_ValveSource_User"
        Me.OPT_ValveSource_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveSource_User.Size = New System.Drawing.Size(100, 19)
        Me.OPT_ValveSource_User.TabIndex = 6
        Me.OPT_ValveSource_User.TabStop = True
        Me.OPT_ValveSource_User.Tag = "1"
        Me.OPT_ValveSource_User.Text = "&User Specified"
        Me.OPT_ValveSource_User.UseVisualStyleBackColor = False
        Me.OPT_ValveSource_Handbook.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveSource_Handbook.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveSource_Handbook.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveSource_Handbook.Location = New System.Drawing.Point(258, 16)
        Me.OPT_ValveSource_Handbook.Name = "OPT_ValveSource_Handbook"
        Me.OPT_ValveSource_Handbook.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveSource_Handbook.Size = New System.Drawing.Size(80, 19)
        Me.OPT_ValveSource_Handbook.TabIndex = 0
        Me.OPT_ValveSource_Handbook.TabStop = True
        Me.OPT_ValveSource_Handbook.Tag = "0"
        Me.OPT_ValveSource_Handbook.Text = "Handbook"
        Me.OPT_ValveSource_Handbook.UseVisualStyleBackColor = False
        Me.BTN_ShowCVOpenPctGraph.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowCVOpenPctGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowCVOpenPctGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowCVOpenPctGraph.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_ShowCVOpenPctGraph.Location = New System.Drawing.Point(642, 521)
        Me.BTN_ShowCVOpenPctGraph.Name = "BTN_ShowCVOpenPctGraph"
        Me.BTN_ShowCVOpenPctGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowCVOpenPctGraph.Size = New System.Drawing.Size(117, 23)
        Me.BTN_ShowCVOpenPctGraph.TabIndex = 193
        Me.BTN_ShowCVOpenPctGraph.Text = "Sho&w Graph..."
        Me.BTN_ShowCVOpenPctGraph.UseVisualStyleBackColor = False
        Me.BTN_ShowCVOpenPctGraph.Visible = False
        Me.GRP_CharSource.Controls.Add(Me.BTN_CharacteristicSourceHelp)
        Me.GRP_CharSource.Controls.Add(Me.LBL_CharRangeability)
        Me.GRP_CharSource.Controls.Add(Me.LBL_CharacteristicCV)
        Me.GRP_CharSource.Controls.Add(Me.LBL_CharSource)
        Me.GRP_CharSource.Controls.Add(Me.TXT_Char_Rangeability)
        Me.GRP_CharSource.Controls.Add(Me.TXT_Char_FullOpenCV)
        Me.GRP_CharSource.Controls.Add(Me.CMB_CharacteristicSource)
        Me.GRP_CharSource.Location = New System.Drawing.Point(384, 6)
        Me.GRP_CharSource.Name = "GRP_CharSource"
        Me.GRP_CharSource.Size = New System.Drawing.Size(397, 80)
        Me.GRP_CharSource.TabIndex = 228
        Me.GRP_CharSource.TabStop = False
        Me.GRP_CharSource.Text = "Characteristic Source"
        Me.BTN_CharacteristicSourceHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CharacteristicSourceHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CharacteristicSourceHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CharacteristicSourceHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CharacteristicSourceHelp.Location = New System.Drawing.Point(372, 11)
        Me.BTN_CharacteristicSourceHelp.Name = "BTN_CharacteristicSourceHelp"
        Me.BTN_CharacteristicSourceHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CharacteristicSourceHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_CharacteristicSourceHelp.TabIndex = 230
        Me.BTN_CharacteristicSourceHelp.Text = "?"
        Me.BTN_CharacteristicSourceHelp.UseVisualStyleBackColor = False
        Me.LBL_CharRangeability.AutoSize = True
        Me.LBL_CharRangeability.Location = New System.Drawing.Point(192, 52)
        Me.LBL_CharRangeability.Name = "LBL_CharRangeability"
        Me.LBL_CharRangeability.Size = New System.Drawing.Size(68, 13)
        Me.LBL_CharRangeability.TabIndex = 5
        Me.LBL_CharRangeability.Text = "Rangeability:"
        Me.LBL_CharacteristicCV.AutoSize = True
        Me.LBL_CharacteristicCV.Location = New System.Drawing.Point(23, 51)
        Me.LBL_CharacteristicCV.Name = "LBL_CharacteristicCV"
        Me.LBL_CharacteristicCV.Size = New System.Drawing.Size(71, 13)
        Me.LBL_CharacteristicCV.TabIndex = 4
        Me.LBL_CharacteristicCV.Text = "Full Open Cv:"
        Me.LBL_CharSource.AutoSize = True
        Me.LBL_CharSource.Location = New System.Drawing.Point(51, 23)
        Me.LBL_CharSource.Name = "LBL_CharSource"
        Me.LBL_CharSource.Size = New System.Drawing.Size(44, 13)
        Me.LBL_CharSource.TabIndex = 3
        Me.LBL_CharSource.Text = "Source:"
        Me.TXT_Char_Rangeability.Location = New System.Drawing.Point(266, 48)
        Me.TXT_Char_Rangeability.Name = "TXT_Char_Rangeability"
        Me.TXT_Char_Rangeability.Size = New System.Drawing.Size(81, 20)
        Me.TXT_Char_Rangeability.TabIndex = 2
        Me.TXT_Char_FullOpenCV.Location = New System.Drawing.Point(101, 48)
        Me.TXT_Char_FullOpenCV.Name = "TXT_Char_FullOpenCV"
        Me.TXT_Char_FullOpenCV.Size = New System.Drawing.Size(76, 20)
        Me.TXT_Char_FullOpenCV.TabIndex = 1
        Me.CMB_CharacteristicSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CharacteristicSource.FormattingEnabled = True
        Me.CMB_CharacteristicSource.Items.AddRange(New Object() {"User Defined", "Ball", "Butterfly", "Equal Percentage", "Globe", "Linear", "Plug", "Quick Opening"})
        Me.CMB_CharacteristicSource.Location = New System.Drawing.Point(101, 18)
        Me.CMB_CharacteristicSource.Name = "CMB_CharacteristicSource"
        Me.CMB_CharacteristicSource.Size = New System.Drawing.Size(246, 21)
        Me.CMB_CharacteristicSource.TabIndex = 0
        Me.OPT_Loss_EquivLength.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_EquivLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_EquivLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_EquivLength.Location = New System.Drawing.Point(765, 553)
        Me.OPT_Loss_EquivLength.Name = "OPT_Loss_EquivLength"
        Me.OPT_Loss_EquivLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_EquivLength.Size = New System.Drawing.Size(137, 18)
        Me.OPT_Loss_EquivLength.TabIndex = 5
        Me.OPT_Loss_EquivLength.TabStop = True
        Me.OPT_Loss_EquivLength.Tag = "10"
        Me.OPT_Loss_EquivLength.Text = "Equivalent Length"
        Me.OPT_Loss_EquivLength.UseMnemonic = False
        Me.OPT_Loss_EquivLength.UseVisualStyleBackColor = False
        Me.OPT_Loss_EquivLength.Visible = False
        Me.TAB_Curve.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_Curve.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Curve.Appearance.Options.UseBackColor = True
        Me.TAB_Curve.Controls.Add(Me.TAB_Characteristic_Graph)
        Me.TAB_Curve.Controls.Add(Me.TAB_Characteristic_Data)
        Me.TAB_Curve.Controls.Add(Me.TAB_Curve_Graph)
        Me.TAB_Curve.Controls.Add(Me.TAB_Curve_ParametersAndConstants)
        Me.TAB_Curve.Controls.Add(Me.TAB_Curve_LossMultipliers)
        Me.TAB_Curve.Controls.Add(Me.TAB_TransBehavior_Graph)
        Me.TAB_Curve.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_Curve.ImageList = Nothing
        Me.TAB_Curve.Location = New System.Drawing.Point(384, 103)
        Me.TAB_Curve.Name = "TAB_Curve"
        Me.TAB_Curve.SelectedIndex = 5
        Me.TAB_Curve.SelectedTab = Me.TAB_TransBehavior_Graph
        Me.TAB_Curve.SelectedTabPage = Me.TAB_Characteristic_Data
        Me.TAB_Curve.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Curve.ShowTabs = True
        Me.TAB_Curve.Size = New System.Drawing.Size(518, 288)
        Me.TAB_Curve.TabIndex = 22
        Me.TAB_Curve.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Characteristic_Graph, Me.TAB_Characteristic_Data, Me.TAB_Curve_Graph, Me.TAB_Curve_ParametersAndConstants, Me.TAB_Curve_LossMultipliers, Me.TAB_TransBehavior_Graph})
        Me.TAB_Curve.TabsSpacing = 0
        Me.TAB_Characteristic_Graph.Controls.Add(Me.Panel5)
        Me.TAB_Characteristic_Graph.Name = "TAB_Characteristic_Graph"
        Me.TAB_Characteristic_Graph.Size = New System.Drawing.Size(516, 263)
        Me.TAB_Characteristic_Graph.TabVisible = True
        Me.TAB_Characteristic_Graph.Text = "Characteristic Graph"
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.BTN_UpdateCharGraph)
        Me.Panel5.Controls.Add(Me.LBL_CharGraphMaxVal)
        Me.Panel5.Controls.Add(Me.GRA_Characteristic)
        Me.Panel5.Controls.Add(Me.TXT_CharGraphMaxVal)
        Me.Panel5.Location = New System.Drawing.Point(1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(805, 405)
        Me.Panel5.TabIndex = 230
        Me.BTN_UpdateCharGraph.Location = New System.Drawing.Point(309, 3)
        Me.BTN_UpdateCharGraph.Name = "BTN_UpdateCharGraph"
        Me.BTN_UpdateCharGraph.Size = New System.Drawing.Size(90, 23)
        Me.BTN_UpdateCharGraph.TabIndex = 3
        Me.BTN_UpdateCharGraph.Text = "Update Graph"
        Me.BTN_UpdateCharGraph.UseVisualStyleBackColor = True
        Me.LBL_CharGraphMaxVal.AutoSize = True
        Me.LBL_CharGraphMaxVal.Location = New System.Drawing.Point(97, 8)
        Me.LBL_CharGraphMaxVal.Name = "LBL_CharGraphMaxVal"
        Me.LBL_CharGraphMaxVal.Size = New System.Drawing.Size(92, 13)
        Me.LBL_CharGraphMaxVal.TabIndex = 2
        Me.LBL_CharGraphMaxVal.Text = "Max X-Axis Value:"
        Me.GRA_Characteristic.AutoLayout = False
        Me.GRA_Characteristic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_Characteristic.Legend.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.GRA_Characteristic.Location = New System.Drawing.Point(9, 30)
        Me.GRA_Characteristic.Name = "GRA_Characteristic"
        Me.GRA_Characteristic.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_Characteristic.Size = New System.Drawing.Size(495, 218)
        Me.GRA_Characteristic.TabIndex = 0
        ChartTitle1.Text = "Characteristic Graph"
        ChartTitle1.TitleID = 0
        ChartTitle1.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.GRA_Characteristic.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
        Me.TXT_CharGraphMaxVal.Location = New System.Drawing.Point(195, 5)
        Me.TXT_CharGraphMaxVal.Name = "TXT_CharGraphMaxVal"
        Me.TXT_CharGraphMaxVal.Size = New System.Drawing.Size(64, 20)
        Me.TXT_CharGraphMaxVal.TabIndex = 1
        Me.TAB_Characteristic_Data.Appearance.PageClient.BackColor = System.Drawing.Color.Gray
        Me.TAB_Characteristic_Data.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Characteristic_Data.Controls.Add(Me.Panel4)
        Me.TAB_Characteristic_Data.Name = "TAB_Characteristic_Data"
        Me.TAB_Characteristic_Data.Size = New System.Drawing.Size(516, 263)
        Me.TAB_Characteristic_Data.TabVisible = True
        Me.TAB_Characteristic_Data.Text = "Characteristic Data"
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.LBL_CharDataSource)
        Me.Panel4.Controls.Add(Me.LBL_AutoFill_PctSymbol)
        Me.Panel4.Controls.Add(Me.GRD_PctOpen)
        Me.Panel4.Controls.Add(Me.BTN_AutofillGrid)
        Me.Panel4.Controls.Add(Me.CMB_FlowAreaUnits)
        Me.Panel4.Controls.Add(Me.CMB_AutofillGrid)
        Me.Panel4.Controls.Add(Me.TXT_CheckOpenPct)
        Me.Panel4.Controls.Add(Me.LBL_OpenPctOptionalData)
        Me.Panel4.Controls.Add(Me.BTN_EditPctOpenGrid)
        Me.Panel4.Controls.Add(Me.LBL_Autofill)
        Me.Panel4.Controls.Add(Me.LBL_FlowAreaUnits)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(516, 260)
        Me.Panel4.TabIndex = 230
        Me.LBL_CharDataSource.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.LBL_CharDataSource.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_CharDataSource.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CharDataSource.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_CharDataSource.Location = New System.Drawing.Point(364, 219)
        Me.LBL_CharDataSource.Name = "LBL_CharDataSource"
        Me.LBL_CharDataSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CharDataSource.Size = New System.Drawing.Size(116, 16)
        Me.LBL_CharDataSource.TabIndex = 204
        Me.LBL_CharDataSource.Text = "Data From Source"
        Me.LBL_CharDataSource.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LBL_AutoFill_PctSymbol.AutoSize = True
        Me.LBL_AutoFill_PctSymbol.Location = New System.Drawing.Point(328, 231)
        Me.LBL_AutoFill_PctSymbol.Name = "LBL_AutoFill_PctSymbol"
        Me.LBL_AutoFill_PctSymbol.Size = New System.Drawing.Size(15, 13)
        Me.LBL_AutoFill_PctSymbol.TabIndex = 203
        Me.LBL_AutoFill_PctSymbol.Text = "%"
        Me.GRD_PctOpen.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GRD_PctOpen.BackColorAlternate = System.Drawing.SystemColors.ButtonFace
        Me.GRD_PctOpen.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_PctOpen.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_PctOpen.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_PctOpen.ExtendLastCol = True
        Me.GRD_PctOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_PctOpen.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PctOpen.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_PctOpen.Location = New System.Drawing.Point(15, 9)
        Me.GRD_PctOpen.Name = "GRD_PctOpen"
        Me.GRD_PctOpen.NodeClosedPicture = Nothing
        Me.GRD_PctOpen.NodeOpenPicture = Nothing
        Me.GRD_PctOpen.OutlineCol = -1
        Me.GRD_PctOpen.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_PctOpen.Size = New System.Drawing.Size(465, 176)
        Me.GRD_PctOpen.StyleInfo = resources.GetString("GRD_PctOpen.StyleInfo")
        Me.GRD_PctOpen.TabIndex = 200
        Me.GRD_PctOpen.TreeColor = System.Drawing.Color.DarkGray
        Me.BTN_AutofillGrid.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AutofillGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AutofillGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AutofillGrid.Location = New System.Drawing.Point(13, 227)
        Me.BTN_AutofillGrid.Name = "BTN_AutofillGrid"
        Me.BTN_AutofillGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AutofillGrid.Size = New System.Drawing.Size(117, 21)
        Me.BTN_AutofillGrid.TabIndex = 199
        Me.BTN_AutofillGrid.Text = "Autofill Open Pct"
        Me.BTN_AutofillGrid.UseVisualStyleBackColor = False
        Me.CMB_FlowAreaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FlowAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FlowAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FlowAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FlowAreaUnits.Location = New System.Drawing.Point(227, 195)
        Me.CMB_FlowAreaUnits.Name = "CMB_FlowAreaUnits"
        Me.CMB_FlowAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FlowAreaUnits.Size = New System.Drawing.Size(98, 21)
        Me.CMB_FlowAreaUnits.TabIndex = 196
        Me.CMB_AutofillGrid.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AutofillGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AutofillGrid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AutofillGrid.Location = New System.Drawing.Point(227, 227)
        Me.CMB_AutofillGrid.Name = "CMB_AutofillGrid"
        Me.CMB_AutofillGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AutofillGrid.Size = New System.Drawing.Size(98, 21)
        Me.CMB_AutofillGrid.TabIndex = 198
        Me.TXT_CheckOpenPct.AcceptsReturn = True
        Me.TXT_CheckOpenPct.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_CheckOpenPct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_CheckOpenPct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_CheckOpenPct.Location = New System.Drawing.Point(494, 222)
        Me.TXT_CheckOpenPct.MaxLength = 0
        Me.TXT_CheckOpenPct.Name = "TXT_CheckOpenPct"
    End Sub

#End Region

End Class
