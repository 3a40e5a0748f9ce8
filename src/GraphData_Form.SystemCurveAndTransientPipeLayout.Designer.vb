Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        lbl_SystemValveStateChanges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_SystemJunctions.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemJunctions.Cursor = System.Windows.Forms.Cursors.Default
        lbl_SystemJunctions.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemJunctions.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_SystemJunctions.Location = New System.Drawing.Point(1, 114)
        lbl_SystemJunctions.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemJunctions.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemJunctions.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_SystemJunctions.Name = "lbl_SystemJunctions"
        lbl_SystemJunctions.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemJunctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_SystemJunctions.Size = New System.Drawing.Size(159, 21)
        lbl_SystemJunctions.TabIndex = 6
        lbl_SystemJunctions.Text = "Relative Junction for Curve:"
        lbl_SystemJunctions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_SystemFlowRate.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemFlowRate.Cursor = System.Windows.Forms.Cursors.Default
        lbl_SystemFlowRate.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemFlowRate.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_SystemFlowRate.Location = New System.Drawing.Point(1, 89)
        lbl_SystemFlowRate.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemFlowRate.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemFlowRate.MinimumSize = New System.Drawing.Size(21, 24)
        lbl_SystemFlowRate.Name = "lbl_SystemFlowRate"
        lbl_SystemFlowRate.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemFlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_SystemFlowRate.Size = New System.Drawing.Size(159, 24)
        lbl_SystemFlowRate.TabIndex = 5
        lbl_SystemFlowRate.Text = "Flow Rate Start/End:"
        lbl_SystemFlowRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_SystemPressureType.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemPressureType.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemPressureType.Location = New System.Drawing.Point(1, 45)
        lbl_SystemPressureType.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemPressureType.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemPressureType.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_SystemPressureType.Name = "lbl_SystemPressureType"
        lbl_SystemPressureType.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemPressureType.Size = New System.Drawing.Size(159, 21)
        lbl_SystemPressureType.TabIndex = 2
        lbl_SystemPressureType.Text = "Pressure or Head/Units:"
        lbl_SystemPressureType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_SystemFlowType.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemFlowType.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemFlowType.Location = New System.Drawing.Point(1, 23)
        lbl_SystemFlowType.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemFlowType.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemFlowType.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_SystemFlowType.Name = "lbl_SystemFlowType"
        lbl_SystemFlowType.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemFlowType.Size = New System.Drawing.Size(159, 21)
        lbl_SystemFlowType.TabIndex = 1
        lbl_SystemFlowType.Text = "Flow Type/Units:"
        lbl_SystemFlowType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_SystemSearchMethod.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemSearchMethod.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemSearchMethod.Location = New System.Drawing.Point(1, 67)
        lbl_SystemSearchMethod.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemSearchMethod.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemSearchMethod.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_SystemSearchMethod.Name = "lbl_SystemSearchMethod"
        lbl_SystemSearchMethod.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemSearchMethod.Size = New System.Drawing.Size(159, 21)
        lbl_SystemSearchMethod.TabIndex = 3
        lbl_SystemSearchMethod.Text = "SearchMethod:"
        lbl_SystemSearchMethod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        cmb_SystemSearchMethod.BackColor = System.Drawing.Color.White
        cmb_SystemSearchMethod.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_SystemSearchMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemSearchMethod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemSearchMethod.FormattingEnabled = True
        cmb_SystemSearchMethod.Location = New System.Drawing.Point(161, 67)
        cmb_SystemSearchMethod.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_SystemSearchMethod.Name = "cmb_SystemSearchMethod"
        cmb_SystemSearchMethod.Size = New System.Drawing.Size(273, 21)
        cmb_SystemSearchMethod.TabIndex = 4
        cmb_SystemJunctions.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_SystemJunctions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemJunctions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemJunctions.FormattingEnabled = True
        cmb_SystemJunctions.Location = New System.Drawing.Point(161, 114)
        cmb_SystemJunctions.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_SystemJunctions.Name = "cmb_SystemJunctions"
        cmb_SystemJunctions.Size = New System.Drawing.Size(273, 21)
        cmb_SystemJunctions.TabIndex = 7
        Panel8.Controls.Add(cmb_SystemXUnits)
        Panel8.Controls.Add(cmb_SystemFlowType)
        Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Panel8.Location = New System.Drawing.Point(161, 23)
        Panel8.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Panel8.MaximumSize = New System.Drawing.Size(0, 21)
        Panel8.Name = "Panel8"
        Panel8.Size = New System.Drawing.Size(273, 21)
        Panel8.TabIndex = 24
        cmb_SystemXUnits.BackColor = System.Drawing.SystemColors.Window
        cmb_SystemXUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_SystemXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_SystemXUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemXUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemXUnits.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_SystemXUnits.Location = New System.Drawing.Point(91, 0)
        cmb_SystemXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_SystemXUnits.Name = "cmb_SystemXUnits"
        cmb_SystemXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_SystemXUnits.Size = New System.Drawing.Size(182, 21)
        cmb_SystemXUnits.TabIndex = 1
        cmb_SystemFlowType.BackColor = System.Drawing.Color.White
        cmb_SystemFlowType.Dock = System.Windows.Forms.DockStyle.Left
        cmb_SystemFlowType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemFlowType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemFlowType.FormattingEnabled = True
        cmb_SystemFlowType.Location = New System.Drawing.Point(0, 0)
        cmb_SystemFlowType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_SystemFlowType.Name = "cmb_SystemFlowType"
        cmb_SystemFlowType.Size = New System.Drawing.Size(91, 21)
        cmb_SystemFlowType.TabIndex = 0
        Panel10.Controls.Add(cmb_SystemYUnits)
        Panel10.Controls.Add(cmb_SystemPressureType)
        Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Panel10.Location = New System.Drawing.Point(161, 45)
        Panel10.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Panel10.MaximumSize = New System.Drawing.Size(0, 21)
        Panel10.Name = "Panel10"
        Panel10.Size = New System.Drawing.Size(273, 21)
        Panel10.TabIndex = 25
        cmb_SystemYUnits.BackColor = System.Drawing.SystemColors.Window
        cmb_SystemYUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_SystemYUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_SystemYUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemYUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemYUnits.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_SystemYUnits.Location = New System.Drawing.Point(91, 0)
        cmb_SystemYUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 1)
        cmb_SystemYUnits.Name = "cmb_SystemYUnits"
        cmb_SystemYUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_SystemYUnits.Size = New System.Drawing.Size(182, 21)
        cmb_SystemYUnits.TabIndex = 1
        cmb_SystemPressureType.BackColor = System.Drawing.Color.White
        cmb_SystemPressureType.Dock = System.Windows.Forms.DockStyle.Left
        cmb_SystemPressureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemPressureType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemPressureType.FormattingEnabled = True
        cmb_SystemPressureType.Location = New System.Drawing.Point(0, 0)
        cmb_SystemPressureType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_SystemPressureType.Name = "cmb_SystemPressureType"
        cmb_SystemPressureType.Size = New System.Drawing.Size(91, 21)
        cmb_SystemPressureType.TabIndex = 0
        '
        'Label3
        '
        Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        tl_System.SetColumnSpan(Label3, 2)
        Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Label3.Location = New System.Drawing.Point(1, 1)
        Label3.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Label3.MaximumSize = New System.Drawing.Size(0, 21)
        Label3.MinimumSize = New System.Drawing.Size(0, 21)
        Label3.Name = "Label3"
        Label3.Padding = New System.Windows.Forms.Padding(4)
        Label3.Size = New System.Drawing.Size(434, 21)
        Label3.TabIndex = 0
        Label3.Text = " System Curve"
        '
        'tab_TransientPipe
        '
        tab_TransientPipe.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Window
        tab_TransientPipe.Appearance.PageClient.Options.UseBackColor = True
        CType(tab_TransientPipe, DevExpress.XtraEditors.XtraPanel).AutoScroll = True
        CType(tab_TransientPipe, System.Windows.Forms.Control).Controls.Add(pnl_TransientPipe)
        tab_TransientPipe.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        CType(tab_TransientPipe, System.Windows.Forms.Control).Name = "tab_TransientPipe"
        CType(tab_TransientPipe, System.Windows.Forms.Control).Padding = New System.Windows.Forms.Padding(5)
        tab_TransientPipe.Size = New System.Drawing.Size(451, 687)
        tab_TransientPipe.Text = "&Transient Pipe"
        '
        'pnl_TransientPipe
        '
        pnl_TransientPipe.AutoSize = True
        pnl_TransientPipe.Controls.Add(RenveviaTableLayout1)
        pnl_TransientPipe.Controls.Add(tvw_TransientPipeParameters)
        pnl_TransientPipe.Controls.Add(tl_TransientPipe)
        pnl_TransientPipe.Dock = System.Windows.Forms.DockStyle.Top
        pnl_TransientPipe.Location = New System.Drawing.Point(5, 5)
        pnl_TransientPipe.Name = "pnl_TransientPipe"
        pnl_TransientPipe.Padding = New System.Windows.Forms.Padding(3)
        pnl_TransientPipe.Size = New System.Drawing.Size(441, 360)
        pnl_TransientPipe.TabIndex = 0
        '
        'AftTableLayout1
        '
        RenveviaTableLayout1.RENVEVIACellHeight = 20
        RenveviaTableLayout1.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        RenveviaTableLayout1.RENVEVIAColorRight = System.Drawing.Color.White
        RenveviaTableLayout1.RENVEVIAControlborder = 1
        RenveviaTableLayout1.RENVEVIAControlPadding = 4
        RenveviaTableLayout1.RENVEVIAHeightAdjust = -1
        RenveviaTableLayout1.RENVEVIAPerformLayout = True
        RenveviaTableLayout1.BackColor = System.Drawing.Color.DarkGray
        RenveviaTableLayout1.ColumnCount = 2
        RenveviaTableLayout1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 203.0!))
        RenveviaTableLayout1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 232.0!))
        RenveviaTableLayout1.Controls.Add(lbl_TransientPipeDesignAlerts, 0, 2)
        RenveviaTableLayout1.Controls.Add(CHK_TransientPipeDesignAlerts, 1, 2)
        RenveviaTableLayout1.Controls.Add(pnl_TransientPipeY2, 1, 1)
        RenveviaTableLayout1.Controls.Add(lbl_TransientPipeParameterY1, 0, 0)
        RenveviaTableLayout1.Controls.Add(pnl_TransientPipeY1, 1, 0)
        RenveviaTableLayout1.Controls.Add(lbl_TransientPipeParameterY2, 0, 1)
        RenveviaTableLayout1.Dock = System.Windows.Forms.DockStyle.Top
        RenveviaTableLayout1.Location = New System.Drawing.Point(3, 291)
        RenveviaTableLayout1.Name = "AftTableLayout1"
        RenveviaTableLayout1.RowCount = 3
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        RenveviaTableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        RenveviaTableLayout1.Size = New System.Drawing.Size(435, 66)
        RenveviaTableLayout1.TabIndex = 4
        RenveviaTableLayout1.Visible = False
        '
        'lbl_TransientPipeDesignAlerts
        '
        lbl_TransientPipeDesignAlerts.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeDesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeDesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeDesignAlerts.Location = New System.Drawing.Point(1, 45)
        lbl_TransientPipeDesignAlerts.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        lbl_TransientPipeDesignAlerts.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeDesignAlerts.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_TransientPipeDesignAlerts.Name = "lbl_TransientPipeDesignAlerts"
        lbl_TransientPipeDesignAlerts.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeDesignAlerts.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeDesignAlerts.TabIndex = 2
        lbl_TransientPipeDesignAlerts.Text = "Design Alerts:"
        lbl_TransientPipeDesignAlerts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_TransientPipeDesignAlerts.Visible = False
        '
        'CHK_TransientPipeDesignAlerts
        '
        CHK_TransientPipeDesignAlerts.BackColor = System.Drawing.Color.White
        CHK_TransientPipeDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        CHK_TransientPipeDesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        CHK_TransientPipeDesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        CHK_TransientPipeDesignAlerts.Location = New System.Drawing.Point(204, 45)
        CHK_TransientPipeDesignAlerts.Margin = New System.Windows.Forms.Padding(1, 1, 1, 1)
        CHK_TransientPipeDesignAlerts.MaximumSize = New System.Drawing.Size(0, 21)
        CHK_TransientPipeDesignAlerts.MinimumSize = New System.Drawing.Size(0, 21)
        CHK_TransientPipeDesignAlerts.Name = "CHK_TransientPipeDesignAlerts"
        CHK_TransientPipeDesignAlerts.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        CHK_TransientPipeDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        CHK_TransientPipeDesignAlerts.Size = New System.Drawing.Size(230, 21)
        CHK_TransientPipeDesignAlerts.TabIndex = 3
        CHK_TransientPipeDesignAlerts.Text = "Show"
        CHK_TransientPipeDesignAlerts.UseVisualStyleBackColor = False
        CHK_TransientPipeDesignAlerts.Visible = False
        '
        'pnl_TransientPipeY2
        '
        pnl_TransientPipeY2.Controls.Add(cmb_TransientPipeParametersY2)
        pnl_TransientPipeY2.Controls.Add(cmb_TransientPipeYUnitsY2)
        pnl_TransientPipeY2.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_TransientPipeY2.Location = New System.Drawing.Point(204, 23)
        pnl_TransientPipeY2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_TransientPipeY2.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_TransientPipeY2.Name = "pnl_TransientPipeY2"
        pnl_TransientPipeY2.Size = New System.Drawing.Size(230, 21)
        pnl_TransientPipeY2.TabIndex = 8
        '
        'cmb_TransientPipeParametersY2
        '
        cmb_TransientPipeParametersY2.BackColor = System.Drawing.Color.White
        cmb_TransientPipeParametersY2.Cursor = System.Windows.Forms.Cursors.Default
        cmb_TransientPipeParametersY2.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_TransientPipeParametersY2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_TransientPipeParametersY2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_TransientPipeParametersY2.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_TransientPipeParametersY2.Location = New System.Drawing.Point(0, 0)
        cmb_TransientPipeParametersY2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_TransientPipeParametersY2.Name = "cmb_TransientPipeParametersY2"
        cmb_TransientPipeParametersY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_TransientPipeParametersY2.Size = New System.Drawing.Size(133, 21)
        cmb_TransientPipeParametersY2.Sorted = True
        cmb_TransientPipeParametersY2.TabIndex = 0
        '
        'cmb_TransientPipeYUnitsY2
        '
        cmb_TransientPipeYUnitsY2.BackColor = System.Drawing.SystemColors.Window
        cmb_TransientPipeYUnitsY2.Cursor = System.Windows.Forms.Cursors.Default
        cmb_TransientPipeYUnitsY2.Dock = System.Windows.Forms.DockStyle.Right
        cmb_TransientPipeYUnitsY2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_TransientPipeYUnitsY2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_TransientPipeYUnitsY2.Location = New System.Drawing.Point(133, 0)
        cmb_TransientPipeYUnitsY2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_TransientPipeYUnitsY2.Name = "cmb_TransientPipeYUnitsY2"
        cmb_TransientPipeYUnitsY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_TransientPipeYUnitsY2.Size = New System.Drawing.Size(97, 21)
        cmb_TransientPipeYUnitsY2.Sorted = True
        cmb_TransientPipeYUnitsY2.TabIndex = 1
        '
        'lbl_TransientPipeParameterY1
        '
        lbl_TransientPipeParameterY1.RENVEVIACollapseControlLeft = lbl_TransientPipeParameterY2
        lbl_TransientPipeParameterY1.RENVEVIACollapseControlRight = pnl_TransientPipeY2
        lbl_TransientPipeParameterY1.RENVEVIACollapseText = "Parameter:"
        lbl_TransientPipeParameterY1.RENVEVIACollapseTip = "Show Secondary Y-Axis Parameter"
        lbl_TransientPipeParameterY1.RENVEVIADisplayAllItems = False
        lbl_TransientPipeParameterY1.RENVEVIAExpandText = "Primary Parameter:"
        lbl_TransientPipeParameterY1.RENVEVIAExpandTip = "Hide Secondary Y-Axis Parameter"
        lbl_TransientPipeParameterY1.RENVEVIAListControl = Nothing
        lbl_TransientPipeParameterY1.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeParameterY1.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeParameterY1.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeParameterY1.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeParameterY1.Location = New System.Drawing.Point(1, 1)
        lbl_TransientPipeParameterY1.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeParameterY1.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeParameterY1.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeParameterY1.Name = "lbl_TransientPipeParameterY1"
        lbl_TransientPipeParameterY1.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeParameterY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeParameterY1.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeParameterY1.SuppressButtonClick = False
        lbl_TransientPipeParameterY1.TabIndex = 0
        lbl_TransientPipeParameterY1.Text = "Parameter:"
        lbl_TransientPipeParameterY1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_TransientPipeParameterY2
        '
        lbl_TransientPipeParameterY2.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeParameterY2.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeParameterY2.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeParameterY2.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeParameterY2.Location = New System.Drawing.Point(1, 23)
        lbl_TransientPipeParameterY2.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeParameterY2.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeParameterY2.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeParameterY2.Name = "lbl_TransientPipeParameterY2"
        lbl_TransientPipeParameterY2.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeParameterY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeParameterY2.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeParameterY2.TabIndex = 1
        lbl_TransientPipeParameterY2.Text = "Secondary Parameter:"
        lbl_TransientPipeParameterY2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnl_TransientPipeY1
        '
        pnl_TransientPipeY1.Controls.Add(cmb_TransientPipeParameters)
        pnl_TransientPipeY1.Controls.Add(cmb_TransientPipeYUnits)
        pnl_TransientPipeY1.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_TransientPipeY1.Location = New System.Drawing.Point(204, 1)
        pnl_TransientPipeY1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_TransientPipeY1.Name = "pnl_TransientPipeY1"
        pnl_TransientPipeY1.Size = New System.Drawing.Size(230, 21)
        pnl_TransientPipeY1.TabIndex = 7
        '
        'cmb_TransientPipeParameters
        '
        cmb_TransientPipeParameters.BackColor = System.Drawing.Color.White
        cmb_TransientPipeParameters.Cursor = System.Windows.Forms.Cursors.Default
        cmb_TransientPipeParameters.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_TransientPipeParameters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_TransientPipeParameters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_TransientPipeParameters.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_TransientPipeParameters.Location = New System.Drawing.Point(0, 0)
        cmb_TransientPipeParameters.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_TransientPipeParameters.Name = "cmb_TransientPipeParameters"
        cmb_TransientPipeParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_TransientPipeParameters.Size = New System.Drawing.Size(133, 21)
        cmb_TransientPipeParameters.Sorted = True
        cmb_TransientPipeParameters.TabIndex = 0
        '
        'cmb_TransientPipeYUnits
        '
        cmb_TransientPipeYUnits.BackColor = System.Drawing.SystemColors.Window
        cmb_TransientPipeYUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_TransientPipeYUnits.Dock = System.Windows.Forms.DockStyle.Right
        cmb_TransientPipeYUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_TransientPipeYUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_TransientPipeYUnits.Location = New System.Drawing.Point(133, 0)
        cmb_TransientPipeYUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_TransientPipeYUnits.Name = "cmb_TransientPipeYUnits"
        cmb_TransientPipeYUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_TransientPipeYUnits.Size = New System.Drawing.Size(97, 21)
        cmb_TransientPipeYUnits.Sorted = True
        cmb_TransientPipeYUnits.TabIndex = 1
        '
        'tvw_TransientPipeParameters
        '
        tvw_TransientPipeParameters.AFTDefaultParameter = 2
        tvw_TransientPipeParameters.AFTNeedsChecks = False
        tvw_TransientPipeParameters.AFTShowDesignAlerts = True
        tvw_TransientPipeParameters.AFTShowMaximum = False
        tvw_TransientPipeParameters.AFTShowMinimum = False
        tvw_TransientPipeParameters.AFTShowSteadyState = False
        tvw_TransientPipeParameters.BackColor = System.Drawing.Color.DarkGray
        tvw_TransientPipeParameters.Dock = System.Windows.Forms.DockStyle.Top
        tvw_TransientPipeParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!)
        tvw_TransientPipeParameters.Location = New System.Drawing.Point(3, 291)
        tvw_TransientPipeParameters.MinimumSize = New System.Drawing.Size(295, 0)
        tvw_TransientPipeParameters.Name = "tvw_TransientPipeParameters"
        tvw_TransientPipeParameters.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        tvw_TransientPipeParameters.Size = New System.Drawing.Size(435, 0)
        tvw_TransientPipeParameters.TabIndex = 0
        '
        'tl_TransientPipe
        '
        tl_TransientPipe.RENVEVIACellHeight = 20
        tl_TransientPipe.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        tl_TransientPipe.RENVEVIAColorRight = System.Drawing.Color.White
        tl_TransientPipe.RENVEVIAControlborder = 1
        tl_TransientPipe.RENVEVIAControlPadding = 4
        tl_TransientPipe.RENVEVIAHeightAdjust = 1
        tl_TransientPipe.RENVEVIAPerformLayout = True
        tl_TransientPipe.BackColor = System.Drawing.Color.DarkGray
        tl_TransientPipe.ColumnCount = 2
        tl_TransientPipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 203.0!))
        tl_TransientPipe.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 232.0!))
        tl_TransientPipe.Controls.Add(cmb_TransientPipeXUnits, 1, 4)
        tl_TransientPipe.Controls.Add(tl_TransientPipeTimes, 1, 6)
        tl_TransientPipe.Controls.Add(lbl_TransientPipeSelectPipeStationsHeader, 0, 0)
        tl_TransientPipe.Controls.Add(lbl_TransientPipePipeStation, 1, 1)
        tl_TransientPipe.Controls.Add(lbl_TransientPipeXUnits, 0, 4)
        tl_TransientPipe.Controls.Add(lbl_TransientPipeSelect, 0, 1)
        tl_TransientPipe.Controls.Add(lbl_TransientPipeTimes, 0, 6)
        tl_TransientPipe.Controls.Add(lbl_TransientPipeTimeFrame, 0, 5)
        tl_TransientPipe.Controls.Add(lbl_TransientPipeSectionHeader, 1, 0)
        tl_TransientPipe.Controls.Add(pnl_TransientPipeSelect, 0, 2)
        tl_TransientPipe.Controls.Add(pnl_TransientPipeSelected, 1, 2)
        tl_TransientPipe.Controls.Add(pnl_TransientPipeTimeFrame, 1, 5)
        tl_TransientPipe.Controls.Add(pnl_TransientPipeScenarios, 0, 3)
        tl_TransientPipe.Controls.Add(pnl_TransientPipeScenario, 1, 3)
        tl_TransientPipe.Dock = System.Windows.Forms.DockStyle.Top
        tl_TransientPipe.Location = New System.Drawing.Point(3, 3)
        tl_TransientPipe.Name = "tl_TransientPipe"
        tl_TransientPipe.RowCount = 9
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 151.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tl_TransientPipe.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tl_TransientPipe.Size = New System.Drawing.Size(435, 288)
        tl_TransientPipe.TabIndex = 3
        '
        'cmb_TransientPipeXUnits
        '
        cmb_TransientPipeXUnits.BackColor = System.Drawing.SystemColors.Window
        cmb_TransientPipeXUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_TransientPipeXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_TransientPipeXUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_TransientPipeXUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_TransientPipeXUnits.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_TransientPipeXUnits.Location = New System.Drawing.Point(204, 222)
        cmb_TransientPipeXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_TransientPipeXUnits.Name = "cmb_TransientPipeXUnits"
        cmb_TransientPipeXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_TransientPipeXUnits.Size = New System.Drawing.Size(230, 21)
        cmb_TransientPipeXUnits.TabIndex = 6
        '
        'tl_TransientPipeTimes
        '
        tl_TransientPipeTimes.BackColor = System.Drawing.Color.White
        tl_TransientPipeTimes.ColumnCount = 2
        tl_TransientPipeTimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 53.08642!))
        tl_TransientPipeTimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.91358!))
        tl_TransientPipeTimes.Controls.Add(txt_TransientPipeStoptime, 1, 0)
        tl_TransientPipeTimes.Controls.Add(txt_TransientPipeStartTime, 0, 0)
        tl_TransientPipeTimes.Dock = System.Windows.Forms.DockStyle.Fill
        tl_TransientPipeTimes.Location = New System.Drawing.Point(204, 266)
        tl_TransientPipeTimes.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        tl_TransientPipeTimes.Name = "tl_TransientPipeTimes"
        tl_TransientPipeTimes.RowCount = 1
        tl_TransientPipeTimes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tl_TransientPipeTimes.Size = New System.Drawing.Size(230, 21)
        tl_TransientPipeTimes.TabIndex = 10
        '
        'txt_TransientPipeStoptime
        '
        txt_TransientPipeStoptime.AcceptsReturn = True
        txt_TransientPipeStoptime.BackColor = System.Drawing.SystemColors.Window
        txt_TransientPipeStoptime.BorderStyle = System.Windows.Forms.BorderStyle.None
        txt_TransientPipeStoptime.Cursor = System.Windows.Forms.Cursors.IBeam
        txt_TransientPipeStoptime.Dock = System.Windows.Forms.DockStyle.Fill
        txt_TransientPipeStoptime.ForeColor = System.Drawing.SystemColors.WindowText
        txt_TransientPipeStoptime.Location = New System.Drawing.Point(125, 3)
        txt_TransientPipeStoptime.MaxLength = 0
        txt_TransientPipeStoptime.Name = "txt_TransientPipeStoptime"
        txt_TransientPipeStoptime.RightToLeft = System.Windows.Forms.RightToLeft.No
        txt_TransientPipeStoptime.Size = New System.Drawing.Size(102, 13)
        txt_TransientPipeStoptime.TabIndex = 1
        '
        'txt_TransientPipeStartTime
        '
        txt_TransientPipeStartTime.AcceptsReturn = True
        txt_TransientPipeStartTime.BackColor = System.Drawing.SystemColors.Window
        txt_TransientPipeStartTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        txt_TransientPipeStartTime.Cursor = System.Windows.Forms.Cursors.IBeam
        txt_TransientPipeStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        txt_TransientPipeStartTime.ForeColor = System.Drawing.SystemColors.WindowText
        txt_TransientPipeStartTime.Location = New System.Drawing.Point(8, 3)
        txt_TransientPipeStartTime.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        txt_TransientPipeStartTime.MaxLength = 0
        txt_TransientPipeStartTime.Name = "txt_TransientPipeStartTime"
        txt_TransientPipeStartTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        txt_TransientPipeStartTime.Size = New System.Drawing.Size(111, 13)
        txt_TransientPipeStartTime.TabIndex = 0
        '
        'lbl_TransientPipeSelectPipeStationsHeader
        '
        lbl_TransientPipeSelectPipeStationsHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        lbl_TransientPipeSelectPipeStationsHeader.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeSelectPipeStationsHeader.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeSelectPipeStationsHeader.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeSelectPipeStationsHeader.Location = New System.Drawing.Point(1, 1)
        lbl_TransientPipeSelectPipeStationsHeader.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeSelectPipeStationsHeader.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeSelectPipeStationsHeader.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeSelectPipeStationsHeader.Name = "lbl_TransientPipeSelectPipeStationsHeader"
        lbl_TransientPipeSelectPipeStationsHeader.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeSelectPipeStationsHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeSelectPipeStationsHeader.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeSelectPipeStationsHeader.TabIndex = 0
        lbl_TransientPipeSelectPipeStationsHeader.Text = "Select Pipe Stations:"
        '
        'lbl_TransientPipePipeStation
        '
        lbl_TransientPipePipeStation.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipePipeStation.Controls.Add(lbl_TransientPipeSection)
        lbl_TransientPipePipeStation.Controls.Add(lbl_TransientPipePipe)
        lbl_TransientPipePipeStation.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipePipeStation.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipePipeStation.Location = New System.Drawing.Point(204, 23)
        lbl_TransientPipePipeStation.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        lbl_TransientPipePipeStation.Name = "lbl_TransientPipePipeStation"
        lbl_TransientPipePipeStation.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipePipeStation.Size = New System.Drawing.Size(230, 21)
        lbl_TransientPipePipeStation.TabIndex = 265
        lbl_TransientPipePipeStation.Text = "Pipe Station Selection:"
        lbl_TransientPipePipeStation.Visible = False
        '
        'lbl_TransientPipeSection
        '
        lbl_TransientPipeSection.BackColor = System.Drawing.Color.Transparent
        lbl_TransientPipeSection.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeSection.Dock = System.Windows.Forms.DockStyle.Left
        lbl_TransientPipeSection.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeSection.Location = New System.Drawing.Point(44, 0)
        lbl_TransientPipeSection.Name = "lbl_TransientPipeSection"
        lbl_TransientPipeSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeSection.Size = New System.Drawing.Size(60, 21)
        lbl_TransientPipeSection.TabIndex = 1
        lbl_TransientPipeSection.Text = "Station:"
        lbl_TransientPipeSection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_TransientPipePipe
        '
        lbl_TransientPipePipe.BackColor = System.Drawing.Color.Transparent
        lbl_TransientPipePipe.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipePipe.Dock = System.Windows.Forms.DockStyle.Left
        lbl_TransientPipePipe.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipePipe.Location = New System.Drawing.Point(0, 0)
        lbl_TransientPipePipe.Name = "lbl_TransientPipePipe"
        lbl_TransientPipePipe.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        lbl_TransientPipePipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipePipe.Size = New System.Drawing.Size(44, 21)
        lbl_TransientPipePipe.TabIndex = 0
        lbl_TransientPipePipe.Text = "P&ipe:"
        lbl_TransientPipePipe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_TransientPipeXUnits
        '
        lbl_TransientPipeXUnits.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeXUnits.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeXUnits.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeXUnits.Location = New System.Drawing.Point(1, 222)
        lbl_TransientPipeXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeXUnits.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeXUnits.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeXUnits.Name = "lbl_TransientPipeXUnits"
        lbl_TransientPipeXUnits.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeXUnits.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeXUnits.TabIndex = 5
        lbl_TransientPipeXUnits.Text = "Time Units:"
        lbl_TransientPipeXUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_TransientPipeSelect
        '
        lbl_TransientPipeSelect.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeSelect.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeSelect.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeSelect.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeSelect.Location = New System.Drawing.Point(1, 23)
        lbl_TransientPipeSelect.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeSelect.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeSelect.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeSelect.Name = "lbl_TransientPipeSelect"
        lbl_TransientPipeSelect.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeSelect.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeSelect.TabIndex = 1
        lbl_TransientPipeSelect.Text = "Existing Stations:"
        lbl_TransientPipeSelect.Visible = False
        '
        'lbl_TransientPipeTimes
        '
        lbl_TransientPipeTimes.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeTimes.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeTimes.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeTimes.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeTimes.Location = New System.Drawing.Point(1, 266)
        lbl_TransientPipeTimes.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeTimes.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeTimes.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeTimes.Name = "lbl_TransientPipeTimes"
        lbl_TransientPipeTimes.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeTimes.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeTimes.TabIndex = 9
        lbl_TransientPipeTimes.Text = "Start/Stop Times:"
        lbl_TransientPipeTimes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_TransientPipeTimeFrame
        '
        lbl_TransientPipeTimeFrame.BackColor = System.Drawing.SystemColors.Control
        lbl_TransientPipeTimeFrame.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeTimeFrame.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeTimeFrame.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeTimeFrame.Location = New System.Drawing.Point(1, 244)
        lbl_TransientPipeTimeFrame.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_TransientPipeTimeFrame.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeTimeFrame.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_TransientPipeTimeFrame.Name = "lbl_TransientPipeTimeFrame"
        lbl_TransientPipeTimeFrame.Padding = New System.Windows.Forms.Padding(4)
        lbl_TransientPipeTimeFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeTimeFrame.Size = New System.Drawing.Size(202, 21)
        lbl_TransientPipeTimeFrame.TabIndex = 7
        lbl_TransientPipeTimeFrame.Text = "Time Frame:"
        lbl_TransientPipeTimeFrame.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_TransientPipeSectionHeader
        '
        lbl_TransientPipeSectionHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        lbl_TransientPipeSectionHeader.Cursor = System.Windows.Forms.Cursors.Default
        lbl_TransientPipeSectionHeader.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_TransientPipeSectionHeader.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_TransientPipeSectionHeader.Location = New System.Drawing.Point(204, 1)
        lbl_TransientPipeSectionHeader.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        lbl_TransientPipeSectionHeader.Name = "lbl_TransientPipeSectionHeader"
        lbl_TransientPipeSectionHeader.Padding = New System.Windows.Forms.Padding(0, 4, 4, 4)
        lbl_TransientPipeSectionHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_TransientPipeSectionHeader.Size = New System.Drawing.Size(230, 21)
        lbl_TransientPipeSectionHeader.TabIndex = 3
        lbl_TransientPipeSectionHeader.Text = " Graph These Pipes/Stations:"
        '
        'pnl_TransientPipeSelect
        '
        pnl_TransientPipeSelect.BackColor = System.Drawing.Color.White
        pnl_TransientPipeSelect.Controls.Add(TVW_TransientPipeSelect)
        pnl_TransientPipeSelect.Controls.Add(pnl_TransientPipeSelectBtns)
        pnl_TransientPipeSelect.Cursor = System.Windows.Forms.Cursors.Default
        pnl_TransientPipeSelect.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_TransientPipeSelect.ForeColor = System.Drawing.SystemColors.ControlText
        pnl_TransientPipeSelect.Location = New System.Drawing.Point(1, 45)
        pnl_TransientPipeSelect.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        pnl_TransientPipeSelect.MaximumSize = New System.Drawing.Size(0, 150)
        pnl_TransientPipeSelect.MinimumSize = New System.Drawing.Size(21, 150)
        pnl_TransientPipeSelect.Name = "pnl_TransientPipeSelect"
        pnl_TransientPipeSelect.Padding = New System.Windows.Forms.Padding(4)
        pnl_TransientPipeSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        pnl_TransientPipeSelect.Size = New System.Drawing.Size(202, 150)
        pnl_TransientPipeSelect.TabIndex = 2
        '
        'TVW_TransientPipeSelect
        '
        TVW_TransientPipeSelect.BackColor = System.Drawing.Color.White
        TVW_TransientPipeSelect.BorderStyle = System.Windows.Forms.BorderStyle.None
        TVW_TransientPipeSelect.Dock = System.Windows.Forms.DockStyle.Fill
        TVW_TransientPipeSelect.Location = New System.Drawing.Point(4, 4)
        TVW_TransientPipeSelect.Name = "TVW_TransientPipeSelect"
        TVW_TransientPipeSelect.Size = New System.Drawing.Size(163, 142)
        TVW_TransientPipeSelect.TabIndex = 0
        '
        'pnl_TransientPipeSelectBtns
        '
        pnl_TransientPipeSelectBtns.BackColor = System.Drawing.Color.White
        pnl_TransientPipeSelectBtns.Controls.Add(btn_TransientPipeAdditionaIInfoMenu)
        pnl_TransientPipeSelectBtns.Controls.Add(btn_TransientPipeSelectClearPipes)
        pnl_TransientPipeSelectBtns.Controls.Add(btn_TransientPipeSelectRemovePipe)
        pnl_TransientPipeSelectBtns.Controls.Add(btn_TransientPipeSelectAddPipe)
        pnl_TransientPipeSelectBtns.Dock = System.Windows.Forms.DockStyle.Right
        pnl_TransientPipeSelectBtns.Location = New System.Drawing.Point(167, 4)
        pnl_TransientPipeSelectBtns.Name = "pnl_TransientPipeSelectBtns"
        pnl_TransientPipeSelectBtns.Padding = New System.Windows.Forms.Padding(2, 20, 0, 0)
        pnl_TransientPipeSelectBtns.Size = New System.Drawing.Size(31, 142)
        pnl_TransientPipeSelectBtns.TabIndex = 1
        '
        'btn_TransientPipeAdditionaIInfoMenu
        '
        btn_TransientPipeAdditionaIInfoMenu.BackColor = System.Drawing.SystemColors.Control
        btn_TransientPipeAdditionaIInfoMenu.Cursor = System.Windows.Forms.Cursors.Default
        btn_TransientPipeAdditionaIInfoMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        btn_TransientPipeAdditionaIInfoMenu.ForeColor = System.Drawing.SystemColors.ControlText
        btn_TransientPipeAdditionaIInfoMenu.Location = New System.Drawing.Point(2, 121)
        btn_TransientPipeAdditionaIInfoMenu.Name = "btn_TransientPipeAdditionaIInfoMenu"
        btn_TransientPipeAdditionaIInfoMenu.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_TransientPipeAdditionaIInfoMenu.Size = New System.Drawing.Size(29, 21)
        btn_TransientPipeAdditionaIInfoMenu.TabIndex = 3
        btn_TransientPipeAdditionaIInfoMenu.Text = "..."
        ToolTip1.SetToolTip(btn_TransientPipeAdditionaIInfoMenu, "Additional Information Options")
        btn_TransientPipeAdditionaIInfoMenu.UseVisualStyleBackColor = False
        '
        'btn_TransientPipeSelectClearPipes
        '
        btn_TransientPipeSelectClearPipes.BackColor = System.Drawing.SystemColors.Control
        btn_TransientPipeSelectClearPipes.Cursor = System.Windows.Forms.Cursors.Default
        btn_TransientPipeSelectClearPipes.Dock = System.Windows.Forms.DockStyle.Top
        btn_TransientPipeSelectClearPipes.ForeColor = System.Drawing.SystemColors.ControlText
        btn_TransientPipeSelectClearPipes.Location = New System.Drawing.Point(2, 62)
        btn_TransientPipeSelectClearPipes.Name = "btn_TransientPipeSelectClearPipes"
        btn_TransientPipeSelectClearPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_TransientPipeSelectClearPipes.Size = New System.Drawing.Size(29, 21)
        btn_TransientPipeSelectClearPipes.TabIndex = 2
        btn_TransientPipeSelectClearPipes.Text = "<<"
        ToolTip1.SetToolTip(btn_TransientPipeSelectClearPipes, "Remove all staions from the right side list")
        btn_TransientPipeSelectClearPipes.UseVisualStyleBackColor = False
        '
        'btn_TransientPipeSelectRemovePipe
        '
        btn_TransientPipeSelectRemovePipe.BackColor = System.Drawing.SystemColors.Control
        btn_TransientPipeSelectRemovePipe.Cursor = System.Windows.Forms.Cursors.Default
        btn_TransientPipeSelectRemovePipe.Dock = System.Windows.Forms.DockStyle.Top
        btn_TransientPipeSelectRemovePipe.Enabled = False
        btn_TransientPipeSelectRemovePipe.ForeColor = System.Drawing.SystemColors.ControlText
        btn_TransientPipeSelectRemovePipe.Location = New System.Drawing.Point(2, 41)
        btn_TransientPipeSelectRemovePipe.Name = "btn_TransientPipeSelectRemovePipe"
        btn_TransientPipeSelectRemovePipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_TransientPipeSelectRemovePipe.Size = New System.Drawing.Size(29, 21)
        btn_TransientPipeSelectRemovePipe.TabIndex = 1
        btn_TransientPipeSelectRemovePipe.Text = "<"
        ToolTip1.SetToolTip(btn_TransientPipeSelectRemovePipe, "Remove the selected Station from the right side list")
        btn_TransientPipeSelectRemovePipe.UseVisualStyleBackColor = False
        '
        'btn_TransientPipeSelectAddPipe
        '
        btn_TransientPipeSelectAddPipe.BackColor = System.Drawing.SystemColors.Control
        btn_TransientPipeSelectAddPipe.Cursor = System.Windows.Forms.Cursors.Default
        btn_TransientPipeSelectAddPipe.Dock = System.Windows.Forms.DockStyle.Top
        btn_TransientPipeSelectAddPipe.Enabled = False
        btn_TransientPipeSelectAddPipe.ForeColor = System.Drawing.SystemColors.ControlText
        btn_TransientPipeSelectAddPipe.Location = New System.Drawing.Point(2, 20)
        btn_TransientPipeSelectAddPipe.Name = "btn_TransientPipeSelectAddPipe"
        btn_TransientPipeSelectAddPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_TransientPipeSelectAddPipe.Size = New System.Drawing.Size(29, 21)
        btn_TransientPipeSelectAddPipe.TabIndex = 0
        btn_TransientPipeSelectAddPipe.Text = ">"
        ToolTip1.SetToolTip(btn_TransientPipeSelectAddPipe, "Move the Selected Station to the right side list")
        btn_TransientPipeSelectAddPipe.UseVisualStyleBackColor = False
        '
        'pnl_TransientPipeSelected
        '
        pnl_TransientPipeSelected.BackColor = System.Drawing.Color.White
        pnl_TransientPipeSelected.Controls.Add(lst_TransientPipeSections)
        pnl_TransientPipeSelected.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_TransientPipeSelected.Location = New System.Drawing.Point(204, 45)
        pnl_TransientPipeSelected.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_TransientPipeSelected.MaximumSize = New System.Drawing.Size(0, 150)
        pnl_TransientPipeSelected.MinimumSize = New System.Drawing.Size(0, 150)
        pnl_TransientPipeSelected.Name = "pnl_TransientPipeSelected"
        pnl_TransientPipeSelected.Padding = New System.Windows.Forms.Padding(4)
        pnl_TransientPipeSelected.Size = New System.Drawing.Size(230, 150)
        pnl_TransientPipeSelected.TabIndex = 4
        '
        'lst_TransientPipeSections
        '
        lst_TransientPipeSections.BackColor = System.Drawing.SystemColors.Window
        lst_TransientPipeSections.BorderStyle = System.Windows.Forms.BorderStyle.None
        lst_TransientPipeSections.Cursor = System.Windows.Forms.Cursors.Default
        lst_TransientPipeSections.Dock = System.Windows.Forms.DockStyle.Fill
        lst_TransientPipeSections.ForeColor = System.Drawing.SystemColors.WindowText
        lst_TransientPipeSections.IntegralHeight = False
        lst_TransientPipeSections.Location = New System.Drawing.Point(4, 4)
        lst_TransientPipeSections.Name = "lst_TransientPipeSections"
        lst_TransientPipeSections.RightToLeft = System.Windows.Forms.RightToLeft.No
        lst_TransientPipeSections.SelectedIndexLast = 0
        lst_TransientPipeSections.Size = New System.Drawing.Size(222, 142)
        lst_TransientPipeSections.TabIndex = 0
        lst_TransientPipeSections.Tag = "FILL"
        '
        'pnl_TransientPipeTimeFrame
        '
        pnl_TransientPipeTimeFrame.BackColor = System.Drawing.Color.White
        pnl_TransientPipeTimeFrame.Controls.Add(pnl_TransientPipeTimes)
        pnl_TransientPipeTimeFrame.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_TransientPipeTimeFrame.ForeColor = System.Drawing.SystemColors.ControlText
        pnl_TransientPipeTimeFrame.Location = New System.Drawing.Point(204, 244)
        pnl_TransientPipeTimeFrame.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_TransientPipeTimeFrame.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_TransientPipeTimeFrame.MinimumSize = New System.Drawing.Size(0, 21)
        pnl_TransientPipeTimeFrame.Name = "pnl_TransientPipeTimeFrame"
        pnl_TransientPipeTimeFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        pnl_TransientPipeTimeFrame.Size = New System.Drawing.Size(230, 21)
        pnl_TransientPipeTimeFrame.TabIndex = 8
        pnl_TransientPipeTimeFrame.Text = "Graph Time Frame"
        '
        'pnl_TransientPipeTimes
        '
        pnl_TransientPipeTimes.Controls.Add(opt_TransientPipeStartStoptimeUserSpecified)
        pnl_TransientPipeTimes.Controls.Add(opt_TransientPipeStartStoptimeAllTimes)
        pnl_TransientPipeTimes.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_TransientPipeTimes.ForeColor = System.Drawing.SystemColors.ControlText
        pnl_TransientPipeTimes.Location = New System.Drawing.Point(0, 0)
        pnl_TransientPipeTimes.Name = "pnl_TransientPipeTimes"
        pnl_TransientPipeTimes.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        pnl_TransientPipeTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        pnl_TransientPipeTimes.Size = New System.Drawing.Size(230, 21)
        pnl_TransientPipeTimes.TabIndex = 3
        '
        'opt_TransientPipeStartStoptimeUserSpecified
        '
        opt_TransientPipeStartStoptimeUserSpecified.Cursor = System.Windows.Forms.Cursors.Default
        opt_TransientPipeStartStoptimeUserSpecified.Dock = System.Windows.Forms.DockStyle.Left
        opt_TransientPipeStartStoptimeUserSpecified.ForeColor = System.Drawing.SystemColors.ControlText
        opt_TransientPipeStartStoptimeUserSpecified.Location = New System.Drawing.Point(71, 0)
        opt_TransientPipeStartStoptimeUserSpecified.Name = "opt_TransientPipeStartStoptimeUserSpecified"
        opt_TransientPipeStartStoptimeUserSpecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        opt_TransientPipeStartStoptimeUserSpecified.Size = New System.Drawing.Size(100, 21)
        opt_TransientPipeStartStoptimeUserSpecified.TabIndex = 1
        opt_TransientPipeStartStoptimeUserSpecified.TabStop = True
        opt_TransientPipeStartStoptimeUserSpecified.Tag = "1"
        opt_TransientPipeStartStoptimeUserSpecified.Text = "&User Specified"
        opt_TransientPipeStartStoptimeUserSpecified.UseVisualStyleBackColor = False
        '
        'opt_TransientPipeStartStoptimeAllTimes
        '
        opt_TransientPipeStartStoptimeAllTimes.Cursor = System.Windows.Forms.Cursors.Default
        opt_TransientPipeStartStoptimeAllTimes.Dock = System.Windows.Forms.DockStyle.Left
    End Sub
#End Region
End Class
