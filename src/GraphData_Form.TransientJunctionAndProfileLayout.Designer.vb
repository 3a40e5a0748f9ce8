Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.opt_TransientPipeStartStoptimeAllTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt_TransientPipeStartStoptimeAllTimes.Location = New System.Drawing.Point(4, 0)
        Me.opt_TransientPipeStartStoptimeAllTimes.Name = "opt_TransientPipeStartStoptimeAllTimes"
        Me.opt_TransientPipeStartStoptimeAllTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_TransientPipeStartStoptimeAllTimes.Size = New System.Drawing.Size(67, 21)
        Me.opt_TransientPipeStartStoptimeAllTimes.TabIndex = 0
        Me.opt_TransientPipeStartStoptimeAllTimes.TabStop = True
        Me.opt_TransientPipeStartStoptimeAllTimes.Tag = "0"
        Me.opt_TransientPipeStartStoptimeAllTimes.Text = "All Tim&es"
        Me.opt_TransientPipeStartStoptimeAllTimes.UseVisualStyleBackColor = False
        '
        'pnl_TransientPipeScenarios
        '
        Me.pnl_TransientPipeScenarios.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_TransientPipeScenarios.Controls.Add(Me.btn_TransientPipeScenarios)
        Me.pnl_TransientPipeScenarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientPipeScenarios.Location = New System.Drawing.Point(1, 196)
        Me.pnl_TransientPipeScenarios.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.pnl_TransientPipeScenarios.MinimumSize = New System.Drawing.Size(0, 21)
        Me.pnl_TransientPipeScenarios.Name = "pnl_TransientPipeScenarios"
        Me.pnl_TransientPipeScenarios.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_TransientPipeScenarios.Size = New System.Drawing.Size(202, 25)
        Me.pnl_TransientPipeScenarios.TabIndex = 266
        Me.pnl_TransientPipeScenarios.Text = "Label6"
        '
        'btn_TransientPipeScenarios
        '
        Me.btn_TransientPipeScenarios.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_TransientPipeScenarios.AutoSize = True
        Me.btn_TransientPipeScenarios.ContextMenuStrip = Me.mnuMultiScenario
        Me.btn_TransientPipeScenarios.Location = New System.Drawing.Point(87, 2)
        Me.btn_TransientPipeScenarios.MaximumSize = New System.Drawing.Size(111, 21)
        Me.btn_TransientPipeScenarios.Name = "btn_TransientPipeScenarios"
        Me.btn_TransientPipeScenarios.Size = New System.Drawing.Size(111, 21)
        Me.btn_TransientPipeScenarios.SplitMenu = Nothing
        Me.btn_TransientPipeScenarios.SplitMenuStrip = Me.mnuMultiScenario
        Me.btn_TransientPipeScenarios.TabIndex = 1
        Me.btn_TransientPipeScenarios.Text = "Multi-Scenario..."
        Me.btn_TransientPipeScenarios.UseVisualStyleBackColor = True
        '
        'mnuMultiScenario
        '
        Me.mnuMultiScenario.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuMultiScenario.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mSelectScenario, Me.mCurrentScenarioOnly})
        Me.mnuMultiScenario.Name = "mnu_Generate"
        Me.mnuMultiScenario.Size = New System.Drawing.Size(191, 48)
        '
        'mSelectScenario
        '
        Me.mSelectScenario.Name = "mSelectScenario"
        Me.mSelectScenario.Size = New System.Drawing.Size(190, 22)
        Me.mSelectScenario.Text = "Select Scenarios..."
        '
        'mCurrentScenarioOnly
        '
        Me.mCurrentScenarioOnly.Name = "mCurrentScenarioOnly"
        Me.mCurrentScenarioOnly.Size = New System.Drawing.Size(190, 22)
        Me.mCurrentScenarioOnly.Text = "Current Scenario Only"
        '
        'pnl_TransientPipeScenario
        '
        Me.pnl_TransientPipeScenario.AutoSize = True
        Me.pnl_TransientPipeScenario.BackColor = System.Drawing.Color.White
        Me.pnl_TransientPipeScenario.Controls.Add(Me.lbl_TransientPipeScenarios)
        Me.pnl_TransientPipeScenario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientPipeScenario.Location = New System.Drawing.Point(204, 196)
        Me.pnl_TransientPipeScenario.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_TransientPipeScenario.Name = "pnl_TransientPipeScenario"
        Me.pnl_TransientPipeScenario.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_TransientPipeScenario.Size = New System.Drawing.Size(230, 25)
        Me.pnl_TransientPipeScenario.TabIndex = 267
        Me.pnl_TransientPipeScenario.Text = "Current Only"
        '
        'lbl_TransientPipeScenarios
        '
        Me.lbl_TransientPipeScenarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientPipeScenarios.Location = New System.Drawing.Point(4, 4)
        Me.lbl_TransientPipeScenarios.Name = "lbl_TransientPipeScenarios"
        Me.lbl_TransientPipeScenarios.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lbl_TransientPipeScenarios.Size = New System.Drawing.Size(222, 17)
        Me.lbl_TransientPipeScenarios.TabIndex = 0
        Me.lbl_TransientPipeScenarios.Text = "Current only"
        '
        'tab_TransientJct
        '
        Me.tab_TransientJct.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Window
        Me.tab_TransientJct.Appearance.PageClient.Options.UseBackColor = True
        Me.tab_TransientJct.AutoScroll = True
        Me.tab_TransientJct.Controls.Add(Me.pnl_TransientJunction)
        Me.tab_TransientJct.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.tab_TransientJct.Name = "tab_TransientJct"
        Me.tab_TransientJct.Padding = New System.Windows.Forms.Padding(5)
        Me.tab_TransientJct.Size = New System.Drawing.Size(451, 687)
        Me.tab_TransientJct.Text = "&Transient Jct"
        '
        'pnl_TransientJunction
        '
        Me.pnl_TransientJunction.AutoSize = True
        Me.pnl_TransientJunction.Controls.Add(Me.tl_TransientJunctions)
        Me.pnl_TransientJunction.Controls.Add(Me.tvw_TransientJunctionParameters)
        Me.pnl_TransientJunction.Controls.Add(Me.tl_TransientJctTop)
        Me.pnl_TransientJunction.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TransientJunction.Location = New System.Drawing.Point(5, 5)
        Me.pnl_TransientJunction.Name = "pnl_TransientJunction"
        Me.pnl_TransientJunction.Padding = New System.Windows.Forms.Padding(3)
        Me.pnl_TransientJunction.Size = New System.Drawing.Size(441, 341)
        Me.pnl_TransientJunction.TabIndex = 0
        '
        'tl_TransientJunctions
        '
        Me.tl_TransientJunctions.RENVEVIACellHeight = 20
        Me.tl_TransientJunctions.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        Me.tl_TransientJunctions.RENVEVIAColorRight = System.Drawing.Color.White
        Me.tl_TransientJunctions.RENVEVIAControlborder = 1
        Me.tl_TransientJunctions.RENVEVIAControlPadding = 4
        Me.tl_TransientJunctions.RENVEVIAHeightAdjust = 1
        Me.tl_TransientJunctions.RENVEVIAPerformLayout = True
        Me.tl_TransientJunctions.BackColor = System.Drawing.Color.DarkGray
        Me.tl_TransientJunctions.ColumnCount = 2
        Me.tl_TransientJunctions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 137.0!))
        Me.tl_TransientJunctions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 298.0!))
        Me.tl_TransientJunctions.Controls.Add(Me.pnl_TransientJctY2, 1, 1)
        Me.tl_TransientJunctions.Controls.Add(Me.lbl_TransientJunctionsParameterY1, 0, 0)
        Me.tl_TransientJunctions.Controls.Add(Me.lbl_TransientJunctionsParameterY2, 0, 1)
        Me.tl_TransientJunctions.Controls.Add(Me.pnl_TransientJctY1, 1, 0)
        Me.tl_TransientJunctions.Dock = System.Windows.Forms.DockStyle.Top
        Me.tl_TransientJunctions.Location = New System.Drawing.Point(3, 292)
        Me.tl_TransientJunctions.Name = "tl_TransientJunctions"
        Me.tl_TransientJunctions.RowCount = 2
        Me.tl_TransientJunctions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJunctions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJunctions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tl_TransientJunctions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tl_TransientJunctions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tl_TransientJunctions.Size = New System.Drawing.Size(435, 46)
        Me.tl_TransientJunctions.TabIndex = 3
        Me.tl_TransientJunctions.Visible = False
        '
        'pnl_TransientJctY2
        '
        Me.pnl_TransientJctY2.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJctY2.Controls.Add(Me.cmb_TransientJunctionsParameterY2)
        Me.pnl_TransientJctY2.Controls.Add(Me.cmb_TransientJunctionsY2Units)
        Me.pnl_TransientJctY2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJctY2.Location = New System.Drawing.Point(138, 23)
        Me.pnl_TransientJctY2.Margin = New System.Windows.Forms.Padding(1)
        Me.pnl_TransientJctY2.MaximumSize = New System.Drawing.Size(0, 21)
        Me.pnl_TransientJctY2.Name = "pnl_TransientJctY2"
        Me.pnl_TransientJctY2.Size = New System.Drawing.Size(296, 21)
        Me.pnl_TransientJctY2.TabIndex = 266
        Me.pnl_TransientJctY2.Visible = False
        '
        'cmb_TransientJunctionsParameterY2
        '
        Me.cmb_TransientJunctionsParameterY2.BackColor = System.Drawing.Color.White
        Me.cmb_TransientJunctionsParameterY2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_TransientJunctionsParameterY2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_TransientJunctionsParameterY2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransientJunctionsParameterY2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_TransientJunctionsParameterY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_TransientJunctionsParameterY2.Location = New System.Drawing.Point(0, 0)
        Me.cmb_TransientJunctionsParameterY2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_TransientJunctionsParameterY2.Name = "cmb_TransientJunctionsParameterY2"
        Me.cmb_TransientJunctionsParameterY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_TransientJunctionsParameterY2.Size = New System.Drawing.Size(200, 21)
        Me.cmb_TransientJunctionsParameterY2.Sorted = True
        Me.cmb_TransientJunctionsParameterY2.TabIndex = 0
        '
        'cmb_TransientJunctionsY2Units
        '
        Me.cmb_TransientJunctionsY2Units.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_TransientJunctionsY2Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_TransientJunctionsY2Units.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmb_TransientJunctionsY2Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransientJunctionsY2Units.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_TransientJunctionsY2Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_TransientJunctionsY2Units.Location = New System.Drawing.Point(200, 0)
        Me.cmb_TransientJunctionsY2Units.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_TransientJunctionsY2Units.Name = "cmb_TransientJunctionsY2Units"
        Me.cmb_TransientJunctionsY2Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_TransientJunctionsY2Units.Size = New System.Drawing.Size(96, 21)
        Me.cmb_TransientJunctionsY2Units.Sorted = True
        Me.cmb_TransientJunctionsY2Units.TabIndex = 1
        '
        'lbl_TransientJunctionsParameterY1
        '
        Me.lbl_TransientJunctionsParameterY1.RENVEVIACollapseControlLeft = Me.lbl_TransientJunctionsParameterY2
        Me.lbl_TransientJunctionsParameterY1.RENVEVIACollapseControlRight = Me.pnl_TransientJctY2
        Me.lbl_TransientJunctionsParameterY1.RENVEVIACollapseText = "Parameter:"
        Me.lbl_TransientJunctionsParameterY1.RENVEVIACollapseTip = "Show Secondary Y-Axis Parameter"
        Me.lbl_TransientJunctionsParameterY1.RENVEVIADisplayAllItems = False
        Me.lbl_TransientJunctionsParameterY1.RENVEVIAExpandText = "Primary Parameter:"
        Me.lbl_TransientJunctionsParameterY1.RENVEVIAExpandTip = "Hide Secondary Y-Axis Parameter"
        Me.lbl_TransientJunctionsParameterY1.RENVEVIAListControl = Nothing
        Me.lbl_TransientJunctionsParameterY1.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_TransientJunctionsParameterY1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionsParameterY1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsParameterY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionsParameterY1.Location = New System.Drawing.Point(1, 1)
        Me.lbl_TransientJunctionsParameterY1.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_TransientJunctionsParameterY1.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsParameterY1.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsParameterY1.Name = "lbl_TransientJunctionsParameterY1"
        Me.lbl_TransientJunctionsParameterY1.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionsParameterY1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionsParameterY1.Size = New System.Drawing.Size(136, 21)
        Me.lbl_TransientJunctionsParameterY1.SuppressButtonClick = False
        Me.lbl_TransientJunctionsParameterY1.TabIndex = 0
        Me.lbl_TransientJunctionsParameterY1.Text = "Parameter:"
        Me.lbl_TransientJunctionsParameterY1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl_TransientJunctionsParameterY1.Visible = False
        '
        'lbl_TransientJunctionsParameterY2
        '
        Me.lbl_TransientJunctionsParameterY2.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_TransientJunctionsParameterY2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionsParameterY2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsParameterY2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionsParameterY2.Location = New System.Drawing.Point(1, 23)
        Me.lbl_TransientJunctionsParameterY2.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        Me.lbl_TransientJunctionsParameterY2.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsParameterY2.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsParameterY2.Name = "lbl_TransientJunctionsParameterY2"
        Me.lbl_TransientJunctionsParameterY2.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionsParameterY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionsParameterY2.Size = New System.Drawing.Size(136, 21)
        Me.lbl_TransientJunctionsParameterY2.TabIndex = 1
        Me.lbl_TransientJunctionsParameterY2.Text = "Secondary Parameter:"
        Me.lbl_TransientJunctionsParameterY2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbl_TransientJunctionsParameterY2.Visible = False
        '
        'pnl_TransientJctY1
        '
        Me.pnl_TransientJctY1.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJctY1.Controls.Add(Me.cmb_TransientJunctionsParameter)
        Me.pnl_TransientJctY1.Controls.Add(Me.cmb_TransientJunctionsYUnits)
        Me.pnl_TransientJctY1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJctY1.Location = New System.Drawing.Point(138, 1)
        Me.pnl_TransientJctY1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_TransientJctY1.MaximumSize = New System.Drawing.Size(0, 21)
        Me.pnl_TransientJctY1.Name = "pnl_TransientJctY1"
        Me.pnl_TransientJctY1.Size = New System.Drawing.Size(296, 21)
        Me.pnl_TransientJctY1.TabIndex = 265
        Me.pnl_TransientJctY1.Visible = False
        '
        'cmb_TransientJunctionsParameter
        '
        Me.cmb_TransientJunctionsParameter.BackColor = System.Drawing.Color.White
        Me.cmb_TransientJunctionsParameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_TransientJunctionsParameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_TransientJunctionsParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransientJunctionsParameter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_TransientJunctionsParameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_TransientJunctionsParameter.Location = New System.Drawing.Point(0, 0)
        Me.cmb_TransientJunctionsParameter.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_TransientJunctionsParameter.Name = "cmb_TransientJunctionsParameter"
        Me.cmb_TransientJunctionsParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_TransientJunctionsParameter.Size = New System.Drawing.Size(200, 21)
        Me.cmb_TransientJunctionsParameter.Sorted = True
        Me.cmb_TransientJunctionsParameter.TabIndex = 0
        '
        'cmb_TransientJunctionsYUnits
        '
        Me.cmb_TransientJunctionsYUnits.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_TransientJunctionsYUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_TransientJunctionsYUnits.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmb_TransientJunctionsYUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransientJunctionsYUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_TransientJunctionsYUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_TransientJunctionsYUnits.Location = New System.Drawing.Point(200, 0)
        Me.cmb_TransientJunctionsYUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_TransientJunctionsYUnits.Name = "cmb_TransientJunctionsYUnits"
        Me.cmb_TransientJunctionsYUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_TransientJunctionsYUnits.Size = New System.Drawing.Size(96, 21)
        Me.cmb_TransientJunctionsYUnits.Sorted = True
        Me.cmb_TransientJunctionsYUnits.TabIndex = 1
        '
        'tvw_TransientJunctionParameters
        '
        Me.tvw_TransientJunctionParameters.AFTDefaultParameter = 0
        Me.tvw_TransientJunctionParameters.AFTNeedsChecks = False
        Me.tvw_TransientJunctionParameters.AFTShowDesignAlerts = True
        Me.tvw_TransientJunctionParameters.AFTShowMaximum = False
        Me.tvw_TransientJunctionParameters.AFTShowMinimum = False
        Me.tvw_TransientJunctionParameters.AFTShowSteadyState = False
        Me.tvw_TransientJunctionParameters.BackColor = System.Drawing.Color.DarkGray
        Me.tvw_TransientJunctionParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.tvw_TransientJunctionParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!)
        Me.tvw_TransientJunctionParameters.Location = New System.Drawing.Point(3, 292)
        Me.tvw_TransientJunctionParameters.MinimumSize = New System.Drawing.Size(295, 0)
        Me.tvw_TransientJunctionParameters.Name = "tvw_TransientJunctionParameters"
        Me.tvw_TransientJunctionParameters.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tvw_TransientJunctionParameters.Size = New System.Drawing.Size(435, 0)
        Me.tvw_TransientJunctionParameters.TabIndex = 0
        '
        'tl_TransientJctTop
        '
        Me.tl_TransientJctTop.RENVEVIACellHeight = 20
        Me.tl_TransientJctTop.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        Me.tl_TransientJctTop.RENVEVIAColorRight = System.Drawing.Color.White
        Me.tl_TransientJctTop.RENVEVIAControlborder = 1
        Me.tl_TransientJctTop.RENVEVIAControlPadding = 4
        Me.tl_TransientJctTop.RENVEVIAHeightAdjust = 1
        Me.tl_TransientJctTop.RENVEVIAPerformLayout = True
        Me.tl_TransientJctTop.BackColor = System.Drawing.Color.DarkGray
        Me.tl_TransientJctTop.ColumnCount = 2
        Me.tl_TransientJctTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 203.0!))
        Me.tl_TransientJctTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 232.0!))
        Me.tl_TransientJctTop.Controls.Add(Me.chk_TransientJunctionsDesignAlerts, 1, 6)
        Me.tl_TransientJctTop.Controls.Add(Me.tl_TransientJunctionTimes, 1, 5)
        Me.tl_TransientJctTop.Controls.Add(Me.lbl_TransientJunctionTimes, 0, 5)
        Me.tl_TransientJctTop.Controls.Add(Me.pnl_TransientJunctionsTimeFrame, 1, 4)
        Me.tl_TransientJctTop.Controls.Add(Me.cmb_TransientJunctionsXUnits, 1, 3)
        Me.tl_TransientJctTop.Controls.Add(Me.lbl_TransientJunctionsDesignAlerts, 0, 6)
        Me.tl_TransientJctTop.Controls.Add(Me.Panel11, 1, 0)
        Me.tl_TransientJctTop.Controls.Add(Me.lbl_TransientJunctionsSelect, 0, 0)
        Me.tl_TransientJctTop.Controls.Add(Me.pnl_TransientJunctionsSelected, 1, 1)
        Me.tl_TransientJctTop.Controls.Add(Me.pnl_TransientJunctionsSelect, 0, 1)
        Me.tl_TransientJctTop.Controls.Add(Me.lbl_TransientJunctionsXUnits, 0, 3)
        Me.tl_TransientJctTop.Controls.Add(Me.lbl_TransientJunctionsTimeFrame, 0, 4)
        Me.tl_TransientJctTop.Controls.Add(Me.pnl_TransientJunctionsScenarios, 0, 2)
        Me.tl_TransientJctTop.Controls.Add(Me.pnl_TransientJctScenario, 1, 2)
        Me.tl_TransientJctTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.tl_TransientJctTop.Location = New System.Drawing.Point(3, 3)
        Me.tl_TransientJctTop.Name = "tl_TransientJctTop"
        Me.tl_TransientJctTop.RowCount = 7
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 151.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_TransientJctTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tl_TransientJctTop.Size = New System.Drawing.Size(435, 289)
        Me.tl_TransientJctTop.TabIndex = 4
        '
        'chk_TransientJunctionsDesignAlerts
        '
        Me.chk_TransientJunctionsDesignAlerts.BackColor = System.Drawing.Color.White
        Me.chk_TransientJunctionsDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_TransientJunctionsDesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chk_TransientJunctionsDesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_TransientJunctionsDesignAlerts.Location = New System.Drawing.Point(204, 266)
        Me.chk_TransientJunctionsDesignAlerts.Margin = New System.Windows.Forms.Padding(1)
        Me.chk_TransientJunctionsDesignAlerts.MaximumSize = New System.Drawing.Size(0, 21)
        Me.chk_TransientJunctionsDesignAlerts.Name = "chk_TransientJunctionsDesignAlerts"
        Me.chk_TransientJunctionsDesignAlerts.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.chk_TransientJunctionsDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_TransientJunctionsDesignAlerts.Size = New System.Drawing.Size(230, 21)
        Me.chk_TransientJunctionsDesignAlerts.TabIndex = 10
        Me.chk_TransientJunctionsDesignAlerts.Text = "Show"
        Me.chk_TransientJunctionsDesignAlerts.UseVisualStyleBackColor = False
        Me.chk_TransientJunctionsDesignAlerts.Visible = False
        '
        'tl_TransientJunctionTimes
        '
        Me.tl_TransientJunctionTimes.BackColor = System.Drawing.Color.White
        Me.tl_TransientJunctionTimes.ColumnCount = 2
        Me.tl_TransientJunctionTimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 53.08642!))
        Me.tl_TransientJunctionTimes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.91358!))
        Me.tl_TransientJunctionTimes.Controls.Add(Me.txt_TransientJunctionsStoptime, 1, 0)
        Me.tl_TransientJunctionTimes.Controls.Add(Me.txt_TransientJunctionsStartTime, 0, 0)
        Me.tl_TransientJunctionTimes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tl_TransientJunctionTimes.Location = New System.Drawing.Point(204, 244)
        Me.tl_TransientJunctionTimes.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.tl_TransientJunctionTimes.Name = "tl_TransientJunctionTimes"
        Me.tl_TransientJunctionTimes.RowCount = 1
        Me.tl_TransientJunctionTimes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tl_TransientJunctionTimes.Size = New System.Drawing.Size(230, 21)
        Me.tl_TransientJunctionTimes.TabIndex = 8
        '
        'txt_TransientJunctionsStoptime
        '
        Me.txt_TransientJunctionsStoptime.AcceptsReturn = True
        Me.txt_TransientJunctionsStoptime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_TransientJunctionsStoptime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_TransientJunctionsStoptime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_TransientJunctionsStoptime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_TransientJunctionsStoptime.Location = New System.Drawing.Point(125, 3)
        Me.txt_TransientJunctionsStoptime.MaxLength = 0
        Me.txt_TransientJunctionsStoptime.Name = "txt_TransientJunctionsStoptime"
        Me.txt_TransientJunctionsStoptime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_TransientJunctionsStoptime.Size = New System.Drawing.Size(102, 13)
        Me.txt_TransientJunctionsStoptime.TabIndex = 0
        '
        'txt_TransientJunctionsStartTime
        '
        Me.txt_TransientJunctionsStartTime.AcceptsReturn = True
        Me.txt_TransientJunctionsStartTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_TransientJunctionsStartTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_TransientJunctionsStartTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_TransientJunctionsStartTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_TransientJunctionsStartTime.Location = New System.Drawing.Point(3, 3)
        Me.txt_TransientJunctionsStartTime.MaxLength = 0
        Me.txt_TransientJunctionsStartTime.Name = "txt_TransientJunctionsStartTime"
        Me.txt_TransientJunctionsStartTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_TransientJunctionsStartTime.Size = New System.Drawing.Size(116, 13)
        Me.txt_TransientJunctionsStartTime.TabIndex = 1
        '
        'lbl_TransientJunctionTimes
        '
        Me.lbl_TransientJunctionTimes.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_TransientJunctionTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionTimes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionTimes.Location = New System.Drawing.Point(1, 244)
        Me.lbl_TransientJunctionTimes.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_TransientJunctionTimes.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionTimes.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionTimes.Name = "lbl_TransientJunctionTimes"
        Me.lbl_TransientJunctionTimes.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionTimes.Size = New System.Drawing.Size(202, 21)
        Me.lbl_TransientJunctionTimes.TabIndex = 7
        Me.lbl_TransientJunctionTimes.Text = "Start/Stop Times:"
        Me.lbl_TransientJunctionTimes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnl_TransientJunctionsTimeFrame
        '
        Me.pnl_TransientJunctionsTimeFrame.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJunctionsTimeFrame.Controls.Add(Me.pnl_TransientJunctionsTimeAuto)
        Me.pnl_TransientJunctionsTimeFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJunctionsTimeFrame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_TransientJunctionsTimeFrame.Location = New System.Drawing.Point(204, 222)
        Me.pnl_TransientJunctionsTimeFrame.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_TransientJunctionsTimeFrame.Name = "pnl_TransientJunctionsTimeFrame"
        Me.pnl_TransientJunctionsTimeFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_TransientJunctionsTimeFrame.Size = New System.Drawing.Size(230, 21)
        Me.pnl_TransientJunctionsTimeFrame.TabIndex = 2
        Me.pnl_TransientJunctionsTimeFrame.Text = "Graph Time Frame"
        '
        'pnl_TransientJunctionsTimeAuto
        '
        Me.pnl_TransientJunctionsTimeAuto.Controls.Add(Me.opt_TransientJunctionsTimeUserSpecified)
        Me.pnl_TransientJunctionsTimeAuto.Controls.Add(Me.opt_TransientJunctionsTimeAllTimes)
        Me.pnl_TransientJunctionsTimeAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJunctionsTimeAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_TransientJunctionsTimeAuto.Location = New System.Drawing.Point(0, 0)
        Me.pnl_TransientJunctionsTimeAuto.Name = "pnl_TransientJunctionsTimeAuto"
        Me.pnl_TransientJunctionsTimeAuto.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.pnl_TransientJunctionsTimeAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_TransientJunctionsTimeAuto.Size = New System.Drawing.Size(230, 21)
        Me.pnl_TransientJunctionsTimeAuto.TabIndex = 0
        '
        'opt_TransientJunctionsTimeUserSpecified
        '
        Me.opt_TransientJunctionsTimeUserSpecified.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_TransientJunctionsTimeUserSpecified.Dock = System.Windows.Forms.DockStyle.Left
        Me.opt_TransientJunctionsTimeUserSpecified.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt_TransientJunctionsTimeUserSpecified.Location = New System.Drawing.Point(71, 0)
        Me.opt_TransientJunctionsTimeUserSpecified.Name = "opt_TransientJunctionsTimeUserSpecified"
        Me.opt_TransientJunctionsTimeUserSpecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_TransientJunctionsTimeUserSpecified.Size = New System.Drawing.Size(111, 21)
        Me.opt_TransientJunctionsTimeUserSpecified.TabIndex = 1
        Me.opt_TransientJunctionsTimeUserSpecified.TabStop = True
        Me.opt_TransientJunctionsTimeUserSpecified.Tag = "1"
        Me.opt_TransientJunctionsTimeUserSpecified.Text = "&User Specified"
        Me.opt_TransientJunctionsTimeUserSpecified.UseVisualStyleBackColor = False
        '
        'opt_TransientJunctionsTimeAllTimes
        '
        Me.opt_TransientJunctionsTimeAllTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt_TransientJunctionsTimeAllTimes.Dock = System.Windows.Forms.DockStyle.Left
        Me.opt_TransientJunctionsTimeAllTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt_TransientJunctionsTimeAllTimes.Location = New System.Drawing.Point(4, 0)
        Me.opt_TransientJunctionsTimeAllTimes.Name = "opt_TransientJunctionsTimeAllTimes"
        Me.opt_TransientJunctionsTimeAllTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt_TransientJunctionsTimeAllTimes.Size = New System.Drawing.Size(67, 21)
        Me.opt_TransientJunctionsTimeAllTimes.TabIndex = 0
        Me.opt_TransientJunctionsTimeAllTimes.TabStop = True
        Me.opt_TransientJunctionsTimeAllTimes.Tag = "0"
        Me.opt_TransientJunctionsTimeAllTimes.Text = "All Tim&es"
        Me.opt_TransientJunctionsTimeAllTimes.UseVisualStyleBackColor = False
        '
        'cmb_TransientJunctionsXUnits
        '
        Me.cmb_TransientJunctionsXUnits.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_TransientJunctionsXUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_TransientJunctionsXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_TransientJunctionsXUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TransientJunctionsXUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_TransientJunctionsXUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_TransientJunctionsXUnits.Location = New System.Drawing.Point(204, 200)
        Me.cmb_TransientJunctionsXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_TransientJunctionsXUnits.Name = "cmb_TransientJunctionsXUnits"
        Me.cmb_TransientJunctionsXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_TransientJunctionsXUnits.Size = New System.Drawing.Size(230, 21)
        Me.cmb_TransientJunctionsXUnits.TabIndex = 5
        '
        'lbl_TransientJunctionsDesignAlerts
        '
        Me.lbl_TransientJunctionsDesignAlerts.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_TransientJunctionsDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionsDesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsDesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionsDesignAlerts.Location = New System.Drawing.Point(1, 266)
        Me.lbl_TransientJunctionsDesignAlerts.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        Me.lbl_TransientJunctionsDesignAlerts.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsDesignAlerts.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsDesignAlerts.Name = "lbl_TransientJunctionsDesignAlerts"
        Me.lbl_TransientJunctionsDesignAlerts.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionsDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionsDesignAlerts.Size = New System.Drawing.Size(202, 21)
        Me.lbl_TransientJunctionsDesignAlerts.TabIndex = 9
        Me.lbl_TransientJunctionsDesignAlerts.Text = "Design Alerts:"
        Me.lbl_TransientJunctionsDesignAlerts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl_TransientJunctionsDesignAlerts.Visible = False
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.Panel11.Controls.Add(Me.lbl_TransientJunctions)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel11.Location = New System.Drawing.Point(204, 1)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel11.Size = New System.Drawing.Size(230, 21)
        Me.Panel11.TabIndex = 2
        Me.Panel11.Text = "Pipe Station Selection:"
        '
        'lbl_TransientJunctions
        '
        Me.lbl_TransientJunctions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.lbl_TransientJunctions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctions.Location = New System.Drawing.Point(4, 4)
        Me.lbl_TransientJunctions.Name = "lbl_TransientJunctions"
        Me.lbl_TransientJunctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctions.Size = New System.Drawing.Size(222, 13)
        Me.lbl_TransientJunctions.TabIndex = 0
        Me.lbl_TransientJunctions.Text = "Graph These Junctions:"
        '
        'lbl_TransientJunctionsSelect
        '
        Me.lbl_TransientJunctionsSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.lbl_TransientJunctionsSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionsSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionsSelect.Location = New System.Drawing.Point(1, 1)
        Me.lbl_TransientJunctionsSelect.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_TransientJunctionsSelect.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsSelect.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsSelect.Name = "lbl_TransientJunctionsSelect"
        Me.lbl_TransientJunctionsSelect.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionsSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionsSelect.Size = New System.Drawing.Size(202, 21)
        Me.lbl_TransientJunctionsSelect.TabIndex = 0
        Me.lbl_TransientJunctionsSelect.Text = "Select Junctions:"
        '
        'pnl_TransientJunctionsSelected
        '
        Me.pnl_TransientJunctionsSelected.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJunctionsSelected.Controls.Add(Me.lst_TransientJunctions)
        Me.pnl_TransientJunctionsSelected.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJunctionsSelected.Location = New System.Drawing.Point(204, 23)
        Me.pnl_TransientJunctionsSelected.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_TransientJunctionsSelected.MaximumSize = New System.Drawing.Size(0, 150)
        Me.pnl_TransientJunctionsSelected.Name = "pnl_TransientJunctionsSelected"
        Me.pnl_TransientJunctionsSelected.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_TransientJunctionsSelected.Size = New System.Drawing.Size(230, 150)
        Me.pnl_TransientJunctionsSelected.TabIndex = 3
        '
        'lst_TransientJunctions
        '
        Me.lst_TransientJunctions.BackColor = System.Drawing.SystemColors.Window
        Me.lst_TransientJunctions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_TransientJunctions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lst_TransientJunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_TransientJunctions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lst_TransientJunctions.IntegralHeight = False
        Me.lst_TransientJunctions.Location = New System.Drawing.Point(4, 4)
        Me.lst_TransientJunctions.Name = "lst_TransientJunctions"
        Me.lst_TransientJunctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lst_TransientJunctions.SelectedIndexLast = 0
        Me.lst_TransientJunctions.Size = New System.Drawing.Size(222, 142)
        Me.lst_TransientJunctions.TabIndex = 0
        Me.lst_TransientJunctions.Tag = "FILL"
        '
        'pnl_TransientJunctionsSelect
        '
        Me.pnl_TransientJunctionsSelect.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJunctionsSelect.Controls.Add(Me.lst_TransientJunctionsSelect)
        Me.pnl_TransientJunctionsSelect.Controls.Add(Me.pnl_TransientJunctionsBtns)
        Me.pnl_TransientJunctionsSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnl_TransientJunctionsSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJunctionsSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_TransientJunctionsSelect.Location = New System.Drawing.Point(1, 23)
        Me.pnl_TransientJunctionsSelect.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.pnl_TransientJunctionsSelect.MaximumSize = New System.Drawing.Size(0, 150)
        Me.pnl_TransientJunctionsSelect.MinimumSize = New System.Drawing.Size(21, 100)
        Me.pnl_TransientJunctionsSelect.Name = "pnl_TransientJunctionsSelect"
        Me.pnl_TransientJunctionsSelect.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_TransientJunctionsSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_TransientJunctionsSelect.Size = New System.Drawing.Size(202, 150)
        Me.pnl_TransientJunctionsSelect.TabIndex = 1
        '
        'lst_TransientJunctionsSelect
        '
        Me.lst_TransientJunctionsSelect.BackColor = System.Drawing.SystemColors.Window
        Me.lst_TransientJunctionsSelect.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_TransientJunctionsSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.lst_TransientJunctionsSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_TransientJunctionsSelect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lst_TransientJunctionsSelect.IntegralHeight = False
        Me.lst_TransientJunctionsSelect.Location = New System.Drawing.Point(4, 4)
        Me.lst_TransientJunctionsSelect.Name = "lst_TransientJunctionsSelect"
        Me.lst_TransientJunctionsSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lst_TransientJunctionsSelect.SelectedIndexLast = 0
        Me.lst_TransientJunctionsSelect.Size = New System.Drawing.Size(163, 142)
        Me.lst_TransientJunctionsSelect.TabIndex = 0
        '
        'pnl_TransientJunctionsBtns
        '
        Me.pnl_TransientJunctionsBtns.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJunctionsBtns.Controls.Add(Me.btn_TransientJunctionsClearJunctions)
        Me.pnl_TransientJunctionsBtns.Controls.Add(Me.btn_TransientJunctionsRemoveJunction)
        Me.pnl_TransientJunctionsBtns.Controls.Add(Me.btn_TransientJunctionsAddJunction)
        Me.pnl_TransientJunctionsBtns.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_TransientJunctionsBtns.Location = New System.Drawing.Point(167, 4)
        Me.pnl_TransientJunctionsBtns.Name = "pnl_TransientJunctionsBtns"
        Me.pnl_TransientJunctionsBtns.Padding = New System.Windows.Forms.Padding(2, 20, 0, 0)
        Me.pnl_TransientJunctionsBtns.Size = New System.Drawing.Size(31, 142)
        Me.pnl_TransientJunctionsBtns.TabIndex = 1
        '
        'btn_TransientJunctionsClearJunctions
        '
        Me.btn_TransientJunctionsClearJunctions.BackColor = System.Drawing.SystemColors.Control
        Me.btn_TransientJunctionsClearJunctions.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_TransientJunctionsClearJunctions.Dock = System.Windows.Forms.DockStyle.Top
        Me.btn_TransientJunctionsClearJunctions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_TransientJunctionsClearJunctions.Location = New System.Drawing.Point(2, 62)
        Me.btn_TransientJunctionsClearJunctions.Name = "btn_TransientJunctionsClearJunctions"
        Me.btn_TransientJunctionsClearJunctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_TransientJunctionsClearJunctions.Size = New System.Drawing.Size(29, 21)
        Me.btn_TransientJunctionsClearJunctions.TabIndex = 2
        Me.btn_TransientJunctionsClearJunctions.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.btn_TransientJunctionsClearJunctions, "Remove all Junctions from the right side list")
        Me.btn_TransientJunctionsClearJunctions.UseVisualStyleBackColor = False
        '
        'btn_TransientJunctionsRemoveJunction
        '
        Me.btn_TransientJunctionsRemoveJunction.BackColor = System.Drawing.SystemColors.Control
        Me.btn_TransientJunctionsRemoveJunction.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_TransientJunctionsRemoveJunction.Dock = System.Windows.Forms.DockStyle.Top
        Me.btn_TransientJunctionsRemoveJunction.Enabled = False
        Me.btn_TransientJunctionsRemoveJunction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_TransientJunctionsRemoveJunction.Location = New System.Drawing.Point(2, 41)
        Me.btn_TransientJunctionsRemoveJunction.Name = "btn_TransientJunctionsRemoveJunction"
        Me.btn_TransientJunctionsRemoveJunction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_TransientJunctionsRemoveJunction.Size = New System.Drawing.Size(29, 21)
        Me.btn_TransientJunctionsRemoveJunction.TabIndex = 1
        Me.btn_TransientJunctionsRemoveJunction.Text = "<"
        Me.ToolTip1.SetToolTip(Me.btn_TransientJunctionsRemoveJunction, "Remove the selected Junction from the right side list")
        Me.btn_TransientJunctionsRemoveJunction.UseVisualStyleBackColor = False
        '
        'btn_TransientJunctionsAddJunction
        '
        Me.btn_TransientJunctionsAddJunction.BackColor = System.Drawing.SystemColors.Control
        Me.btn_TransientJunctionsAddJunction.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_TransientJunctionsAddJunction.Dock = System.Windows.Forms.DockStyle.Top
        Me.btn_TransientJunctionsAddJunction.Enabled = False
        Me.btn_TransientJunctionsAddJunction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_TransientJunctionsAddJunction.Location = New System.Drawing.Point(2, 20)
        Me.btn_TransientJunctionsAddJunction.Name = "btn_TransientJunctionsAddJunction"
        Me.btn_TransientJunctionsAddJunction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_TransientJunctionsAddJunction.Size = New System.Drawing.Size(29, 21)
        Me.btn_TransientJunctionsAddJunction.TabIndex = 0
        Me.btn_TransientJunctionsAddJunction.Text = ">"
        Me.ToolTip1.SetToolTip(Me.btn_TransientJunctionsAddJunction, "Move the selected Junction to the right side list")
        Me.btn_TransientJunctionsAddJunction.UseVisualStyleBackColor = False
        '
        'lbl_TransientJunctionsXUnits
        '
        Me.lbl_TransientJunctionsXUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_TransientJunctionsXUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionsXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsXUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionsXUnits.Location = New System.Drawing.Point(1, 200)
        Me.lbl_TransientJunctionsXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_TransientJunctionsXUnits.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsXUnits.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsXUnits.Name = "lbl_TransientJunctionsXUnits"
        Me.lbl_TransientJunctionsXUnits.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionsXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionsXUnits.Size = New System.Drawing.Size(202, 21)
        Me.lbl_TransientJunctionsXUnits.TabIndex = 4
        Me.lbl_TransientJunctionsXUnits.Text = "Time Units:"
        Me.lbl_TransientJunctionsXUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_TransientJunctionsTimeFrame
        '
        Me.lbl_TransientJunctionsTimeFrame.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_TransientJunctionsTimeFrame.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_TransientJunctionsTimeFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsTimeFrame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_TransientJunctionsTimeFrame.Location = New System.Drawing.Point(1, 222)
        Me.lbl_TransientJunctionsTimeFrame.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_TransientJunctionsTimeFrame.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsTimeFrame.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_TransientJunctionsTimeFrame.Name = "lbl_TransientJunctionsTimeFrame"
        Me.lbl_TransientJunctionsTimeFrame.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_TransientJunctionsTimeFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_TransientJunctionsTimeFrame.Size = New System.Drawing.Size(202, 21)
        Me.lbl_TransientJunctionsTimeFrame.TabIndex = 6
        Me.lbl_TransientJunctionsTimeFrame.Text = "Time Frame:"
        Me.lbl_TransientJunctionsTimeFrame.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnl_TransientJunctionsScenarios
        '
        Me.pnl_TransientJunctionsScenarios.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_TransientJunctionsScenarios.Controls.Add(Me.btn_TransientJunctionsScenario)
        Me.pnl_TransientJunctionsScenarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJunctionsScenarios.Location = New System.Drawing.Point(1, 174)
        Me.pnl_TransientJunctionsScenarios.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.pnl_TransientJunctionsScenarios.MinimumSize = New System.Drawing.Size(0, 21)
        Me.pnl_TransientJunctionsScenarios.Name = "pnl_TransientJunctionsScenarios"
        Me.pnl_TransientJunctionsScenarios.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_TransientJunctionsScenarios.Size = New System.Drawing.Size(202, 25)
        Me.pnl_TransientJunctionsScenarios.TabIndex = 269
        Me.pnl_TransientJunctionsScenarios.Text = "Label6"
        '
        'btn_TransientJunctionsScenario
        '
        Me.btn_TransientJunctionsScenario.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_TransientJunctionsScenario.AutoSize = True
        Me.btn_TransientJunctionsScenario.ContextMenuStrip = Me.mnuMultiScenario
        Me.btn_TransientJunctionsScenario.Location = New System.Drawing.Point(87, 2)
        Me.btn_TransientJunctionsScenario.MaximumSize = New System.Drawing.Size(111, 21)
        Me.btn_TransientJunctionsScenario.Name = "btn_TransientJunctionsScenario"
        Me.btn_TransientJunctionsScenario.Size = New System.Drawing.Size(111, 21)
        Me.btn_TransientJunctionsScenario.SplitMenu = Nothing
        Me.btn_TransientJunctionsScenario.SplitMenuStrip = Me.mnuMultiScenario
        Me.btn_TransientJunctionsScenario.TabIndex = 0
        Me.btn_TransientJunctionsScenario.Text = "Multi-Scenario..."
        Me.btn_TransientJunctionsScenario.UseVisualStyleBackColor = False
        '
        'pnl_TransientJctScenario
        '
        Me.pnl_TransientJctScenario.AutoSize = True
        Me.pnl_TransientJctScenario.BackColor = System.Drawing.Color.White
        Me.pnl_TransientJctScenario.Controls.Add(Me.lbl_TransientJunctionsScenario)
        Me.pnl_TransientJctScenario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_TransientJctScenario.Location = New System.Drawing.Point(204, 174)
        Me.pnl_TransientJctScenario.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_TransientJctScenario.MinimumSize = New System.Drawing.Size(0, 25)
        Me.pnl_TransientJctScenario.Name = "pnl_TransientJctScenario"
        Me.pnl_TransientJctScenario.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_TransientJctScenario.Size = New System.Drawing.Size(230, 25)
        Me.pnl_TransientJctScenario.TabIndex = 268
        Me.pnl_TransientJctScenario.Text = "Current Only"
        '
        'lbl_TransientJunctionsScenario
        '
        Me.lbl_TransientJunctionsScenario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_TransientJunctionsScenario.Location = New System.Drawing.Point(4, 4)
        Me.lbl_TransientJunctionsScenario.Name = "lbl_TransientJunctionsScenario"
        Me.lbl_TransientJunctionsScenario.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lbl_TransientJunctionsScenario.Size = New System.Drawing.Size(222, 17)
        Me.lbl_TransientJunctionsScenario.TabIndex = 0
        Me.lbl_TransientJunctionsScenario.Text = "Current Only"
        '
        'tab_Profile
        '
        Me.tab_Profile.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.tab_Profile.Appearance.PageClient.Options.UseBackColor = True
        Me.tab_Profile.AutoScroll = True
        Me.tab_Profile.Controls.Add(Me.pnl_Profile)
        Me.tab_Profile.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.tab_Profile.Name = "tab_Profile"
        Me.tab_Profile.Padding = New System.Windows.Forms.Padding(5)
        Me.tab_Profile.Size = New System.Drawing.Size(451, 687)
        Me.tab_Profile.Tag = ""
        Me.tab_Profile.Text = "&Profile"
        '
        'pnl_Profile
        '
        Me.pnl_Profile.AutoSize = True
        Me.pnl_Profile.Controls.Add(Me.tvw_ProfileParameters)
        Me.pnl_Profile.Controls.Add(Me.tl_Profile)
        Me.pnl_Profile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Profile.Location = New System.Drawing.Point(5, 5)
        Me.pnl_Profile.Name = "pnl_Profile"
        Me.pnl_Profile.Padding = New System.Windows.Forms.Padding(3)
        Me.pnl_Profile.Size = New System.Drawing.Size(441, 385)
        Me.pnl_Profile.TabIndex = 0
        '
        'tvw_ProfileParameters
        '
        Me.tvw_ProfileParameters.AFTDefaultParameter = 2
        Me.tvw_ProfileParameters.AFTNeedsChecks = False
        Me.tvw_ProfileParameters.AFTShowDesignAlerts = True
        Me.tvw_ProfileParameters.AFTShowMaximum = True
        Me.tvw_ProfileParameters.AFTShowMinimum = True
        Me.tvw_ProfileParameters.AFTShowSteadyState = True
        Me.tvw_ProfileParameters.BackColor = System.Drawing.Color.DarkGray
        Me.tvw_ProfileParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.tvw_ProfileParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.6!)
        Me.tvw_ProfileParameters.Location = New System.Drawing.Point(3, 382)
        Me.tvw_ProfileParameters.MinimumSize = New System.Drawing.Size(295, 0)
        Me.tvw_ProfileParameters.Name = "tvw_ProfileParameters"
        Me.tvw_ProfileParameters.Size = New System.Drawing.Size(435, 0)
        Me.tvw_ProfileParameters.TabIndex = 1
        '
        'tl_Profile
        '
        Me.tl_Profile.RENVEVIACellHeight = 20
        Me.tl_Profile.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        Me.tl_Profile.RENVEVIAColorRight = System.Drawing.Color.White
        Me.tl_Profile.RENVEVIAControlborder = 1
        Me.tl_Profile.RENVEVIAControlPadding = 4
        Me.tl_Profile.RENVEVIAHeightAdjust = 1
        Me.tl_Profile.RENVEVIAPerformLayout = True
        Me.tl_Profile.BackColor = System.Drawing.Color.DarkGray
        Me.tl_Profile.ColumnCount = 2
        Me.tl_Profile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0!))
        Me.tl_Profile.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 279.0!))
        Me.tl_Profile.Controls.Add(Me.Label1, 1, 0)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfileParameterY2, 1, 8)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfilePipes, 0, 1)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfilePathType, 0, 0)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfilePipesDDRight, 1, 2)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileParameterY2, 0, 8)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileParameter, 0, 7)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfilePipes, 0, 2)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfileParameterY1, 1, 7)
        Me.tl_Profile.Controls.Add(Me.cmb_ProfilePathType, 1, 1)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileXUnits, 0, 4)
        Me.tl_Profile.Controls.Add(Me.cmb_ProfileXUnits, 1, 4)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileAnimate, 0, 5)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfileAnimate, 1, 5)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileAnimationTimeUnits, 0, 6)
        Me.tl_Profile.Controls.Add(Me.cmb_ProfileAnimationTimeUnits, 1, 6)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileMaxMin, 0, 9)
        Me.tl_Profile.Controls.Add(Me.cmb_ProfileMaxMin, 1, 9)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileSteadyState, 0, 10)
        Me.tl_Profile.Controls.Add(Me.chk_ProfileSteadyState, 1, 10)
        Me.tl_Profile.Controls.Add(Me.lbl_ProfileDesignAlert, 0, 11)
        Me.tl_Profile.Controls.Add(Me.chk_ProfileDesignAlerts, 1, 11)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfileScenarios, 0, 3)
        Me.tl_Profile.Controls.Add(Me.pnl_ProfileScenario, 1, 3)
        Me.tl_Profile.Dock = System.Windows.Forms.DockStyle.Top
        Me.tl_Profile.Location = New System.Drawing.Point(3, 3)
        Me.tl_Profile.Name = "tl_Profile"
        Me.tl_Profile.RowCount = 12
        Me.tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 131.0!))
        Me.tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
    End Sub
End Class
