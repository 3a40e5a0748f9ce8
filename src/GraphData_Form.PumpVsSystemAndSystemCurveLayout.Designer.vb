Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        pnl_PVSControlValves.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_PVSControlValves.MaximumSize = New System.Drawing.Size(0, 60)
        pnl_PVSControlValves.MinimumSize = New System.Drawing.Size(0, 60)
        pnl_PVSControlValves.Name = "pnl_PVSControlValves"
        pnl_PVSControlValves.Padding = New System.Windows.Forms.Padding(4)
        pnl_PVSControlValves.Size = New System.Drawing.Size(275, 60)
        pnl_PVSControlValves.TabIndex = 3
        '
        'chklst_PvSControlValves
        '
        chklst_PvSControlValves.BackColor = System.Drawing.SystemColors.Window
        chklst_PvSControlValves.BorderStyle = System.Windows.Forms.BorderStyle.None
        chklst_PvSControlValves.CheckOnClick = True
        chklst_PvSControlValves.Cursor = System.Windows.Forms.Cursors.Default
        chklst_PvSControlValves.ForeColor = System.Drawing.SystemColors.WindowText
        chklst_PvSControlValves.IntegralHeight = False
        chklst_PvSControlValves.Location = New System.Drawing.Point(4, 4)
        chklst_PvSControlValves.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chklst_PvSControlValves.Name = "chklst_PvSControlValves"
        chklst_PvSControlValves.RightToLeft = System.Windows.Forms.RightToLeft.No
        chklst_PvSControlValves.SelectedIndexLast = 0
        chklst_PvSControlValves.Size = New System.Drawing.Size(210, 52)
        chklst_PvSControlValves.TabIndex = 0
        '
        'lbl_PvSShowCompositeEfficiencyCurve
        '
        lbl_PvSShowCompositeEfficiencyCurve.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSShowCompositeEfficiencyCurve.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSShowCompositeEfficiencyCurve.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSShowCompositeEfficiencyCurve.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSShowCompositeEfficiencyCurve.Location = New System.Drawing.Point(1, 255)
        lbl_PvSShowCompositeEfficiencyCurve.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSShowCompositeEfficiencyCurve.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSShowCompositeEfficiencyCurve.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSShowCompositeEfficiencyCurve.Name = "lbl_PvSShowCompositeEfficiencyCurve"
        lbl_PvSShowCompositeEfficiencyCurve.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSShowCompositeEfficiencyCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSShowCompositeEfficiencyCurve.Size = New System.Drawing.Size(157, 21)
        lbl_PvSShowCompositeEfficiencyCurve.TabIndex = 16
        lbl_PvSShowCompositeEfficiencyCurve.Text = "Efficiency Curve:"
        lbl_PvSShowCompositeEfficiencyCurve.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PvSShowIndividualPumpCurves
        '
        lbl_PvSShowIndividualPumpCurves.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSShowIndividualPumpCurves.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSShowIndividualPumpCurves.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSShowIndividualPumpCurves.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSShowIndividualPumpCurves.Location = New System.Drawing.Point(1, 211)
        lbl_PvSShowIndividualPumpCurves.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSShowIndividualPumpCurves.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSShowIndividualPumpCurves.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSShowIndividualPumpCurves.Name = "lbl_PvSShowIndividualPumpCurves"
        lbl_PvSShowIndividualPumpCurves.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSShowIndividualPumpCurves.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSShowIndividualPumpCurves.Size = New System.Drawing.Size(157, 21)
        lbl_PvSShowIndividualPumpCurves.TabIndex = 12
        lbl_PvSShowIndividualPumpCurves.Text = "Individual Pump Curves:"
        lbl_PvSShowIndividualPumpCurves.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_PvSShowCompositeEfficiencyCurve
        '
        chk_PvSShowCompositeEfficiencyCurve.BackColor = System.Drawing.Color.White
        chk_PvSShowCompositeEfficiencyCurve.Cursor = System.Windows.Forms.Cursors.Default
        chk_PvSShowCompositeEfficiencyCurve.Dock = System.Windows.Forms.DockStyle.Fill
        chk_PvSShowCompositeEfficiencyCurve.ForeColor = System.Drawing.SystemColors.ControlText
        chk_PvSShowCompositeEfficiencyCurve.Location = New System.Drawing.Point(159, 255)
        chk_PvSShowCompositeEfficiencyCurve.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chk_PvSShowCompositeEfficiencyCurve.Name = "chk_PvSShowCompositeEfficiencyCurve"
        chk_PvSShowCompositeEfficiencyCurve.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_PvSShowCompositeEfficiencyCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_PvSShowCompositeEfficiencyCurve.Size = New System.Drawing.Size(275, 21)
        chk_PvSShowCompositeEfficiencyCurve.TabIndex = 17
        chk_PvSShowCompositeEfficiencyCurve.Text = "Show"
        chk_PvSShowCompositeEfficiencyCurve.UseVisualStyleBackColor = False
        '
        'lbl_PvSGenerationMethod
        '
        lbl_PvSGenerationMethod.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSGenerationMethod.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSGenerationMethod.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSGenerationMethod.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSGenerationMethod.Location = New System.Drawing.Point(1, 189)
        lbl_PvSGenerationMethod.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSGenerationMethod.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSGenerationMethod.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSGenerationMethod.Name = "lbl_PvSGenerationMethod"
        lbl_PvSGenerationMethod.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSGenerationMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSGenerationMethod.Size = New System.Drawing.Size(157, 21)
        lbl_PvSGenerationMethod.TabIndex = 10
        lbl_PvSGenerationMethod.Text = "Generation Method:"
        lbl_PvSGenerationMethod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PvSValveStateChanges
        '
        lbl_PvSValveStateChanges.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSValveStateChanges.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSValveStateChanges.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSValveStateChanges.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSValveStateChanges.Location = New System.Drawing.Point(1, 167)
        lbl_PvSValveStateChanges.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSValveStateChanges.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSValveStateChanges.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSValveStateChanges.Name = "lbl_PvSValveStateChanges"
        lbl_PvSValveStateChanges.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSValveStateChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSValveStateChanges.Size = New System.Drawing.Size(157, 21)
        lbl_PvSValveStateChanges.TabIndex = 8
        lbl_PvSValveStateChanges.Text = "Valve State Changes:"
        lbl_PvSValveStateChanges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_PvSValveStateChanges
        '
        chk_PvSValveStateChanges.BackColor = System.Drawing.Color.White
        chk_PvSValveStateChanges.Cursor = System.Windows.Forms.Cursors.Default
        chk_PvSValveStateChanges.Dock = System.Windows.Forms.DockStyle.Fill
        chk_PvSValveStateChanges.ForeColor = System.Drawing.SystemColors.ControlText
        chk_PvSValveStateChanges.Location = New System.Drawing.Point(159, 167)
        chk_PvSValveStateChanges.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chk_PvSValveStateChanges.Name = "chk_PvSValveStateChanges"
        chk_PvSValveStateChanges.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_PvSValveStateChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_PvSValveStateChanges.Size = New System.Drawing.Size(275, 21)
        chk_PvSValveStateChanges.TabIndex = 9
        chk_PvSValveStateChanges.Text = "Allow"
        chk_PvSValveStateChanges.UseVisualStyleBackColor = False
        '
        'pnl_PvSPumpsDDLeft
        '
        pnl_PvSPumpsDDLeft.BackColor = System.Drawing.SystemColors.Control
        pnl_PvSPumpsDDLeft.Controls.Add(pnl_PVSPumpsListCommands)
        pnl_PvSPumpsDDLeft.Controls.Add(lbl_PvSPumps)
        pnl_PvSPumpsDDLeft.Cursor = System.Windows.Forms.Cursors.Default
        pnl_PvSPumpsDDLeft.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PvSPumpsDDLeft.ForeColor = System.Drawing.SystemColors.ControlText
        pnl_PvSPumpsDDLeft.Location = New System.Drawing.Point(1, 1)
        pnl_PvSPumpsDDLeft.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        pnl_PvSPumpsDDLeft.MinimumSize = New System.Drawing.Size(21, 60)
        pnl_PvSPumpsDDLeft.Name = "pnl_PvSPumpsDDLeft"
        pnl_PvSPumpsDDLeft.Padding = New System.Windows.Forms.Padding(4)
        pnl_PvSPumpsDDLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        pnl_PvSPumpsDDLeft.Size = New System.Drawing.Size(157, 60)
        pnl_PvSPumpsDDLeft.TabIndex = 0
        '
        'pnl_PVSPumpsListCommands
        '
        pnl_PVSPumpsListCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        pnl_PVSPumpsListCommands.Controls.Add(btn_PvSSelectNonePumps)
        pnl_PVSPumpsListCommands.Controls.Add(btn_PvSSelectAllPumps)
        pnl_PVSPumpsListCommands.Location = New System.Drawing.Point(80, 29)
        pnl_PVSPumpsListCommands.Name = "pnl_PVSPumpsListCommands"
        pnl_PVSPumpsListCommands.Padding = New System.Windows.Forms.Padding(4)
        pnl_PVSPumpsListCommands.Size = New System.Drawing.Size(74, 28)
        pnl_PVSPumpsListCommands.TabIndex = 1
        '
        'btn_PvSSelectNonePumps
        '
        btn_PvSSelectNonePumps.BackColor = System.Drawing.SystemColors.Control
        btn_PvSSelectNonePumps.Cursor = System.Windows.Forms.Cursors.Default
        btn_PvSSelectNonePumps.Dock = System.Windows.Forms.DockStyle.Left
        btn_PvSSelectNonePumps.ForeColor = System.Drawing.SystemColors.ControlText
        btn_PvSSelectNonePumps.Location = New System.Drawing.Point(30, 4)
        btn_PvSSelectNonePumps.Name = "btn_PvSSelectNonePumps"
        btn_PvSSelectNonePumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_PvSSelectNonePumps.Size = New System.Drawing.Size(41, 20)
        btn_PvSSelectNonePumps.TabIndex = 1
        btn_PvSSelectNonePumps.Text = "None"
        ToolTip1.SetToolTip(btn_PvSSelectNonePumps, "Select None")
        btn_PvSSelectNonePumps.UseVisualStyleBackColor = False
        '
        'btn_PvSSelectAllPumps
        '
        btn_PvSSelectAllPumps.BackColor = System.Drawing.SystemColors.Control
        btn_PvSSelectAllPumps.Cursor = System.Windows.Forms.Cursors.Default
        btn_PvSSelectAllPumps.Dock = System.Windows.Forms.DockStyle.Left
        btn_PvSSelectAllPumps.ForeColor = System.Drawing.SystemColors.ControlText
        btn_PvSSelectAllPumps.Location = New System.Drawing.Point(4, 4)
        btn_PvSSelectAllPumps.Name = "btn_PvSSelectAllPumps"
        btn_PvSSelectAllPumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_PvSSelectAllPumps.Size = New System.Drawing.Size(26, 20)
        btn_PvSSelectAllPumps.TabIndex = 0
        btn_PvSSelectAllPumps.Text = "All"
        ToolTip1.SetToolTip(btn_PvSSelectAllPumps, "Select All")
        btn_PvSSelectAllPumps.UseVisualStyleBackColor = False
        '
        'lbl_PvSPumps
        '
        lbl_PvSPumps.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSPumps.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSPumps.Dock = System.Windows.Forms.DockStyle.Top
        lbl_PvSPumps.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSPumps.Location = New System.Drawing.Point(4, 4)
        lbl_PvSPumps.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSPumps.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_PvSPumps.Name = "lbl_PvSPumps"
        lbl_PvSPumps.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSPumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSPumps.Size = New System.Drawing.Size(149, 21)
        lbl_PvSPumps.TabIndex = 0
        lbl_PvSPumps.Text = "Pumps:"
        lbl_PvSPumps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_PvSPumpsDDRight
        '
        pnl_PvSPumpsDDRight.BackColor = System.Drawing.Color.White
        pnl_PvSPumpsDDRight.Controls.Add(chklst_PvSMultiplePumps)
        pnl_PvSPumpsDDRight.Controls.Add(lst_PvSSinglePumps)
        pnl_PvSPumpsDDRight.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PvSPumpsDDRight.Location = New System.Drawing.Point(159, 1)
        pnl_PvSPumpsDDRight.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_PvSPumpsDDRight.MaximumSize = New System.Drawing.Size(0, 60)
        pnl_PvSPumpsDDRight.MinimumSize = New System.Drawing.Size(0, 60)
        pnl_PvSPumpsDDRight.Name = "pnl_PvSPumpsDDRight"
        pnl_PvSPumpsDDRight.Padding = New System.Windows.Forms.Padding(4)
        pnl_PvSPumpsDDRight.Size = New System.Drawing.Size(275, 60)
        pnl_PvSPumpsDDRight.TabIndex = 1
        '
        'chklst_PvSMultiplePumps
        '
        chklst_PvSMultiplePumps.BackColor = System.Drawing.SystemColors.Window
        chklst_PvSMultiplePumps.BorderStyle = System.Windows.Forms.BorderStyle.None
        chklst_PvSMultiplePumps.CheckOnClick = True
        chklst_PvSMultiplePumps.Cursor = System.Windows.Forms.Cursors.Default
        chklst_PvSMultiplePumps.Dock = System.Windows.Forms.DockStyle.Fill
        chklst_PvSMultiplePumps.ForeColor = System.Drawing.SystemColors.WindowText
        chklst_PvSMultiplePumps.IntegralHeight = False
        chklst_PvSMultiplePumps.Location = New System.Drawing.Point(4, 4)
        chklst_PvSMultiplePumps.Name = "chklst_PvSMultiplePumps"
        chklst_PvSMultiplePumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        chklst_PvSMultiplePumps.SelectedIndexLast = 0
        chklst_PvSMultiplePumps.Size = New System.Drawing.Size(267, 52)
        chklst_PvSMultiplePumps.TabIndex = 0
        '
        'lst_PvSSinglePumps
        '
        lst_PvSSinglePumps.BackColor = System.Drawing.SystemColors.Window
        lst_PvSSinglePumps.BorderStyle = System.Windows.Forms.BorderStyle.None
        lst_PvSSinglePumps.Cursor = System.Windows.Forms.Cursors.Default
        lst_PvSSinglePumps.Dock = System.Windows.Forms.DockStyle.Fill
        lst_PvSSinglePumps.ForeColor = System.Drawing.SystemColors.WindowText
        lst_PvSSinglePumps.IntegralHeight = False
        lst_PvSSinglePumps.Location = New System.Drawing.Point(4, 4)
        lst_PvSSinglePumps.Name = "lst_PvSSinglePumps"
        lst_PvSSinglePumps.RightToLeft = System.Windows.Forms.RightToLeft.No
        lst_PvSSinglePumps.SelectedIndexLast = 0
        lst_PvSSinglePumps.Size = New System.Drawing.Size(267, 52)
        lst_PvSSinglePumps.TabIndex = 1
        '
        'cmb_PvSGenerationMethod
        '
        cmb_PvSGenerationMethod.BackColor = System.Drawing.Color.White
        cmb_PvSGenerationMethod.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_PvSGenerationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PvSGenerationMethod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_PvSGenerationMethod.FormattingEnabled = True
        cmb_PvSGenerationMethod.Location = New System.Drawing.Point(159, 189)
        cmb_PvSGenerationMethod.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_PvSGenerationMethod.Name = "cmb_PvSGenerationMethod"
        cmb_PvSGenerationMethod.Size = New System.Drawing.Size(275, 21)
        cmb_PvSGenerationMethod.TabIndex = 11
        '
        'pnl_PvSControlValvesDDLeft
        '
        pnl_PvSControlValvesDDLeft.BackColor = System.Drawing.SystemColors.Control
        pnl_PvSControlValvesDDLeft.Controls.Add(pnl_PVSControlValvesListCommands)
        pnl_PvSControlValvesDDLeft.Controls.Add(lbl_PVSNeglectPressure)
        pnl_PvSControlValvesDDLeft.Controls.Add(lbl_PvSControlValves)
        pnl_PvSControlValvesDDLeft.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PvSControlValvesDDLeft.Location = New System.Drawing.Point(1, 62)
        pnl_PvSControlValvesDDLeft.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        pnl_PvSControlValvesDDLeft.Name = "pnl_PvSControlValvesDDLeft"
        pnl_PvSControlValvesDDLeft.Padding = New System.Windows.Forms.Padding(4)
        pnl_PvSControlValvesDDLeft.Size = New System.Drawing.Size(157, 60)
        pnl_PvSControlValvesDDLeft.TabIndex = 2
        '
        'pnl_PVSControlValvesListCommands
        '
        pnl_PVSControlValvesListCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        pnl_PVSControlValvesListCommands.BackColor = System.Drawing.SystemColors.Control
        pnl_PVSControlValvesListCommands.Controls.Add(btn_PvSSelectNoneControlValves)
        pnl_PVSControlValvesListCommands.Controls.Add(btn_PvSSelectAllControlValves)
        pnl_PVSControlValvesListCommands.ForeColor = System.Drawing.SystemColors.WindowText
        pnl_PVSControlValvesListCommands.Location = New System.Drawing.Point(79, 28)
        pnl_PVSControlValvesListCommands.Margin = New System.Windows.Forms.Padding(0)
        pnl_PVSControlValvesListCommands.Name = "pnl_PVSControlValvesListCommands"
        pnl_PVSControlValvesListCommands.Padding = New System.Windows.Forms.Padding(4)
        pnl_PVSControlValvesListCommands.Size = New System.Drawing.Size(74, 28)
        pnl_PVSControlValvesListCommands.TabIndex = 2
        '
        'btn_PvSSelectNoneControlValves
        '
        btn_PvSSelectNoneControlValves.Cursor = System.Windows.Forms.Cursors.Default
        btn_PvSSelectNoneControlValves.Dock = System.Windows.Forms.DockStyle.Left
        btn_PvSSelectNoneControlValves.ForeColor = System.Drawing.SystemColors.ControlText
        btn_PvSSelectNoneControlValves.Location = New System.Drawing.Point(31, 4)
        btn_PvSSelectNoneControlValves.Name = "btn_PvSSelectNoneControlValves"
        btn_PvSSelectNoneControlValves.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_PvSSelectNoneControlValves.Size = New System.Drawing.Size(41, 20)
        btn_PvSSelectNoneControlValves.TabIndex = 1
        btn_PvSSelectNoneControlValves.Text = "None"
        ToolTip1.SetToolTip(btn_PvSSelectNoneControlValves, "Select None")
        btn_PvSSelectNoneControlValves.UseVisualStyleBackColor = False
        '
        'btn_PvSSelectAllControlValves
        '
        btn_PvSSelectAllControlValves.Cursor = System.Windows.Forms.Cursors.Default
        btn_PvSSelectAllControlValves.Dock = System.Windows.Forms.DockStyle.Left
        btn_PvSSelectAllControlValves.ForeColor = System.Drawing.SystemColors.ControlText
        btn_PvSSelectAllControlValves.Location = New System.Drawing.Point(4, 4)
        btn_PvSSelectAllControlValves.Name = "btn_PvSSelectAllControlValves"
        btn_PvSSelectAllControlValves.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_PvSSelectAllControlValves.Size = New System.Drawing.Size(27, 20)
        btn_PvSSelectAllControlValves.TabIndex = 0
        btn_PvSSelectAllControlValves.Text = "All"
        btn_PvSSelectAllControlValves.UseVisualStyleBackColor = False
        '
        'lbl_PVSNeglectPressure
        '
        lbl_PVSNeglectPressure.BackColor = System.Drawing.SystemColors.Control
        lbl_PVSNeglectPressure.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PVSNeglectPressure.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_PVSNeglectPressure.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PVSNeglectPressure.Location = New System.Drawing.Point(-1, 20)
        lbl_PVSNeglectPressure.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PVSNeglectPressure.MinimumSize = New System.Drawing.Size(21, 0)
        lbl_PVSNeglectPressure.Name = "lbl_PVSNeglectPressure"
        lbl_PVSNeglectPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PVSNeglectPressure.Size = New System.Drawing.Size(80, 41)
        lbl_PVSNeglectPressure.TabIndex = 1
        lbl_PVSNeglectPressure.Text = "(Neglect Pressure Drop for These Control Valves)"
        lbl_PVSNeglectPressure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_PvSControlValves
        '
        lbl_PvSControlValves.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSControlValves.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSControlValves.Dock = System.Windows.Forms.DockStyle.Top
        lbl_PvSControlValves.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSControlValves.Location = New System.Drawing.Point(4, 4)
        lbl_PvSControlValves.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSControlValves.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_PvSControlValves.Name = "lbl_PvSControlValves"
        lbl_PvSControlValves.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSControlValves.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSControlValves.Size = New System.Drawing.Size(149, 21)
        lbl_PvSControlValves.TabIndex = 0
        lbl_PvSControlValves.Text = "Exclude Control Valves:"
        lbl_PvSControlValves.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tl_PvSFlowRateUser
        '
        tl_PvSFlowRateUser.BackColor = System.Drawing.Color.White
        tl_PvSFlowRateUser.ColumnCount = 3
        tl_PvSFlowRateUser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        tl_PvSFlowRateUser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        tl_PvSFlowRateUser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        tl_PvSFlowRateUser.Controls.Add(lbl_PvSFlowStartUnits, 2, 0)
        tl_PvSFlowRateUser.Controls.Add(txt_PvSFlowEnd, 1, 0)
        tl_PvSFlowRateUser.Controls.Add(txt_PvSFlowStart, 0, 0)
        tl_PvSFlowRateUser.Dock = System.Windows.Forms.DockStyle.Fill
        tl_PvSFlowRateUser.Location = New System.Drawing.Point(159, 145)
        tl_PvSFlowRateUser.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        tl_PvSFlowRateUser.Name = "tl_PvSFlowRateUser"
        tl_PvSFlowRateUser.RowCount = 1
        tl_PvSFlowRateUser.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        tl_PvSFlowRateUser.Size = New System.Drawing.Size(275, 21)
        tl_PvSFlowRateUser.TabIndex = 7
        '
        'lbl_PvSFlowStartUnits
        '
        lbl_PvSFlowStartUnits.BackColor = System.Drawing.Color.White
        lbl_PvSFlowStartUnits.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSFlowStartUnits.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSFlowStartUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_PvSFlowStartUnits.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSFlowStartUnits.Location = New System.Drawing.Point(185, 0)
        lbl_PvSFlowStartUnits.Name = "lbl_PvSFlowStartUnits"
        lbl_PvSFlowStartUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSFlowStartUnits.Size = New System.Drawing.Size(87, 21)
        lbl_PvSFlowStartUnits.TabIndex = 2
        lbl_PvSFlowStartUnits.Text = "units"
        lbl_PvSFlowStartUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_PvSFlowEnd
        '
        txt_PvSFlowEnd.AcceptsReturn = True
        txt_PvSFlowEnd.BackColor = System.Drawing.SystemColors.Window
        txt_PvSFlowEnd.BorderStyle = System.Windows.Forms.BorderStyle.None
        txt_PvSFlowEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        txt_PvSFlowEnd.Dock = System.Windows.Forms.DockStyle.Fill
        txt_PvSFlowEnd.ForeColor = System.Drawing.SystemColors.WindowText
        txt_PvSFlowEnd.Location = New System.Drawing.Point(94, 3)
        txt_PvSFlowEnd.MaxLength = 0
        txt_PvSFlowEnd.Name = "txt_PvSFlowEnd"
        txt_PvSFlowEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        txt_PvSFlowEnd.Size = New System.Drawing.Size(85, 13)
        txt_PvSFlowEnd.TabIndex = 1
        '
        'txt_PvSFlowStart
        '
        txt_PvSFlowStart.AcceptsReturn = True
        txt_PvSFlowStart.BackColor = System.Drawing.SystemColors.Window
        txt_PvSFlowStart.BorderStyle = System.Windows.Forms.BorderStyle.None
        txt_PvSFlowStart.Cursor = System.Windows.Forms.Cursors.IBeam
        txt_PvSFlowStart.Dock = System.Windows.Forms.DockStyle.Fill
        txt_PvSFlowStart.ForeColor = System.Drawing.SystemColors.WindowText
        txt_PvSFlowStart.Location = New System.Drawing.Point(8, 3)
        txt_PvSFlowStart.Margin = New System.Windows.Forms.Padding(8, 3, 3, 3)
        txt_PvSFlowStart.MaxLength = 0
        txt_PvSFlowStart.Name = "txt_PvSFlowStart"
        txt_PvSFlowStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        txt_PvSFlowStart.Size = New System.Drawing.Size(80, 13)
        txt_PvSFlowStart.TabIndex = 0
        '
        'pnl_PvSFlowRange
        '
        pnl_PvSFlowRange.BackColor = System.Drawing.Color.White
        pnl_PvSFlowRange.Controls.Add(Panel4)
        pnl_PvSFlowRange.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PvSFlowRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_PvSFlowRange.ForeColor = System.Drawing.SystemColors.WindowText
        pnl_PvSFlowRange.Location = New System.Drawing.Point(159, 123)
        pnl_PvSFlowRange.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_PvSFlowRange.Name = "pnl_PvSFlowRange"
        pnl_PvSFlowRange.Padding = New System.Windows.Forms.Padding(4, 2, 2, 2)
        pnl_PvSFlowRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        pnl_PvSFlowRange.Size = New System.Drawing.Size(275, 21)
        pnl_PvSFlowRange.TabIndex = 5
        '
        'Panel4
        '
        Panel4.BackColor = System.Drawing.Color.White
        Panel4.Controls.Add(opt_PvSFlowRangeUser)
        Panel4.Controls.Add(opt_PvSFlowRangeAutomatic)
        Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Panel4.Location = New System.Drawing.Point(4, 2)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(269, 17)
        Panel4.TabIndex = 8
        '
        'opt_PvSFlowRangeUser
        '
        opt_PvSFlowRangeUser.BackColor = System.Drawing.Color.White
        opt_PvSFlowRangeUser.Cursor = System.Windows.Forms.Cursors.Default
        opt_PvSFlowRangeUser.Dock = System.Windows.Forms.DockStyle.Left
        opt_PvSFlowRangeUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        opt_PvSFlowRangeUser.ForeColor = System.Drawing.SystemColors.ControlText
        opt_PvSFlowRangeUser.Location = New System.Drawing.Point(54, 0)
        opt_PvSFlowRangeUser.Name = "opt_PvSFlowRangeUser"
        opt_PvSFlowRangeUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        opt_PvSFlowRangeUser.Size = New System.Drawing.Size(107, 17)
        opt_PvSFlowRangeUser.TabIndex = 1
        opt_PvSFlowRangeUser.TabStop = True
        opt_PvSFlowRangeUser.Tag = "1"
        opt_PvSFlowRangeUser.Text = "&User Specified"
        opt_PvSFlowRangeUser.UseVisualStyleBackColor = False
        '
        'opt_PvSFlowRangeAutomatic
        '
        opt_PvSFlowRangeAutomatic.BackColor = System.Drawing.Color.White
        opt_PvSFlowRangeAutomatic.Cursor = System.Windows.Forms.Cursors.Default
        opt_PvSFlowRangeAutomatic.Dock = System.Windows.Forms.DockStyle.Left
        opt_PvSFlowRangeAutomatic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        opt_PvSFlowRangeAutomatic.ForeColor = System.Drawing.SystemColors.ControlText
        opt_PvSFlowRangeAutomatic.Location = New System.Drawing.Point(0, 0)
        opt_PvSFlowRangeAutomatic.Name = "opt_PvSFlowRangeAutomatic"
        opt_PvSFlowRangeAutomatic.RightToLeft = System.Windows.Forms.RightToLeft.No
        opt_PvSFlowRangeAutomatic.Size = New System.Drawing.Size(54, 17)
        opt_PvSFlowRangeAutomatic.TabIndex = 0
        opt_PvSFlowRangeAutomatic.TabStop = True
        opt_PvSFlowRangeAutomatic.Tag = "0"
        opt_PvSFlowRangeAutomatic.Text = "Auto"
        opt_PvSFlowRangeAutomatic.UseVisualStyleBackColor = False
        '
        'lbl_PvSFlowRateUser
        '
        lbl_PvSFlowRateUser.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSFlowRateUser.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSFlowRateUser.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSFlowRateUser.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSFlowRateUser.Location = New System.Drawing.Point(1, 145)
        lbl_PvSFlowRateUser.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSFlowRateUser.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSFlowRateUser.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSFlowRateUser.Name = "lbl_PvSFlowRateUser"
        lbl_PvSFlowRateUser.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSFlowRateUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSFlowRateUser.Size = New System.Drawing.Size(157, 21)
        lbl_PvSFlowRateUser.TabIndex = 6
        lbl_PvSFlowRateUser.Text = "User Range:"
        lbl_PvSFlowRateUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PvSFlowRange
        '
        lbl_PvSFlowRange.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSFlowRange.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSFlowRange.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSFlowRange.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSFlowRange.Location = New System.Drawing.Point(1, 123)
        lbl_PvSFlowRange.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSFlowRange.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSFlowRange.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSFlowRange.Name = "lbl_PvSFlowRange"
        lbl_PvSFlowRange.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSFlowRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSFlowRange.Size = New System.Drawing.Size(157, 21)
        lbl_PvSFlowRange.TabIndex = 4
        lbl_PvSFlowRange.Text = "Flow Rate Range:"
        lbl_PvSFlowRange.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_PvSDataPoints
        '
        lbl_PvSDataPoints.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSDataPoints.Cursor = System.Windows.Forms.Cursors.Default
        lbl_PvSDataPoints.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSDataPoints.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_PvSDataPoints.Location = New System.Drawing.Point(1, 299)
        lbl_PvSDataPoints.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        lbl_PvSDataPoints.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSDataPoints.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSDataPoints.Name = "lbl_PvSDataPoints"
        lbl_PvSDataPoints.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSDataPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_PvSDataPoints.Size = New System.Drawing.Size(157, 21)
        lbl_PvSDataPoints.TabIndex = 18
        lbl_PvSDataPoints.Text = "Data Points Per C&urve:"
        lbl_PvSDataPoints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_PVSPORAORChecks
        '
        pnl_PVSPORAORChecks.Controls.Add(chk_PVSAOR)
        pnl_PVSPORAORChecks.Controls.Add(chk_PVSPOR)
        pnl_PVSPORAORChecks.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PVSPORAORChecks.Location = New System.Drawing.Point(159, 277)
        pnl_PVSPORAORChecks.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_PVSPORAORChecks.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_PVSPORAORChecks.Name = "pnl_PVSPORAORChecks"
        pnl_PVSPORAORChecks.Size = New System.Drawing.Size(275, 21)
        pnl_PVSPORAORChecks.TabIndex = 21
        '
        'chk_PVSAOR
        '
        chk_PVSAOR.BackColor = System.Drawing.Color.White
        chk_PVSAOR.Cursor = System.Windows.Forms.Cursors.Default
        chk_PVSAOR.Dock = System.Windows.Forms.DockStyle.Fill
        chk_PVSAOR.ForeColor = System.Drawing.SystemColors.ControlText
        chk_PVSAOR.Location = New System.Drawing.Point(87, 0)
        chk_PVSAOR.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chk_PVSAOR.Name = "chk_PVSAOR"
        chk_PVSAOR.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_PVSAOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_PVSAOR.Size = New System.Drawing.Size(188, 21)
        chk_PVSAOR.TabIndex = 19
        chk_PVSAOR.Text = "Show AOR"
        chk_PVSAOR.UseVisualStyleBackColor = False
        '
        'chk_PVSPOR
        '
        chk_PVSPOR.BackColor = System.Drawing.Color.White
        chk_PVSPOR.Cursor = System.Windows.Forms.Cursors.Default
        chk_PVSPOR.Dock = System.Windows.Forms.DockStyle.Left
        chk_PVSPOR.ForeColor = System.Drawing.SystemColors.ControlText
        chk_PVSPOR.Location = New System.Drawing.Point(0, 0)
        chk_PVSPOR.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chk_PVSPOR.Name = "chk_PVSPOR"
        chk_PVSPOR.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_PVSPOR.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_PVSPOR.Size = New System.Drawing.Size(87, 21)
        chk_PVSPOR.TabIndex = 18
        chk_PVSPOR.Text = "Show POR"
        chk_PVSPOR.UseVisualStyleBackColor = False
        '
        'tvw_PVSMultiPump
        '
        tvw_PVSMultiPump.BackColor = System.Drawing.Color.DarkGray
        tvw_PVSMultiPump.Dock = System.Windows.Forms.DockStyle.Top
        tvw_PVSMultiPump.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.38412!)
        tvw_PVSMultiPump.Location = New System.Drawing.Point(3, 70)
        tvw_PVSMultiPump.Name = "tvw_PVSMultiPump"
        tvw_PVSMultiPump.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        tvw_PVSMultiPump.Size = New System.Drawing.Size(435, 0)
        tvw_PVSMultiPump.TabIndex = 2
        '
        'tl_PVSTop
        '
        tl_PVSTop.RENVEVIACellHeight = 20
        tl_PVSTop.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        tl_PVSTop.RENVEVIAColorRight = System.Drawing.Color.White
        tl_PVSTop.RENVEVIAControlborder = 1
        tl_PVSTop.RENVEVIAControlPadding = 4
        tl_PVSTop.RENVEVIAHeightAdjust = 0
        tl_PVSTop.RENVEVIAPerformLayout = True
        tl_PVSTop.BackColor = System.Drawing.Color.DarkGray
        tl_PVSTop.ColumnCount = 2
        tl_PVSTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 158.0!))
        tl_PVSTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 277.0!))
        tl_PVSTop.Controls.Add(pnl_PvSXUnits, 1, 1)
        tl_PVSTop.Controls.Add(pnl_PvSYUnits, 1, 2)
        tl_PVSTop.Controls.Add(lbl_PvSFlowType, 0, 1)
        tl_PVSTop.Controls.Add(lbl_PvSPressureType, 0, 2)
        tl_PVSTop.Controls.Add(cmb_PvSCurveType, 1, 0)
        tl_PVSTop.Controls.Add(lbl_PVSCurveType, 0, 0)
        tl_PVSTop.Dock = System.Windows.Forms.DockStyle.Top
        tl_PVSTop.Location = New System.Drawing.Point(3, 3)
        tl_PVSTop.Name = "tl_PVSTop"
        tl_PVSTop.RowCount = 3
        tl_PVSTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_PVSTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_PVSTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_PVSTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tl_PVSTop.Size = New System.Drawing.Size(435, 67)
        tl_PVSTop.TabIndex = 1
        '
        'pnl_PvSXUnits
        '
        pnl_PvSXUnits.Controls.Add(cmb_PvSXUnits)
        pnl_PvSXUnits.Controls.Add(cmb_PVSFlowType)
        pnl_PvSXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PvSXUnits.Location = New System.Drawing.Point(159, 23)
        pnl_PvSXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_PvSXUnits.MinimumSize = New System.Drawing.Size(0, 21)
        pnl_PvSXUnits.Name = "pnl_PvSXUnits"
        pnl_PvSXUnits.Size = New System.Drawing.Size(275, 21)
        pnl_PvSXUnits.TabIndex = 34
        '
        'cmb_PvSXUnits
        '
        cmb_PvSXUnits.BackColor = System.Drawing.Color.White
        cmb_PvSXUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_PvSXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_PvSXUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PvSXUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_PvSXUnits.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_PvSXUnits.Location = New System.Drawing.Point(92, 0)
        cmb_PvSXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_PvSXUnits.Name = "cmb_PvSXUnits"
        cmb_PvSXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_PvSXUnits.Size = New System.Drawing.Size(183, 21)
        cmb_PvSXUnits.TabIndex = 1
        '
        'cmb_PVSFlowType
        '
        cmb_PVSFlowType.BackColor = System.Drawing.Color.White
        cmb_PVSFlowType.Dock = System.Windows.Forms.DockStyle.Left
        cmb_PVSFlowType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PVSFlowType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_PVSFlowType.FormattingEnabled = True
        cmb_PVSFlowType.Location = New System.Drawing.Point(0, 0)
        cmb_PVSFlowType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_PVSFlowType.Name = "cmb_PVSFlowType"
        cmb_PVSFlowType.Size = New System.Drawing.Size(92, 21)
        cmb_PVSFlowType.TabIndex = 0
        '
        'pnl_PvSYUnits
        '
        pnl_PvSYUnits.Controls.Add(cmb_PvSYUnits)
        pnl_PvSYUnits.Controls.Add(cmb_PvSPressureType)
        pnl_PvSYUnits.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_PvSYUnits.Location = New System.Drawing.Point(159, 45)
        pnl_PvSYUnits.Margin = New System.Windows.Forms.Padding(1)
        pnl_PvSYUnits.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_PvSYUnits.MinimumSize = New System.Drawing.Size(0, 21)
        pnl_PvSYUnits.Name = "pnl_PvSYUnits"
        pnl_PvSYUnits.Size = New System.Drawing.Size(275, 21)
        pnl_PvSYUnits.TabIndex = 35
        '
        'cmb_PvSYUnits
        '
        cmb_PvSYUnits.BackColor = System.Drawing.Color.White
        cmb_PvSYUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_PvSYUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_PvSYUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PvSYUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_PvSYUnits.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_PvSYUnits.Location = New System.Drawing.Point(92, 0)
        cmb_PvSYUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_PvSYUnits.Name = "cmb_PvSYUnits"
        cmb_PvSYUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_PvSYUnits.Size = New System.Drawing.Size(183, 21)
        cmb_PvSYUnits.TabIndex = 1
        '
        'cmb_PvSPressureType
        '
        cmb_PvSPressureType.BackColor = System.Drawing.Color.White
        cmb_PvSPressureType.Dock = System.Windows.Forms.DockStyle.Left
        cmb_PvSPressureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PvSPressureType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_PvSPressureType.FormattingEnabled = True
        cmb_PvSPressureType.Items.AddRange(New Object() {"Head", "Pressure"})
        cmb_PvSPressureType.Location = New System.Drawing.Point(0, 0)
        cmb_PvSPressureType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_PvSPressureType.Name = "cmb_PvSPressureType"
        cmb_PvSPressureType.Size = New System.Drawing.Size(92, 21)
        cmb_PvSPressureType.TabIndex = 0
        '
        'lbl_PvSFlowType
        '
        lbl_PvSFlowType.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSFlowType.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSFlowType.Location = New System.Drawing.Point(1, 23)
        lbl_PvSFlowType.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PvSFlowType.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSFlowType.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSFlowType.Name = "lbl_PvSFlowType"
        lbl_PvSFlowType.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSFlowType.Size = New System.Drawing.Size(157, 21)
        lbl_PvSFlowType.TabIndex = 2
        lbl_PvSFlowType.Text = "Flow Type:"
        lbl_PvSFlowType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PvSPressureType
        '
        lbl_PvSPressureType.BackColor = System.Drawing.SystemColors.Control
        lbl_PvSPressureType.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PvSPressureType.Location = New System.Drawing.Point(1, 45)
        lbl_PvSPressureType.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        lbl_PvSPressureType.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PvSPressureType.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PvSPressureType.Name = "lbl_PvSPressureType"
        lbl_PvSPressureType.Padding = New System.Windows.Forms.Padding(4)
        lbl_PvSPressureType.Size = New System.Drawing.Size(157, 21)
        lbl_PvSPressureType.TabIndex = 3
        lbl_PvSPressureType.Text = "Pressure or Head:"
        lbl_PvSPressureType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_PvSCurveType
        '
        cmb_PvSCurveType.BackColor = System.Drawing.SystemColors.Window
        cmb_PvSCurveType.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_PvSCurveType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_PvSCurveType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_PvSCurveType.FormattingEnabled = True
        cmb_PvSCurveType.Location = New System.Drawing.Point(159, 1)
        cmb_PvSCurveType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_PvSCurveType.Name = "cmb_PvSCurveType"
        cmb_PvSCurveType.Size = New System.Drawing.Size(275, 21)
        cmb_PvSCurveType.TabIndex = 1
        '
        'lbl_PVSCurveType
        '
        lbl_PVSCurveType.BackColor = System.Drawing.SystemColors.Control
        lbl_PVSCurveType.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_PVSCurveType.Location = New System.Drawing.Point(1, 1)
        lbl_PVSCurveType.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_PVSCurveType.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_PVSCurveType.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_PVSCurveType.Name = "lbl_PVSCurveType"
        lbl_PVSCurveType.Padding = New System.Windows.Forms.Padding(4)
        lbl_PVSCurveType.Size = New System.Drawing.Size(157, 21)
        lbl_PVSCurveType.TabIndex = 0
        lbl_PVSCurveType.Text = "Curve Type:"
        lbl_PVSCurveType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tab_SystemCurve
        '
        tab_SystemCurve.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Window
        tab_SystemCurve.Appearance.PageClient.Options.UseBackColor = True
        tab_SystemCurve.AutoScroll = True
        tab_SystemCurve.Controls.Add(pnl_SystemCurve)
        tab_SystemCurve.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        tab_SystemCurve.Name = "tab_SystemCurve"
        tab_SystemCurve.Padding = New System.Windows.Forms.Padding(5)
        tab_SystemCurve.Size = New System.Drawing.Size(451, 687)
        tab_SystemCurve.Text = "&System Curve"
        '
        'pnl_SystemCurve
        '
        pnl_SystemCurve.AutoSize = True
        pnl_SystemCurve.Controls.Add(tl_System)
        pnl_SystemCurve.Dock = System.Windows.Forms.DockStyle.Top
        pnl_SystemCurve.Location = New System.Drawing.Point(5, 5)
        pnl_SystemCurve.Name = "pnl_SystemCurve"
        pnl_SystemCurve.Padding = New System.Windows.Forms.Padding(3)
        pnl_SystemCurve.Size = New System.Drawing.Size(441, 186)
        pnl_SystemCurve.TabIndex = 0
        '
        'tl_System
        '
        tl_System.RENVEVIACellHeight = 20
        tl_System.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        tl_System.RENVEVIAColorRight = System.Drawing.Color.White
        tl_System.RENVEVIAControlborder = 1
        tl_System.RENVEVIAControlPadding = 4
        tl_System.RENVEVIAHeightAdjust = 1
        tl_System.RENVEVIAPerformLayout = True
        tl_System.BackColor = System.Drawing.Color.DarkGray
        tl_System.ColumnCount = 2
        tl_System.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        tl_System.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        tl_System.Controls.Add(pnl_SystemFlowRate, 1, 4)
        tl_System.Controls.Add(chk_SystemValveStateChanges, 1, 6)
        tl_System.Controls.Add(cmb_SystemDataPoints, 1, 7)
        tl_System.Controls.Add(lbl_SystemDataPoints, 0, 7)
        tl_System.Controls.Add(lbl_SystemValveStateChanges, 0, 6)
        tl_System.Controls.Add(lbl_SystemJunctions, 0, 5)
        tl_System.Controls.Add(lbl_SystemFlowRate, 0, 4)
        tl_System.Controls.Add(lbl_SystemPressureType, 0, 2)
        tl_System.Controls.Add(lbl_SystemFlowType, 0, 1)
        tl_System.Controls.Add(lbl_SystemSearchMethod, 0, 3)
        tl_System.Controls.Add(cmb_SystemSearchMethod, 1, 3)
        tl_System.Controls.Add(cmb_SystemJunctions, 1, 5)
        tl_System.Controls.Add(Panel8, 1, 1)
        tl_System.Controls.Add(Panel10, 1, 2)
        tl_System.Controls.Add(Label3, 0, 0)
        tl_System.Dock = System.Windows.Forms.DockStyle.Top
        tl_System.Location = New System.Drawing.Point(3, 3)
        tl_System.Name = "tl_System"
        tl_System.RowCount = 10
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tl_System.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tl_System.Size = New System.Drawing.Size(435, 180)
        tl_System.TabIndex = 14
        '
        'pnl_SystemFlowRate
        '
        pnl_SystemFlowRate.BackColor = System.Drawing.Color.White
        pnl_SystemFlowRate.Controls.Add(LBL_SystemFlowUnits)
        pnl_SystemFlowRate.Controls.Add(txt_SystemFlowEnd)
        pnl_SystemFlowRate.Controls.Add(txt_SystemFlowStart)
        pnl_SystemFlowRate.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_SystemFlowRate.Location = New System.Drawing.Point(161, 89)
        pnl_SystemFlowRate.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_SystemFlowRate.Name = "pnl_SystemFlowRate"
        pnl_SystemFlowRate.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        pnl_SystemFlowRate.Size = New System.Drawing.Size(273, 24)
        pnl_SystemFlowRate.TabIndex = 7
        '
        'LBL_SystemFlowUnits
        '
        LBL_SystemFlowUnits.Cursor = System.Windows.Forms.Cursors.Default
        LBL_SystemFlowUnits.Dock = System.Windows.Forms.DockStyle.Left
        LBL_SystemFlowUnits.ForeColor = System.Drawing.SystemColors.ControlText
        LBL_SystemFlowUnits.Location = New System.Drawing.Point(150, 2)
        LBL_SystemFlowUnits.Name = "LBL_SystemFlowUnits"
        LBL_SystemFlowUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        LBL_SystemFlowUnits.Size = New System.Drawing.Size(142, 22)
        LBL_SystemFlowUnits.TabIndex = 2
        LBL_SystemFlowUnits.Text = "Units"
        LBL_SystemFlowUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SystemFlowEnd
        '
        txt_SystemFlowEnd.AcceptsReturn = True
        txt_SystemFlowEnd.BackColor = System.Drawing.SystemColors.Window
        txt_SystemFlowEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        txt_SystemFlowEnd.Dock = System.Windows.Forms.DockStyle.Left
        txt_SystemFlowEnd.ForeColor = System.Drawing.SystemColors.WindowText
        txt_SystemFlowEnd.Location = New System.Drawing.Point(76, 2)
        txt_SystemFlowEnd.MaxLength = 0
        txt_SystemFlowEnd.Name = "txt_SystemFlowEnd"
        txt_SystemFlowEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        txt_SystemFlowEnd.Size = New System.Drawing.Size(74, 20)
        txt_SystemFlowEnd.TabIndex = 1
        '
        'txt_SystemFlowStart
        '
        txt_SystemFlowStart.AcceptsReturn = True
        txt_SystemFlowStart.BackColor = System.Drawing.SystemColors.Window
        txt_SystemFlowStart.Cursor = System.Windows.Forms.Cursors.IBeam
        txt_SystemFlowStart.Dock = System.Windows.Forms.DockStyle.Left
        txt_SystemFlowStart.ForeColor = System.Drawing.SystemColors.WindowText
        txt_SystemFlowStart.Location = New System.Drawing.Point(0, 2)
        txt_SystemFlowStart.MaxLength = 0
        txt_SystemFlowStart.Name = "txt_SystemFlowStart"
        txt_SystemFlowStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        txt_SystemFlowStart.Size = New System.Drawing.Size(76, 20)
        txt_SystemFlowStart.TabIndex = 0
        '
        'chk_SystemValveStateChanges
        '
        chk_SystemValveStateChanges.BackColor = System.Drawing.Color.White
        chk_SystemValveStateChanges.Cursor = System.Windows.Forms.Cursors.Default
        chk_SystemValveStateChanges.Dock = System.Windows.Forms.DockStyle.Fill
        chk_SystemValveStateChanges.ForeColor = System.Drawing.SystemColors.ControlText
        chk_SystemValveStateChanges.Location = New System.Drawing.Point(161, 136)
        chk_SystemValveStateChanges.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chk_SystemValveStateChanges.MaximumSize = New System.Drawing.Size(0, 21)
        chk_SystemValveStateChanges.Name = "chk_SystemValveStateChanges"
        chk_SystemValveStateChanges.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_SystemValveStateChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_SystemValveStateChanges.Size = New System.Drawing.Size(273, 21)
        chk_SystemValveStateChanges.TabIndex = 9
        chk_SystemValveStateChanges.Text = "Allow"
        chk_SystemValveStateChanges.UseVisualStyleBackColor = False
        '
        'cmb_SystemDataPoints
        '
        cmb_SystemDataPoints.BackColor = System.Drawing.SystemColors.Window
        cmb_SystemDataPoints.Cursor = System.Windows.Forms.Cursors.Default
        cmb_SystemDataPoints.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_SystemDataPoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_SystemDataPoints.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_SystemDataPoints.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_SystemDataPoints.Location = New System.Drawing.Point(161, 158)
        cmb_SystemDataPoints.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_SystemDataPoints.Name = "cmb_SystemDataPoints"
        cmb_SystemDataPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_SystemDataPoints.Size = New System.Drawing.Size(273, 21)
        cmb_SystemDataPoints.TabIndex = 11
        '
        'lbl_SystemDataPoints
        '
        lbl_SystemDataPoints.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemDataPoints.Cursor = System.Windows.Forms.Cursors.Default
        lbl_SystemDataPoints.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemDataPoints.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_SystemDataPoints.Location = New System.Drawing.Point(1, 158)
        lbl_SystemDataPoints.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemDataPoints.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemDataPoints.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_SystemDataPoints.Name = "lbl_SystemDataPoints"
        lbl_SystemDataPoints.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemDataPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_SystemDataPoints.Size = New System.Drawing.Size(159, 21)
        lbl_SystemDataPoints.TabIndex = 10
        lbl_SystemDataPoints.Text = "Data Points Per C&urve:"
        lbl_SystemDataPoints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SystemValveStateChanges
        '
        lbl_SystemValveStateChanges.BackColor = System.Drawing.SystemColors.Control
        lbl_SystemValveStateChanges.Cursor = System.Windows.Forms.Cursors.Default
        lbl_SystemValveStateChanges.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_SystemValveStateChanges.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_SystemValveStateChanges.Location = New System.Drawing.Point(1, 136)
        lbl_SystemValveStateChanges.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_SystemValveStateChanges.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_SystemValveStateChanges.MinimumSize = New System.Drawing.Size(21, 21)
        lbl_SystemValveStateChanges.Name = "lbl_SystemValveStateChanges"
        lbl_SystemValveStateChanges.Padding = New System.Windows.Forms.Padding(4)
        lbl_SystemValveStateChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_SystemValveStateChanges.Size = New System.Drawing.Size(159, 21)
        lbl_SystemValveStateChanges.TabIndex = 8
        lbl_SystemValveStateChanges.Text = "Valve State Changes:"
    End Sub

End Class
