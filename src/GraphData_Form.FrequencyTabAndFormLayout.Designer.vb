Partial Class GraphData_Form
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponentPart9()
    Me.AftTableLayout4.Controls.Add(Me.pnl_PFAPipeStationSelected, 1, 1)
    Me.AftTableLayout4.Controls.Add(Me.lbl_PFAPressureUnits, 0, 4)
    Me.AftTableLayout4.Controls.Add(Me.lbl_PFAPipeStationExisting, 0, 1)
    Me.AftTableLayout4.Controls.Add(Me.cmb_PFASelectType, 1, 0)
    Me.AftTableLayout4.Controls.Add(Me.pnl_PFAPipeStationSelect, 0, 3)
    Me.AftTableLayout4.Controls.Add(Me.pnl_PFAPipeStationSelectedList, 1, 3)
    Me.AftTableLayout4.Controls.Add(Me.lbl_PFAFlowUnits, 0, 5)
    Me.AftTableLayout4.Controls.Add(Me.pnl_PFASelectedForces, 1, 2)
    Me.AftTableLayout4.Dock = System.Windows.Forms.DockStyle.Top
    Me.AftTableLayout4.Location = New System.Drawing.Point(3, 3)
    Me.AftTableLayout4.Name = "AftTableLayout4"
    Me.AftTableLayout4.RowCount = 6
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 111.0!))
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 151.0!))
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
    Me.AftTableLayout4.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.AftTableLayout4.Size = New System.Drawing.Size(435, 352)
    Me.AftTableLayout4.TabIndex = 3
    '
    'pnl_PFAForces
    '
    Me.pnl_PFAForces.BackColor = System.Drawing.SystemColors.Control
    Me.pnl_PFAForces.Controls.Add(Me.Panel1)
    Me.pnl_PFAForces.Controls.Add(Me.Panel13)
    Me.pnl_PFAForces.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnl_PFAForces.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_PFAForces.ForeColor = System.Drawing.SystemColors.ControlText
    Me.pnl_PFAForces.Location = New System.Drawing.Point(1, 45)
    Me.pnl_PFAForces.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
    Me.pnl_PFAForces.MaximumSize = New System.Drawing.Size(0, 110)
    Me.pnl_PFAForces.MinimumSize = New System.Drawing.Size(21, 110)
    Me.pnl_PFAForces.Name = "pnl_PFAForces"
    Me.pnl_PFAForces.Padding = New System.Windows.Forms.Padding(4)
    Me.pnl_PFAForces.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.pnl_PFAForces.Size = New System.Drawing.Size(202, 110)
    Me.pnl_PFAForces.TabIndex = 267
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(4, 105)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(194, 1)
    Me.Panel1.TabIndex = 1
    '
    'Panel13
    '
    Me.Panel13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Panel13.Controls.Add(Me.btn_PFADetailsForces)
    Me.Panel13.Controls.Add(Me.btn_PFAInvertForces)
    Me.Panel13.Controls.Add(Me.btn_PFANoForces)
    Me.Panel13.Controls.Add(Me.btn_PFAAllForces)
    Me.Panel13.Location = New System.Drawing.Point(146, 2)
    Me.Panel13.Name = "Panel13"
    Me.Panel13.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
    Me.Panel13.Size = New System.Drawing.Size(53, 101)
    Me.Panel13.TabIndex = 0
    '
    'btn_PFADetailsForces
    '
    Me.btn_PFADetailsForces.AutoSize = True
    Me.btn_PFADetailsForces.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFADetailsForces.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.btn_PFADetailsForces.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFADetailsForces.Location = New System.Drawing.Point(0, 74)
    Me.btn_PFADetailsForces.Name = "btn_PFADetailsForces"
    Me.btn_PFADetailsForces.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFADetailsForces.Size = New System.Drawing.Size(53, 27)
    Me.btn_PFADetailsForces.TabIndex = 3
    Me.btn_PFADetailsForces.Text = "Details"
    Me.ToolTip1.SetToolTip(Me.btn_PFADetailsForces, "Show Forces Grid")
    Me.btn_PFADetailsForces.UseVisualStyleBackColor = False
    '
    'btn_PFAInvertForces
    '
    Me.btn_PFAInvertForces.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFAInvertForces.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFAInvertForces.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFAInvertForces.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFAInvertForces.Location = New System.Drawing.Point(0, 46)
    Me.btn_PFAInvertForces.Name = "btn_PFAInvertForces"
    Me.btn_PFAInvertForces.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFAInvertForces.Size = New System.Drawing.Size(53, 23)
    Me.btn_PFAInvertForces.TabIndex = 2
    Me.btn_PFAInvertForces.Text = "Invert"
    Me.btn_PFAInvertForces.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.btn_PFAInvertForces, "Invert Selection")
    Me.btn_PFAInvertForces.UseVisualStyleBackColor = False
    '
    'btn_PFANoForces
    '
    Me.btn_PFANoForces.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFANoForces.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFANoForces.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFANoForces.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFANoForces.Location = New System.Drawing.Point(0, 25)
    Me.btn_PFANoForces.Name = "btn_PFANoForces"
    Me.btn_PFANoForces.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFANoForces.Size = New System.Drawing.Size(53, 21)
    Me.btn_PFANoForces.TabIndex = 1
    Me.btn_PFANoForces.Text = "&None"
    Me.btn_PFANoForces.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.btn_PFANoForces, "Select None")
    Me.btn_PFANoForces.UseVisualStyleBackColor = False
    '
    'btn_PFAAllForces
    '
    Me.btn_PFAAllForces.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFAAllForces.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFAAllForces.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFAAllForces.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFAAllForces.Location = New System.Drawing.Point(0, 4)
    Me.btn_PFAAllForces.Name = "btn_PFAAllForces"
    Me.btn_PFAAllForces.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFAAllForces.Size = New System.Drawing.Size(53, 21)
    Me.btn_PFAAllForces.TabIndex = 0
    Me.btn_PFAAllForces.Text = "&All"
    Me.btn_PFAAllForces.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.btn_PFAAllForces, "Select All")
    Me.btn_PFAAllForces.UseVisualStyleBackColor = False
    '
    'cmb_PFAFlowUnits
    '
    Me.cmb_PFAFlowUnits.BackColor = System.Drawing.SystemColors.Window
    Me.cmb_PFAFlowUnits.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmb_PFAFlowUnits.Dock = System.Windows.Forms.DockStyle.Fill
    Me.cmb_PFAFlowUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_PFAFlowUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmb_PFAFlowUnits.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmb_PFAFlowUnits.Location = New System.Drawing.Point(204, 329)
    Me.cmb_PFAFlowUnits.Margin = New System.Windows.Forms.Padding(1)
    Me.cmb_PFAFlowUnits.Name = "cmb_PFAFlowUnits"
    Me.cmb_PFAFlowUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmb_PFAFlowUnits.Size = New System.Drawing.Size(230, 21)
    Me.cmb_PFAFlowUnits.TabIndex = 8
    '
    'cmb_PFAPressureUnits
    '
    Me.cmb_PFAPressureUnits.BackColor = System.Drawing.SystemColors.Window
    Me.cmb_PFAPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmb_PFAPressureUnits.Dock = System.Windows.Forms.DockStyle.Fill
    Me.cmb_PFAPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_PFAPressureUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmb_PFAPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cmb_PFAPressureUnits.Location = New System.Drawing.Point(204, 307)
    Me.cmb_PFAPressureUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.cmb_PFAPressureUnits.Name = "cmb_PFAPressureUnits"
    Me.cmb_PFAPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmb_PFAPressureUnits.Size = New System.Drawing.Size(230, 21)
    Me.cmb_PFAPressureUnits.TabIndex = 6
    '
    'lbl_PFAPipeStationSelect
    '
    Me.lbl_PFAPipeStationSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
    Me.lbl_PFAPipeStationSelect.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_PFAPipeStationSelect.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lbl_PFAPipeStationSelect.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_PFAPipeStationSelect.Location = New System.Drawing.Point(1, 1)
    Me.lbl_PFAPipeStationSelect.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
    Me.lbl_PFAPipeStationSelect.MaximumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAPipeStationSelect.MinimumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAPipeStationSelect.Name = "lbl_PFAPipeStationSelect"
    Me.lbl_PFAPipeStationSelect.Padding = New System.Windows.Forms.Padding(4)
    Me.lbl_PFAPipeStationSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_PFAPipeStationSelect.Size = New System.Drawing.Size(202, 21)
    Me.lbl_PFAPipeStationSelect.TabIndex = 0
    Me.lbl_PFAPipeStationSelect.Text = "Select Pipe Stations:"
    '
    'pnl_PFAPipeStationSelected
    '
    Me.pnl_PFAPipeStationSelected.BackColor = System.Drawing.SystemColors.Control
    Me.pnl_PFAPipeStationSelected.Controls.Add(Me.lbl_PFAPipeStationSelectedStationHeader)
    Me.pnl_PFAPipeStationSelected.Controls.Add(Me.lbl_PFAPipeStationSelectedPipeHeader)
    Me.pnl_PFAPipeStationSelected.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_PFAPipeStationSelected.ForeColor = System.Drawing.SystemColors.ControlText
    Me.pnl_PFAPipeStationSelected.Location = New System.Drawing.Point(204, 23)
    Me.pnl_PFAPipeStationSelected.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.pnl_PFAPipeStationSelected.Name = "pnl_PFAPipeStationSelected"
    Me.pnl_PFAPipeStationSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.pnl_PFAPipeStationSelected.Size = New System.Drawing.Size(230, 21)
    Me.pnl_PFAPipeStationSelected.TabIndex = 265
    Me.pnl_PFAPipeStationSelected.Text = "Pipe Station Selection:"
    Me.pnl_PFAPipeStationSelected.Visible = False
    '
    'lbl_PFAPipeStationSelectedStationHeader
    '
    Me.lbl_PFAPipeStationSelectedStationHeader.BackColor = System.Drawing.Color.Transparent
    Me.lbl_PFAPipeStationSelectedStationHeader.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_PFAPipeStationSelectedStationHeader.Dock = System.Windows.Forms.DockStyle.Left
    Me.lbl_PFAPipeStationSelectedStationHeader.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_PFAPipeStationSelectedStationHeader.Location = New System.Drawing.Point(44, 0)
    Me.lbl_PFAPipeStationSelectedStationHeader.Name = "lbl_PFAPipeStationSelectedStationHeader"
    Me.lbl_PFAPipeStationSelectedStationHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_PFAPipeStationSelectedStationHeader.Size = New System.Drawing.Size(60, 21)
    Me.lbl_PFAPipeStationSelectedStationHeader.TabIndex = 1
    Me.lbl_PFAPipeStationSelectedStationHeader.Text = "Station:"
    Me.lbl_PFAPipeStationSelectedStationHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lbl_PFAPipeStationSelectedPipeHeader
    '
    Me.lbl_PFAPipeStationSelectedPipeHeader.BackColor = System.Drawing.Color.Transparent
    Me.lbl_PFAPipeStationSelectedPipeHeader.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_PFAPipeStationSelectedPipeHeader.Dock = System.Windows.Forms.DockStyle.Left
    Me.lbl_PFAPipeStationSelectedPipeHeader.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_PFAPipeStationSelectedPipeHeader.Location = New System.Drawing.Point(0, 0)
    Me.lbl_PFAPipeStationSelectedPipeHeader.Name = "lbl_PFAPipeStationSelectedPipeHeader"
    Me.lbl_PFAPipeStationSelectedPipeHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_PFAPipeStationSelectedPipeHeader.Size = New System.Drawing.Size(44, 21)
    Me.lbl_PFAPipeStationSelectedPipeHeader.TabIndex = 0
    Me.lbl_PFAPipeStationSelectedPipeHeader.Text = " P&ipe:"
    Me.lbl_PFAPipeStationSelectedPipeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lbl_PFAPressureUnits
    '
    Me.lbl_PFAPressureUnits.BackColor = System.Drawing.SystemColors.Control
    Me.lbl_PFAPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_PFAPressureUnits.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lbl_PFAPressureUnits.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_PFAPressureUnits.Location = New System.Drawing.Point(1, 307)
    Me.lbl_PFAPressureUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
    Me.lbl_PFAPressureUnits.MaximumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAPressureUnits.MinimumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAPressureUnits.Name = "lbl_PFAPressureUnits"
    Me.lbl_PFAPressureUnits.Padding = New System.Windows.Forms.Padding(4)
    Me.lbl_PFAPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_PFAPressureUnits.Size = New System.Drawing.Size(202, 21)
    Me.lbl_PFAPressureUnits.TabIndex = 5
    Me.lbl_PFAPressureUnits.Text = "Pressure Units:"
    Me.lbl_PFAPressureUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'lbl_PFAPipeStationExisting
    '
    Me.lbl_PFAPipeStationExisting.BackColor = System.Drawing.SystemColors.Control
    Me.lbl_PFAPipeStationExisting.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_PFAPipeStationExisting.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lbl_PFAPipeStationExisting.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_PFAPipeStationExisting.Location = New System.Drawing.Point(1, 23)
    Me.lbl_PFAPipeStationExisting.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
    Me.lbl_PFAPipeStationExisting.MaximumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAPipeStationExisting.MinimumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAPipeStationExisting.Name = "lbl_PFAPipeStationExisting"
    Me.lbl_PFAPipeStationExisting.Padding = New System.Windows.Forms.Padding(4)
    Me.lbl_PFAPipeStationExisting.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_PFAPipeStationExisting.Size = New System.Drawing.Size(202, 21)
    Me.lbl_PFAPipeStationExisting.TabIndex = 2
    Me.lbl_PFAPipeStationExisting.Text = "Existing Stations:"
    Me.lbl_PFAPipeStationExisting.Visible = False
    '
    'cmb_PFASelectType
    '
    Me.cmb_PFASelectType.BackColor = System.Drawing.SystemColors.Window
    Me.cmb_PFASelectType.Cursor = System.Windows.Forms.Cursors.Default
    Me.cmb_PFASelectType.Dock = System.Windows.Forms.DockStyle.Fill
    Me.cmb_PFASelectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_PFASelectType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cmb_PFASelectType.ForeColor = System.Drawing.SystemColors.ControlText
    Me.cmb_PFASelectType.Items.AddRange(New Object() {"Pipes/Stations:", "Force Sets:"})
    Me.cmb_PFASelectType.Location = New System.Drawing.Point(204, 1)
    Me.cmb_PFASelectType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.cmb_PFASelectType.Name = "cmb_PFASelectType"
    Me.cmb_PFASelectType.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cmb_PFASelectType.Size = New System.Drawing.Size(230, 21)
    Me.cmb_PFASelectType.TabIndex = 1
    '
    'pnl_PFAPipeStationSelect
    '
    Me.pnl_PFAPipeStationSelect.BackColor = System.Drawing.Color.White
    Me.pnl_PFAPipeStationSelect.Controls.Add(Me.tvw_PFAPipeStationSelect)
    Me.pnl_PFAPipeStationSelect.Controls.Add(Me.pnl_PFAPipeStationSelectCmds)
    Me.pnl_PFAPipeStationSelect.Cursor = System.Windows.Forms.Cursors.Default
    Me.pnl_PFAPipeStationSelect.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_PFAPipeStationSelect.ForeColor = System.Drawing.SystemColors.ControlText
    Me.pnl_PFAPipeStationSelect.Location = New System.Drawing.Point(1, 156)
    Me.pnl_PFAPipeStationSelect.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
    Me.pnl_PFAPipeStationSelect.MaximumSize = New System.Drawing.Size(0, 150)
    Me.pnl_PFAPipeStationSelect.MinimumSize = New System.Drawing.Size(21, 150)
    Me.pnl_PFAPipeStationSelect.Name = "pnl_PFAPipeStationSelect"
    Me.pnl_PFAPipeStationSelect.Padding = New System.Windows.Forms.Padding(4)
    Me.pnl_PFAPipeStationSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.pnl_PFAPipeStationSelect.Size = New System.Drawing.Size(202, 150)
    Me.pnl_PFAPipeStationSelect.TabIndex = 3
    '
    'tvw_PFAPipeStationSelect
    '
    Me.tvw_PFAPipeStationSelect.BackColor = System.Drawing.Color.White
    Me.tvw_PFAPipeStationSelect.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.tvw_PFAPipeStationSelect.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tvw_PFAPipeStationSelect.Location = New System.Drawing.Point(4, 4)
    Me.tvw_PFAPipeStationSelect.Name = "tvw_PFAPipeStationSelect"
    Me.tvw_PFAPipeStationSelect.Size = New System.Drawing.Size(163, 142)
    Me.tvw_PFAPipeStationSelect.TabIndex = 0
    '
    'pnl_PFAPipeStationSelectCmds
    '
    Me.pnl_PFAPipeStationSelectCmds.BackColor = System.Drawing.Color.White
    Me.pnl_PFAPipeStationSelectCmds.Controls.Add(Me.btn_PFAPipeStationSelectRemoveAll)
    Me.pnl_PFAPipeStationSelectCmds.Controls.Add(Me.btn_PFAPipeStationSelectRemove)
    Me.pnl_PFAPipeStationSelectCmds.Controls.Add(Me.Label4)
    Me.pnl_PFAPipeStationSelectCmds.Controls.Add(Me.btn_PFA_Group)
    Me.pnl_PFAPipeStationSelectCmds.Controls.Add(Me.btn_PFAPipeStationSelectAddAll)
    Me.pnl_PFAPipeStationSelectCmds.Controls.Add(Me.btn_PFAPipeStationSelectAdd)
    Me.pnl_PFAPipeStationSelectCmds.Dock = System.Windows.Forms.DockStyle.Right
    Me.pnl_PFAPipeStationSelectCmds.Location = New System.Drawing.Point(167, 4)
    Me.pnl_PFAPipeStationSelectCmds.Name = "pnl_PFAPipeStationSelectCmds"
    Me.pnl_PFAPipeStationSelectCmds.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
    Me.pnl_PFAPipeStationSelectCmds.Size = New System.Drawing.Size(31, 142)
    Me.pnl_PFAPipeStationSelectCmds.TabIndex = 1
    '
    'btn_PFAPipeStationSelectRemoveAll
    '
    Me.btn_PFAPipeStationSelectRemoveAll.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFAPipeStationSelectRemoveAll.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFAPipeStationSelectRemoveAll.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFAPipeStationSelectRemoveAll.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_PFAPipeStationSelectRemoveAll.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFAPipeStationSelectRemoveAll.Location = New System.Drawing.Point(2, 104)
    Me.btn_PFAPipeStationSelectRemoveAll.Name = "btn_PFAPipeStationSelectRemoveAll"
    Me.btn_PFAPipeStationSelectRemoveAll.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFAPipeStationSelectRemoveAll.Size = New System.Drawing.Size(29, 21)
    Me.btn_PFAPipeStationSelectRemoveAll.TabIndex = 5
    Me.btn_PFAPipeStationSelectRemoveAll.Text = "<<"
    Me.ToolTip1.SetToolTip(Me.btn_PFAPipeStationSelectRemoveAll, "Remove all stations from the right side list")
    Me.btn_PFAPipeStationSelectRemoveAll.UseVisualStyleBackColor = False
    '
    'btn_PFAPipeStationSelectRemove
    '
    Me.btn_PFAPipeStationSelectRemove.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFAPipeStationSelectRemove.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFAPipeStationSelectRemove.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFAPipeStationSelectRemove.Enabled = False
    Me.btn_PFAPipeStationSelectRemove.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_PFAPipeStationSelectRemove.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFAPipeStationSelectRemove.Location = New System.Drawing.Point(2, 83)
    Me.btn_PFAPipeStationSelectRemove.Name = "btn_PFAPipeStationSelectRemove"
    Me.btn_PFAPipeStationSelectRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFAPipeStationSelectRemove.Size = New System.Drawing.Size(29, 21)
    Me.btn_PFAPipeStationSelectRemove.TabIndex = 4
    Me.btn_PFAPipeStationSelectRemove.Text = "<"
    Me.ToolTip1.SetToolTip(Me.btn_PFAPipeStationSelectRemove, "Remove the selected Station from the right side list")
    Me.btn_PFAPipeStationSelectRemove.UseVisualStyleBackColor = False
    '
    'Label4
    '
    Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label4.Location = New System.Drawing.Point(2, 73)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(29, 10)
    Me.Label4.TabIndex = 3
    '
    'btn_PFA_Group
    '
    Me.btn_PFA_Group.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFA_Group.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFA_Group.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFA_Group.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_PFA_Group.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFA_Group.Location = New System.Drawing.Point(2, 52)
    Me.btn_PFA_Group.Name = "btn_PFA_Group"
    Me.btn_PFA_Group.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFA_Group.Size = New System.Drawing.Size(29, 21)
    Me.btn_PFA_Group.TabIndex = 2
    Me.btn_PFA_Group.Text = "G>"
    Me.ToolTip1.SetToolTip(Me.btn_PFA_Group, "Add all stations from a Pipe Group")
    Me.btn_PFA_Group.UseVisualStyleBackColor = False
    '
    'btn_PFAPipeStationSelectAddAll
    '
    Me.btn_PFAPipeStationSelectAddAll.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFAPipeStationSelectAddAll.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFAPipeStationSelectAddAll.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFAPipeStationSelectAddAll.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_PFAPipeStationSelectAddAll.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFAPipeStationSelectAddAll.Location = New System.Drawing.Point(2, 31)
    Me.btn_PFAPipeStationSelectAddAll.Name = "btn_PFAPipeStationSelectAddAll"
    Me.btn_PFAPipeStationSelectAddAll.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFAPipeStationSelectAddAll.Size = New System.Drawing.Size(29, 21)
    Me.btn_PFAPipeStationSelectAddAll.TabIndex = 1
    Me.btn_PFAPipeStationSelectAddAll.Text = ">>"
    Me.ToolTip1.SetToolTip(Me.btn_PFAPipeStationSelectAddAll, "Add all stations from selected pipe")
    Me.btn_PFAPipeStationSelectAddAll.UseVisualStyleBackColor = False
    '
    'btn_PFAPipeStationSelectAdd
    '
    Me.btn_PFAPipeStationSelectAdd.BackColor = System.Drawing.SystemColors.Control
    Me.btn_PFAPipeStationSelectAdd.Cursor = System.Windows.Forms.Cursors.Default
    Me.btn_PFAPipeStationSelectAdd.Dock = System.Windows.Forms.DockStyle.Top
    Me.btn_PFAPipeStationSelectAdd.Enabled = False
    Me.btn_PFAPipeStationSelectAdd.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_PFAPipeStationSelectAdd.ForeColor = System.Drawing.SystemColors.ControlText
    Me.btn_PFAPipeStationSelectAdd.Location = New System.Drawing.Point(2, 10)
    Me.btn_PFAPipeStationSelectAdd.Name = "btn_PFAPipeStationSelectAdd"
    Me.btn_PFAPipeStationSelectAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.btn_PFAPipeStationSelectAdd.Size = New System.Drawing.Size(29, 21)
    Me.btn_PFAPipeStationSelectAdd.TabIndex = 0
    Me.btn_PFAPipeStationSelectAdd.Text = ">"
    Me.ToolTip1.SetToolTip(Me.btn_PFAPipeStationSelectAdd, "Move the Selected Station to the right side list")
    Me.btn_PFAPipeStationSelectAdd.UseVisualStyleBackColor = False
    '
    'pnl_PFAPipeStationSelectedList
    '
    Me.pnl_PFAPipeStationSelectedList.BackColor = System.Drawing.Color.White
    Me.pnl_PFAPipeStationSelectedList.Controls.Add(Me.lst_PFAPipeStationSelected)
    Me.pnl_PFAPipeStationSelectedList.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_PFAPipeStationSelectedList.Location = New System.Drawing.Point(204, 156)
    Me.pnl_PFAPipeStationSelectedList.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.pnl_PFAPipeStationSelectedList.MaximumSize = New System.Drawing.Size(0, 150)
    Me.pnl_PFAPipeStationSelectedList.MinimumSize = New System.Drawing.Size(0, 150)
    Me.pnl_PFAPipeStationSelectedList.Name = "pnl_PFAPipeStationSelectedList"
    Me.pnl_PFAPipeStationSelectedList.Padding = New System.Windows.Forms.Padding(4)
    Me.pnl_PFAPipeStationSelectedList.Size = New System.Drawing.Size(230, 150)
    Me.pnl_PFAPipeStationSelectedList.TabIndex = 4
    '
    'lst_PFAPipeStationSelected
    '
    Me.lst_PFAPipeStationSelected.BackColor = System.Drawing.SystemColors.Window
    Me.lst_PFAPipeStationSelected.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lst_PFAPipeStationSelected.Cursor = System.Windows.Forms.Cursors.Default
    Me.lst_PFAPipeStationSelected.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lst_PFAPipeStationSelected.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lst_PFAPipeStationSelected.IntegralHeight = False
    Me.lst_PFAPipeStationSelected.Location = New System.Drawing.Point(4, 4)
    Me.lst_PFAPipeStationSelected.Name = "lst_PFAPipeStationSelected"
    Me.lst_PFAPipeStationSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lst_PFAPipeStationSelected.SelectedIndexLast = 0
    Me.lst_PFAPipeStationSelected.Size = New System.Drawing.Size(222, 142)
    Me.lst_PFAPipeStationSelected.TabIndex = 0
    Me.lst_PFAPipeStationSelected.Tag = "FILL"
    '
    'lbl_PFAFlowUnits
    '
    Me.lbl_PFAFlowUnits.BackColor = System.Drawing.SystemColors.Control
    Me.lbl_PFAFlowUnits.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_PFAFlowUnits.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lbl_PFAFlowUnits.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_PFAFlowUnits.Location = New System.Drawing.Point(1, 329)
    Me.lbl_PFAFlowUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
    Me.lbl_PFAFlowUnits.MaximumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAFlowUnits.MinimumSize = New System.Drawing.Size(0, 21)
    Me.lbl_PFAFlowUnits.Name = "lbl_PFAFlowUnits"
    Me.lbl_PFAFlowUnits.Padding = New System.Windows.Forms.Padding(4)
    Me.lbl_PFAFlowUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_PFAFlowUnits.Size = New System.Drawing.Size(202, 21)
    Me.lbl_PFAFlowUnits.TabIndex = 7
    Me.lbl_PFAFlowUnits.Text = "Flow Units:"
    Me.lbl_PFAFlowUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'pnl_PFASelectedForces
    '
    Me.pnl_PFASelectedForces.Controls.Add(Me.chklist_PFAForces)
    Me.pnl_PFASelectedForces.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_PFASelectedForces.Location = New System.Drawing.Point(204, 45)
    Me.pnl_PFASelectedForces.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.pnl_PFASelectedForces.Name = "pnl_PFASelectedForces"
    Me.pnl_PFASelectedForces.Size = New System.Drawing.Size(230, 110)
    Me.pnl_PFASelectedForces.TabIndex = 266
    '
    'chklist_PFAForces
    '
    Me.chklist_PFAForces.BackColor = System.Drawing.SystemColors.Window
    Me.chklist_PFAForces.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.chklist_PFAForces.CheckOnClick = True
    Me.chklist_PFAForces.Cursor = System.Windows.Forms.Cursors.Default
    Me.chklist_PFAForces.Dock = System.Windows.Forms.DockStyle.Fill
    Me.chklist_PFAForces.ForeColor = System.Drawing.SystemColors.WindowText
    Me.chklist_PFAForces.IntegralHeight = False
    Me.chklist_PFAForces.Location = New System.Drawing.Point(0, 0)
    Me.chklist_PFAForces.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
    Me.chklist_PFAForces.Name = "chklist_PFAForces"
    Me.chklist_PFAForces.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.chklist_PFAForces.SelectedIndexLast = 0
    Me.chklist_PFAForces.Size = New System.Drawing.Size(230, 110)
    Me.chklist_PFAForces.TabIndex = 1
    '
    'lbl_Error
    '
    Me.lbl_Error.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lbl_Error.ForeColor = System.Drawing.Color.Firebrick
    Me.lbl_Error.Location = New System.Drawing.Point(0, 99)
    Me.lbl_Error.Name = "lbl_Error"
    Me.lbl_Error.Padding = New System.Windows.Forms.Padding(8)
    Me.lbl_Error.Size = New System.Drawing.Size(453, 0)
    Me.lbl_Error.TabIndex = 2
    Me.lbl_Error.Text = "Error"
    '
    'ErrorProvider1
    '
    Me.ErrorProvider1.ContainerControl = Me
    '
    'lbl_DataPointsSlurrySystem
    '
    Me.lbl_DataPointsSlurrySystem.BackColor = System.Drawing.Color.Transparent
    Me.lbl_DataPointsSlurrySystem.Cursor = System.Windows.Forms.Cursors.Default
    Me.lbl_DataPointsSlurrySystem.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lbl_DataPointsSlurrySystem.Location = New System.Drawing.Point(12, 107)
    Me.lbl_DataPointsSlurrySystem.Name = "lbl_DataPointsSlurrySystem"
    Me.lbl_DataPointsSlurrySystem.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lbl_DataPointsSlurrySystem.Size = New System.Drawing.Size(123, 16)
    Me.lbl_DataPointsSlurrySystem.TabIndex = 10
    Me.lbl_DataPointsSlurrySystem.Text = "Data Points Per C&urve:"
    '
    'Panel2
    '
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel2.Location = New System.Drawing.Point(2, 2)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Padding = New System.Windows.Forms.Padding(8, 2, 0, 8)
    Me.Panel2.Size = New System.Drawing.Size(472, 155)
    Me.Panel2.TabIndex = 0
    '
    'pnlBottom
    '
    Me.pnlBottom.BackColor = System.Drawing.Color.White
    Me.pnlBottom.Controls.Add(Me.lbl_Error)
    Me.pnlBottom.Controls.Add(Me.lbl_Stacked)
    Me.pnlBottom.Controls.Add(Me.Panel5)
    Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnlBottom.Location = New System.Drawing.Point(0, 743)
    Me.pnlBottom.Name = "pnlBottom"
    Me.pnlBottom.Size = New System.Drawing.Size(453, 20)
    Me.pnlBottom.TabIndex = 31
    '
    'lbl_Stacked
    '
    Me.lbl_Stacked.Dock = System.Windows.Forms.DockStyle.Top
    Me.lbl_Stacked.ForeColor = System.Drawing.Color.Firebrick
    Me.lbl_Stacked.Location = New System.Drawing.Point(0, 36)
    Me.lbl_Stacked.Name = "lbl_Stacked"
    Me.lbl_Stacked.Padding = New System.Windows.Forms.Padding(8)
    Me.lbl_Stacked.Size = New System.Drawing.Size(453, 63)
    Me.lbl_Stacked.TabIndex = 1
    Me.lbl_Stacked.Text = "To make changes in parameters, load each graph individually.  Parameters are not " &
    "available for graphs stacked using a Folder from the Graph List."
    '
    'Panel5
    '
    Me.Panel5.Controls.Add(Me.pnl_Apply)
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel5.Location = New System.Drawing.Point(0, 0)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(453, 36)
    Me.Panel5.TabIndex = 0
    '
    'pnl_Apply
    '
    Me.pnl_Apply.ColumnCount = 2
    Me.pnl_Apply.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
    Me.pnl_Apply.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 331.0!))
    Me.pnl_Apply.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.pnl_Apply.Controls.Add(Me.btn_Apply, 0, 0)
    Me.pnl_Apply.Controls.Add(Me.btn_Close, 1, 0)
    Me.pnl_Apply.Location = New System.Drawing.Point(339, 4)
    Me.pnl_Apply.Name = "pnl_Apply"
    Me.pnl_Apply.RowCount = 1
    Me.pnl_Apply.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.pnl_Apply.Size = New System.Drawing.Size(200, 34)
    Me.pnl_Apply.TabIndex = 0
    '
    'btn_Close
    '
    Me.btn_Close.AutoSize = True
    Me.btn_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Close.Location = New System.Drawing.Point(102, 3)
    Me.btn_Close.Name = "btn_Close"
    Me.btn_Close.Padding = New System.Windows.Forms.Padding(2)
    Me.btn_Close.Size = New System.Drawing.Size(94, 28)
    Me.btn_Close.TabIndex = 1
    Me.btn_Close.Text = "Close"
    Me.btn_Close.UseVisualStyleBackColor = True
    '
    'lbl_Directions
    '
    Me.lbl_Directions.BackColor = System.Drawing.Color.White
    Me.lbl_Directions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Directions.Location = New System.Drawing.Point(953, 145)
    Me.lbl_Directions.Name = "lbl_Directions"
    Me.lbl_Directions.Padding = New System.Windows.Forms.Padding(20, 20, 0, 0)
    Me.lbl_Directions.Size = New System.Drawing.Size(234, 181)
    Me.lbl_Directions.TabIndex = 32
    Me.lbl_Directions.Text = "To create a graph: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     Run the model.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "     Select parameters here."
    '
    'cmGroups
    '
    Me.cmGroups.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.cmGroups.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4})
    Me.cmGroups.Name = "cmGroups"
    Me.cmGroups.Size = New System.Drawing.Size(183, 70)
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(182, 22)
    Me.ToolStripMenuItem2.Text = "ToolStripMenuItem2"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(182, 22)
    Me.ToolStripMenuItem3.Text = "ToolStripMenuItem3"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(182, 22)
    Me.ToolStripMenuItem4.Text = "ToolStripMenuItem4"
    '
    'mTransientPipeAdditionalInfo
    '
    Me.mTransientPipeAdditionalInfo.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.mTransientPipeAdditionalInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPipeTransientShowNone, Me.mPipeTransientShowLength, Me.mPipeTransientShowElevation, Me.mPipeTransientShowBoth})
    Me.mTransientPipeAdditionalInfo.Name = "mnu_Generate"
    Me.mTransientPipeAdditionalInfo.Size = New System.Drawing.Size(271, 92)
    '
    'mPipeTransientShowNone
    '
    Me.mPipeTransientShowNone.Checked = True
    Me.mPipeTransientShowNone.CheckState = System.Windows.Forms.CheckState.Checked
    Me.mPipeTransientShowNone.Name = "mPipeTransientShowNone"
    Me.mPipeTransientShowNone.Size = New System.Drawing.Size(270, 22)
    Me.mPipeTransientShowNone.Text = "No Additional Information"
    '
    'mPipeTransientShowLength
    '
    Me.mPipeTransientShowLength.Name = "mPipeTransientShowLength"
    Me.mPipeTransientShowLength.Size = New System.Drawing.Size(270, 22)
    Me.mPipeTransientShowLength.Text = "Show Total Length up to Station"
    '
    'mPipeTransientShowElevation
    '
    Me.mPipeTransientShowElevation.Name = "mPipeTransientShowElevation"
    Me.mPipeTransientShowElevation.Size = New System.Drawing.Size(270, 22)
    Me.mPipeTransientShowElevation.Text = "Show Elevation at Station"
    '
    'mPipeTransientShowBoth
    '
    Me.mPipeTransientShowBoth.Name = "mPipeTransientShowBoth"
    Me.mPipeTransientShowBoth.Size = New System.Drawing.Size(270, 22)
    Me.mPipeTransientShowBoth.Text = "Show Length and Elevation at Station"
    '
    'GraphData_Form
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(453, 763)
    Me.Controls.Add(Me.tab_Specs)
    Me.Controls.Add(Me.lbl_Directions)
    Me.Controls.Add(Me.pnlBottom)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.ForeColor = System.Drawing.SystemColors.WindowText
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(114, 195)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "GraphData_Form"
    Me.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Select Graph Parameters"
    Me.mnu_Generate.ResumeLayout(False)
    CType(Me.tab_Specs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tab_Specs.ResumeLayout(False)
    Me.tab_PvS.ResumeLayout(False)
    Me.tab_PvS.PerformLayout()
    Me.pnl_PVS.ResumeLayout(False)
    Me.tl_PvS.ResumeLayout(False)
    Me.pnl_PVSControlValves.ResumeLayout(False)
    Me.pnl_PvSPumpsDDLeft.ResumeLayout(False)
    Me.pnl_PVSPumpsListCommands.ResumeLayout(False)
    Me.pnl_PvSPumpsDDRight.ResumeLayout(False)
    Me.pnl_PvSControlValvesDDLeft.ResumeLayout(False)
    Me.pnl_PVSControlValvesListCommands.ResumeLayout(False)
    Me.tl_PvSFlowRateUser.ResumeLayout(False)
    Me.tl_PvSFlowRateUser.PerformLayout()
    Me.pnl_PvSFlowRange.ResumeLayout(False)
    Me.Panel4.ResumeLayout(False)
    Me.pnl_PVSPORAORChecks.ResumeLayout(False)
    Me.tl_PVSTop.ResumeLayout(False)
    Me.pnl_PvSXUnits.ResumeLayout(False)
    Me.pnl_PvSYUnits.ResumeLayout(False)
    Me.tab_SystemCurve.ResumeLayout(False)
    Me.tab_SystemCurve.PerformLayout()
    Me.pnl_SystemCurve.ResumeLayout(False)
    Me.tl_System.ResumeLayout(False)
    Me.pnl_SystemFlowRate.ResumeLayout(False)
    Me.pnl_SystemFlowRate.PerformLayout()
    Me.Panel8.ResumeLayout(False)
    Me.Panel10.ResumeLayout(False)
    Me.tab_TransientPipe.ResumeLayout(False)
    Me.tab_TransientPipe.PerformLayout()
    Me.pnl_TransientPipe.ResumeLayout(False)
    Me.RenveviaTableLayout1.ResumeLayout(False)
    Me.pnl_TransientPipeY2.ResumeLayout(False)
    Me.pnl_TransientPipeY1.ResumeLayout(False)
    Me.tl_TransientPipe.ResumeLayout(False)
    Me.tl_TransientPipe.PerformLayout()
    Me.tl_TransientPipeTimes.ResumeLayout(False)
    Me.tl_TransientPipeTimes.PerformLayout()
    Me.lbl_TransientPipePipeStation.ResumeLayout(False)
    Me.pnl_TransientPipeSelect.ResumeLayout(False)
    Me.pnl_TransientPipeSelectBtns.ResumeLayout(False)
    Me.pnl_TransientPipeSelected.ResumeLayout(False)
    Me.pnl_TransientPipeTimeFrame.ResumeLayout(False)
    Me.pnl_TransientPipeTimes.ResumeLayout(False)
    Me.pnl_TransientPipeScenarios.ResumeLayout(False)
    Me.pnl_TransientPipeScenarios.PerformLayout()
    Me.mnuMultiScenario.ResumeLayout(False)
    Me.pnl_TransientPipeScenario.ResumeLayout(False)
    Me.tab_TransientJct.ResumeLayout(False)
    Me.tab_TransientJct.PerformLayout()
    Me.pnl_TransientJunction.ResumeLayout(False)
    Me.tl_TransientJunctions.ResumeLayout(False)
    Me.pnl_TransientJctY2.ResumeLayout(False)
    Me.pnl_TransientJctY1.ResumeLayout(False)
    Me.tl_TransientJctTop.ResumeLayout(False)
    Me.tl_TransientJctTop.PerformLayout()
    Me.tl_TransientJunctionTimes.ResumeLayout(False)
    Me.tl_TransientJunctionTimes.PerformLayout()
    Me.pnl_TransientJunctionsTimeFrame.ResumeLayout(False)
    Me.pnl_TransientJunctionsTimeAuto.ResumeLayout(False)
    Me.Panel11.ResumeLayout(False)
    Me.pnl_TransientJunctionsSelected.ResumeLayout(False)
    Me.pnl_TransientJunctionsSelect.ResumeLayout(False)
    Me.pnl_TransientJunctionsBtns.ResumeLayout(False)
    Me.pnl_TransientJunctionsScenarios.ResumeLayout(False)
    Me.pnl_TransientJunctionsScenarios.PerformLayout()
    Me.pnl_TransientJctScenario.ResumeLayout(False)
    Me.tab_Profile.ResumeLayout(False)
    Me.tab_Profile.PerformLayout()
    Me.pnl_Profile.ResumeLayout(False)
    Me.tl_Profile.ResumeLayout(False)
    Me.pnl_ProfileParameterY2.ResumeLayout(False)
    Me.pnl_ProfilePipesDDRight.ResumeLayout(False)
    CType(Me.GRD_ProfilePipes, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnl_ProfilePipes.ResumeLayout(False)
    Me.pnl_ProfilePipeListCommands.ResumeLayout(False)
    Me.pnl_ProfilePipeListCommands.PerformLayout()
    Me.pnl_ProfileParameterY1.ResumeLayout(False)
    Me.pnl_ProfileAnimate.ResumeLayout(False)
    Me.pnl_ProfileAnimate.PerformLayout()
    Me.pnl_ProfileScenarios.ResumeLayout(False)
    Me.pnl_ProfileScenarios.PerformLayout()
    Me.pnl_ProfileScenario.ResumeLayout(False)
    Me.pnl_ProfileScenario.PerformLayout()
    Me.tab_Gradeline.ResumeLayout(False)
    Me.tab_Gradeline.PerformLayout()
    Me.pnl_Gradeline.ResumeLayout(False)
    Me.tl_Gradeline.ResumeLayout(False)
    Me.pnl_GradelineMaxMin.ResumeLayout(False)
    Me.pnl_GradelineMaxMin.PerformLayout()
    Me.pnl_GradelineAnimate.ResumeLayout(False)
    Me.pnl_GradelineAnimate.PerformLayout()
    Me.pnl_GradelineParameters.ResumeLayout(False)
    Me.pnl_GradelinePipesDDRight.ResumeLayout(False)
    CType(Me.GRD_GradelinePipes, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnl_GradelinePipes.ResumeLayout(False)
    Me.pnl_GradelinePipesCommands.ResumeLayout(False)
    Me.pnl_GradelinePipesCommands.PerformLayout()
    Me.tab_Solutions.ResumeLayout(False)
    Me.tab_Solutions.PerformLayout()
    Me.pnl_Solutions.ResumeLayout(False)
    Me.tl_Solutions.ResumeLayout(False)
    Me.pnl_SolutionsComponentsDDRight.ResumeLayout(False)
    CType(Me.grd_SolutionsComponents, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnl_SolutionsParametersSelectedDDRight.ResumeLayout(False)
    Me.pnl_SolutionsPipes.ResumeLayout(False)
    Me.pnl_SolutionsComponentsCommands.ResumeLayout(False)
    Me.pnl_SolutionsParameter.ResumeLayout(False)
    Me.tab_XTS.ResumeLayout(False)
    Me.tab_XTS.PerformLayout()
    Me.pnl_XTS.ResumeLayout(False)
    Me.tl_XTS.ResumeLayout(False)
    Me.tl_XTS.PerformLayout()
    Me.pnl_XTSScenario.ResumeLayout(False)
    Me.tl_XTSTimes.ResumeLayout(False)
    Me.tl_XTSTimes.PerformLayout()
    Me.pnl_XTSParameterY2.ResumeLayout(False)
    Me.pnl_XTSParameterY.ResumeLayout(False)
    Me.pnl_XTSTimeRange.ResumeLayout(False)
    Me.pnl_XTSTimeRangeOption.ResumeLayout(False)
    Me.pnl_XTSObjectsRight.ResumeLayout(False)
    Me.pnl_XTSObjectsLeft.ResumeLayout(False)
    Me.pnl_XTSObjectsCommands.ResumeLayout(False)
    Me.pnl_XTSScenarios.ResumeLayout(False)
    Me.pnl_XTSScenarios.PerformLayout()
    Me.tab_SlurrySystem.ResumeLayout(False)
    Me.tab_SlurrySystem.PerformLayout()
    Me.pnl_Slurry.ResumeLayout(False)
    Me.tl_Slurry.ResumeLayout(False)
    Me.tl_SlurryRange.ResumeLayout(False)
    Me.tl_SlurryRange.PerformLayout()
    Me.Panel6.ResumeLayout(False)
    Me.Panel7.ResumeLayout(False)
    Me.tab_Forces.ResumeLayout(False)
    Me.tab_Forces.PerformLayout()
    Me.pnl_ForcesAll.ResumeLayout(False)
    Me.pnl_ForcesAll.PerformLayout()
    Me.tl_Forces.ResumeLayout(False)
    Me.tl_Forces.PerformLayout()
    Me.pnl_ForcesScenario.ResumeLayout(False)
    Me.pnl_ForcesScenarios.ResumeLayout(False)
    Me.pnl_ForcesScenarios.PerformLayout()
    Me.tl_ForcesTimes.ResumeLayout(False)
    Me.tl_ForcesTimes.PerformLayout()
    Me.pnl_ForceSelected.ResumeLayout(False)
    Me.frm_TimeFrameForce.ResumeLayout(False)
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.pnl_Forces.ResumeLayout(False)
    Me.pnl_ForcesBtns.ResumeLayout(False)
    Me.pnl_ForcesBtns.PerformLayout()
    Me.pnl_ForceWarningsList.ResumeLayout(False)
    Me.pnl_ForcesWarnings.ResumeLayout(False)
    Me.pnl_ForceComponentsChk.ResumeLayout(False)
    Me.Panel3.ResumeLayout(False)
    Me.pnl_ForceGrid.ResumeLayout(False)
    Me.Panel28.ResumeLayout(False)
    CType(Me.GRD_ForcesGraphData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tab_PFA.ResumeLayout(False)
    Me.tab_PFA.PerformLayout()
    Me.Panel9.ResumeLayout(False)
    Me.AftTableLayout4.ResumeLayout(False)
    Me.pnl_PFAForces.ResumeLayout(False)
    Me.Panel13.ResumeLayout(False)
    Me.Panel13.PerformLayout()
    Me.pnl_PFAPipeStationSelected.ResumeLayout(False)
    Me.pnl_PFAPipeStationSelect.ResumeLayout(False)
    Me.pnl_PFAPipeStationSelectCmds.ResumeLayout(False)
    Me.pnl_PFAPipeStationSelectedList.ResumeLayout(False)
    Me.pnl_PFASelectedForces.ResumeLayout(False)
    CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlBottom.ResumeLayout(False)
    Me.Panel5.ResumeLayout(False)
    Me.pnl_Apply.ResumeLayout(False)
    Me.pnl_Apply.PerformLayout()
    Me.cmGroups.ResumeLayout(False)
    Me.mTransientPipeAdditionalInfo.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
