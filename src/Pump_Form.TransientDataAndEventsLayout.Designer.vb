Partial Class Pump_Form
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Pump_Form))
        Me.OPT_Trans_Startup.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Trans_Startup.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Trans_Startup.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Trans_Startup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Trans_Startup.Location = New System.Drawing.Point(735, 184)
        Me.OPT_Trans_Startup.Name = "OPT_Trans_Startup"
        Me.OPT_Trans_Startup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Trans_Startup.Size = New System.Drawing.Size(60, 60)
        Me.OPT_Trans_Startup.TabIndex = 23
        Me.OPT_Trans_Startup.TabStop = True
        Me.OPT_Trans_Startup.Tag = "0"
        Me.OPT_Trans_Startup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_Trans_Startup.UseVisualStyleBackColor = False
        Me.OPT_Trans_Startup.Visible = False
        'OPT_Trans_Trip
        Me.OPT_Trans_Trip.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Trans_Trip.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Trans_Trip.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Trans_Trip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Trans_Trip.Location = New System.Drawing.Point(735, 110)
        Me.OPT_Trans_Trip.Name = "OPT_Trans_Trip"
        Me.OPT_Trans_Trip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Trans_Trip.Size = New System.Drawing.Size(60, 60)
        Me.OPT_Trans_Trip.TabIndex = 22
        Me.OPT_Trans_Trip.TabStop = True
        Me.OPT_Trans_Trip.Tag = "0"
        Me.OPT_Trans_Trip.Text = "                                  "
        Me.OPT_Trans_Trip.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_Trans_Trip.UseVisualStyleBackColor = False
        Me.OPT_Trans_Trip.Visible = False
        'FRM_TransientData
        Me.FRM_TransientData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientData.Controls.Add(Me.BTN_Help_TransData)
        Me.FRM_TransientData.Controls.Add(Me.CMB_TorqueUnits)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
        Me.FRM_TransientData.Controls.Add(Me.TAB_TransientData)
        Me.FRM_TransientData.Controls.Add(Me.LBL_TorqueUnits)
        Me.FRM_TransientData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientData.Location = New System.Drawing.Point(381, 46)
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientData.Size = New System.Drawing.Size(345, 461)
        Me.FRM_TransientData.TabIndex = 4
        Me.FRM_TransientData.TabStop = False
        Me.FRM_TransientData.Text = "Transient Data"
        'BTN_Help_TransData
        Me.BTN_Help_TransData.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_TransData.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_TransData.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_TransData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_TransData.Location = New System.Drawing.Point(322, 9)
        Me.BTN_Help_TransData.Name = "BTN_Help_TransData"
        Me.BTN_Help_TransData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_TransData.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_TransData.TabIndex = 3
        Me.BTN_Help_TransData.Text = "?"
        Me.BTN_Help_TransData.UseVisualStyleBackColor = False
        'CMB_TorqueUnits
        Me.CMB_TorqueUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_TorqueUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_TorqueUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TorqueUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_TorqueUnits.Location = New System.Drawing.Point(98, 17)
        Me.CMB_TorqueUnits.Name = "CMB_TorqueUnits"
        Me.CMB_TorqueUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_TorqueUnits.Size = New System.Drawing.Size(83, 21)
        Me.CMB_TorqueUnits.TabIndex = 1
        Me.CMB_TorqueUnits.Visible = False
        'OPT_AbsoluteTransient_Relative
        Me.OPT_AbsoluteTransient_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransient_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransient_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransient_Relative.Location = New System.Drawing.Point(16, 36)
        Me.OPT_AbsoluteTransient_Relative.Name = "OPT_AbsoluteTransient_Relative"
        Me.OPT_AbsoluteTransient_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransient_Relative.Size = New System.Drawing.Size(193, 19)
        Me.OPT_AbsoluteTransient_Relative.TabIndex = 3
        Me.OPT_AbsoluteTransient_Relative.TabStop = True
        Me.OPT_AbsoluteTransient_Relative.Tag = "1"
        Me.OPT_AbsoluteTransient_Relative.Text = "Relative To Steady-State Val&ue"
        Me.OPT_AbsoluteTransient_Relative.UseVisualStyleBackColor = False
        'OPT_AbsoluteTransient_Absolute
        Me.OPT_AbsoluteTransient_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransient_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransient_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransient_Absolute.Location = New System.Drawing.Point(16, 17)
        Me.OPT_AbsoluteTransient_Absolute.Name = "OPT_AbsoluteTransient_Absolute"
        Me.OPT_AbsoluteTransient_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransient_Absolute.Size = New System.Drawing.Size(102, 19)
        Me.OPT_AbsoluteTransient_Absolute.TabIndex = 0
        Me.OPT_AbsoluteTransient_Absolute.TabStop = True
        Me.OPT_AbsoluteTransient_Absolute.Tag = "0"
        Me.OPT_AbsoluteTransient_Absolute.Text = "Absolute Val&ues"
        Me.OPT_AbsoluteTransient_Absolute.UseVisualStyleBackColor = False
        'TAB_TransientData
        Me.TAB_TransientData.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_FirstTransient)
        Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_SecondTransient)
        Me.TAB_TransientData.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_TransientData.ImageList = Nothing
        Me.TAB_TransientData.Location = New System.Drawing.Point(16, 61)
        Me.TAB_TransientData.Name = "TAB_TransientData"
        Me.TAB_TransientData.SelectedIndex = 0
        Me.TAB_TransientData.SelectedTab = Me.TAB_TransientData_FirstTransient
        Me.TAB_TransientData.SelectedTabPage = Me.TAB_TransientData_FirstTransient
        Me.TAB_TransientData.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_TransientData.ShowTabs = True
        Me.TAB_TransientData.Size = New System.Drawing.Size(319, 397)
        Me.TAB_TransientData.TabIndex = 0
        Me.TAB_TransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TransientData_FirstTransient, Me.TAB_TransientData_SecondTransient})
        Me.TAB_TransientData.TabsSpacing = 0
        'TAB_TransientData_FirstTransient
        Me.TAB_TransientData_FirstTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientData_FirstTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientData_FirstTransient.Controls.Add(Me.FRM_TransientTab_FirstTransient)
        Me.TAB_TransientData_FirstTransient.Name = "TAB_TransientData_FirstTransient"
        Me.TAB_TransientData_FirstTransient.Size = New System.Drawing.Size(317, 372)
        Me.TAB_TransientData_FirstTransient.TabVisible = True
        Me.TAB_TransientData_FirstTransient.Text = "&First Transient"
        'FRM_TransientTab_FirstTransient
        Me.FRM_TransientTab_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_EditTransGrid_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.CHK_RepeatTransient_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.GRD_TransientData_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_ShowGraph_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TransientTab_FirstTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_TransientTab_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientTab_FirstTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_TransientTab_FirstTransient.Name = "FRM_TransientTab_FirstTransient"
        Me.FRM_TransientTab_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientTab_FirstTransient.Size = New System.Drawing.Size(317, 372)
        Me.FRM_TransientTab_FirstTransient.TabIndex = 0
        Me.FRM_TransientTab_FirstTransient.Text = "Frame1"
        'BTN_EditTransGrid_FirstTransient
        Me.BTN_EditTransGrid_FirstTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_FirstTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid_FirstTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid_FirstTransient.Location = New System.Drawing.Point(5, 320)
        Me.BTN_EditTransGrid_FirstTransient.Name = "BTN_EditTransGrid_FirstTransient"
        Me.BTN_EditTransGrid_FirstTransient.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditTransGrid_FirstTransient.SplitMenu = Nothing
        Me.BTN_EditTransGrid_FirstTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_FirstTransient.TabIndex = 302
        Me.BTN_EditTransGrid_FirstTransient.Text = "        Edit Table"
        Me.BTN_EditTransGrid_FirstTransient.UseVisualStyleBackColor = True
        'mEditGrid
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mAddTime, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(295, 172)
        'mPaste
        Me.mPaste.Image = My.Resources.Resources.aft16_Paste
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(294, 26)
        Me.mPaste.Text = "&Paste"
        'mClear
        Me.mClear.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mClear.Name = "mClear"
        Me.mClear.Size = New System.Drawing.Size(294, 26)
        Me.mClear.Text = "Clear All Data"
        'mImport
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(294, 26)
        Me.mImport.Text = "Import From File..."
        'mCopy
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(294, 26)
        Me.mCopy.Text = "C&opy to Clipboard"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(291, 6)
        'mAddTime
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Size = New System.Drawing.Size(294, 26)
        Me.mAddTime.Text = "Add Time Offset"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(291, 6)
        'mChangeMaxDataPoints
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(294, 26)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        'CHK_RepeatTransient_FirstTransient
        Me.CHK_RepeatTransient_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RepeatTransient_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RepeatTransient_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RepeatTransient_FirstTransient.Location = New System.Drawing.Point(5, 344)
        Me.CHK_RepeatTransient_FirstTransient.Name = "CHK_RepeatTransient_FirstTransient"
        Me.CHK_RepeatTransient_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RepeatTransient_FirstTransient.Size = New System.Drawing.Size(116, 23)
        Me.CHK_RepeatTransient_FirstTransient.TabIndex = 3
        Me.CHK_RepeatTransient_FirstTransient.Text = "&Repeat Transient"
        Me.CHK_RepeatTransient_FirstTransient.UseVisualStyleBackColor = False
        'GRD_TransientData_FirstTransient
        Me.GRD_TransientData_FirstTransient.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_TransientData_FirstTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_TransientData_FirstTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_TransientData_FirstTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_TransientData_FirstTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_TransientData_FirstTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TransientData_FirstTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_TransientData_FirstTransient.Location = New System.Drawing.Point(14, 5)
        Me.GRD_TransientData_FirstTransient.Name = "GRD_TransientData_FirstTransient"
        Me.GRD_TransientData_FirstTransient.NodeClosedPicture = Nothing
        Me.GRD_TransientData_FirstTransient.NodeOpenPicture = Nothing
        Me.GRD_TransientData_FirstTransient.OutlineCol = -1
        Me.GRD_TransientData_FirstTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_TransientData_FirstTransient.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Rows
        Me.GRD_TransientData_FirstTransient.Size = New System.Drawing.Size(281, 309)
        Me.GRD_TransientData_FirstTransient.StyleInfo = resources.GetString("GRD_TransientData_FirstTransient.StyleInfo")
        Me.GRD_TransientData_FirstTransient.TabIndex = 4
        Me.GRD_TransientData_FirstTransient.TreeColor = System.Drawing.Color.DarkGray
        'BTN_ShowGraph_FirstTransient
        Me.BTN_ShowGraph_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowGraph_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowGraph_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowGraph_FirstTransient.Location = New System.Drawing.Point(98, 320)
        Me.BTN_ShowGraph_FirstTransient.Name = "BTN_ShowGraph_FirstTransient"
        Me.BTN_ShowGraph_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowGraph_FirstTransient.Size = New System.Drawing.Size(93, 23)
        Me.BTN_ShowGraph_FirstTransient.TabIndex = 1
        Me.BTN_ShowGraph_FirstTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowGraph_FirstTransient.UseVisualStyleBackColor = False
        'TAB_TransientData_SecondTransient
        Me.TAB_TransientData_SecondTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientData_SecondTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientData_SecondTransient.Controls.Add(Me.FRM_TransientTab_SecondTransient)
        Me.TAB_TransientData_SecondTransient.Name = "TAB_TransientData_SecondTransient"
        Me.TAB_TransientData_SecondTransient.Size = New System.Drawing.Size(317, 372)
        Me.TAB_TransientData_SecondTransient.TabVisible = True
        Me.TAB_TransientData_SecondTransient.Text = "S&econd Transient"
        'FRM_TransientTab_SecondTransient
        Me.FRM_TransientTab_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_EditTransGrid_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_ShowGraph_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.CHK_RepeatTransient_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.GRD_TransientData_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TransientTab_SecondTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_TransientTab_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientTab_SecondTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_TransientTab_SecondTransient.Name = "FRM_TransientTab_SecondTransient"
        Me.FRM_TransientTab_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientTab_SecondTransient.Size = New System.Drawing.Size(317, 372)
        Me.FRM_TransientTab_SecondTransient.TabIndex = 0
        Me.FRM_TransientTab_SecondTransient.Text = "Frame1"
        'BTN_EditTransGrid_SecondTransient
        Me.BTN_EditTransGrid_SecondTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_SecondTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid_SecondTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid_SecondTransient.Location = New System.Drawing.Point(5, 320)
        Me.BTN_EditTransGrid_SecondTransient.Name = "BTN_EditTransGrid_SecondTransient"
        Me.BTN_EditTransGrid_SecondTransient.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditTransGrid_SecondTransient.SplitMenu = Nothing
        Me.BTN_EditTransGrid_SecondTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_SecondTransient.TabIndex = 304
        Me.BTN_EditTransGrid_SecondTransient.Text = "        Edit Table"
        Me.BTN_EditTransGrid_SecondTransient.UseVisualStyleBackColor = True
        'BTN_ShowGraph_SecondTransient
        Me.BTN_ShowGraph_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowGraph_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowGraph_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowGraph_SecondTransient.Location = New System.Drawing.Point(98, 320)
        Me.BTN_ShowGraph_SecondTransient.Name = "BTN_ShowGraph_SecondTransient"
        Me.BTN_ShowGraph_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowGraph_SecondTransient.Size = New System.Drawing.Size(93, 23)
        Me.BTN_ShowGraph_SecondTransient.TabIndex = 1
        Me.BTN_ShowGraph_SecondTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowGraph_SecondTransient.UseVisualStyleBackColor = False
        'CHK_RepeatTransient_SecondTransient
        Me.CHK_RepeatTransient_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RepeatTransient_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RepeatTransient_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RepeatTransient_SecondTransient.Location = New System.Drawing.Point(5, 344)
        Me.CHK_RepeatTransient_SecondTransient.Name = "CHK_RepeatTransient_SecondTransient"
        Me.CHK_RepeatTransient_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RepeatTransient_SecondTransient.Size = New System.Drawing.Size(116, 23)
        Me.CHK_RepeatTransient_SecondTransient.TabIndex = 3
        Me.CHK_RepeatTransient_SecondTransient.Text = "&Repeat Transient"
        Me.CHK_RepeatTransient_SecondTransient.UseVisualStyleBackColor = False
        'GRD_TransientData_SecondTransient
        Me.GRD_TransientData_SecondTransient.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_TransientData_SecondTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_TransientData_SecondTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_TransientData_SecondTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_TransientData_SecondTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_TransientData_SecondTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TransientData_SecondTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_TransientData_SecondTransient.Location = New System.Drawing.Point(14, 5)
        Me.GRD_TransientData_SecondTransient.Name = "GRD_TransientData_SecondTransient"
        Me.GRD_TransientData_SecondTransient.NodeClosedPicture = Nothing
        Me.GRD_TransientData_SecondTransient.NodeOpenPicture = Nothing
        Me.GRD_TransientData_SecondTransient.OutlineCol = -1
        Me.GRD_TransientData_SecondTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_TransientData_SecondTransient.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Rows
        Me.GRD_TransientData_SecondTransient.Size = New System.Drawing.Size(281, 309)
        Me.GRD_TransientData_SecondTransient.StyleInfo = resources.GetString("GRD_TransientData_SecondTransient.StyleInfo")
        Me.GRD_TransientData_SecondTransient.TabIndex = 4
        Me.GRD_TransientData_SecondTransient.TreeColor = System.Drawing.Color.DarkGray
        'LBL_TorqueUnits
        Me.LBL_TorqueUnits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TorqueUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TorqueUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TorqueUnits.Location = New System.Drawing.Point(16, 20)
        Me.LBL_TorqueUnits.Name = "LBL_TorqueUnits"
        Me.LBL_TorqueUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TorqueUnits.Size = New System.Drawing.Size(108, 19)
        Me.LBL_TorqueUnits.TabIndex = 2
        Me.LBL_TorqueUnits.Text = "Torque Units:"
        Me.LBL_TorqueUnits.Visible = False
        'FRM_Event
        Me.FRM_Event.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualSequential)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Single)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Time)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualCyclic)
        Me.FRM_Event.Controls.Add(Me.TAB_Event)
        Me.FRM_Event.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Event.Location = New System.Drawing.Point(11, 114)
        Me.FRM_Event.Name = "FRM_Event"
        Me.FRM_Event.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Event.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Event.Size = New System.Drawing.Size(360, 396)
        Me.FRM_Event.TabIndex = 3
        Me.FRM_Event.TabStop = False
        Me.FRM_Event.Text = "Initiation of Transient"
        'OPT_StartTransient_DualSequential
        Me.OPT_StartTransient_DualSequential.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_DualSequential.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_DualSequential.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_DualSequential.Location = New System.Drawing.Point(118, 36)
        Me.OPT_StartTransient_DualSequential.Name = "OPT_StartTransient_DualSequential"
        Me.OPT_StartTransient_DualSequential.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_DualSequential.Size = New System.Drawing.Size(137, 19)
        Me.OPT_StartTransient_DualSequential.TabIndex = 3
        Me.OPT_StartTransient_DualSequential.TabStop = True
        Me.OPT_StartTransient_DualSequential.Tag = "3"
        Me.OPT_StartTransient_DualSequential.Text = "Dual Event Se&quential"
        Me.OPT_StartTransient_DualSequential.UseVisualStyleBackColor = False
        'OPT_StartTransient_Single
        Me.OPT_StartTransient_Single.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_Single.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_Single.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_Single.Location = New System.Drawing.Point(22, 36)
        Me.OPT_StartTransient_Single.Name = "OPT_StartTransient_Single"
        Me.OPT_StartTransient_Single.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(89, 19)
        Me.OPT_StartTransient_Single.TabIndex = 2
        Me.OPT_StartTransient_Single.TabStop = True
        Me.OPT_StartTransient_Single.Tag = "1"
        Me.OPT_StartTransient_Single.Text = "&Single Event"
        Me.OPT_StartTransient_Single.UseVisualStyleBackColor = False
        'OPT_StartTransient_Time
        Me.OPT_StartTransient_Time.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_Time.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_Time.Location = New System.Drawing.Point(22, 18)
        Me.OPT_StartTransient_Time.Name = "OPT_StartTransient_Time"
        Me.OPT_StartTransient_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_Time.Size = New System.Drawing.Size(49, 19)
        Me.OPT_StartTransient_Time.TabIndex = 0
        Me.OPT_StartTransient_Time.TabStop = True
        Me.OPT_StartTransient_Time.Tag = "0"
        Me.OPT_StartTransient_Time.Text = "T&ime"
        Me.OPT_StartTransient_Time.UseVisualStyleBackColor = False
        'OPT_StartTransient_DualCyclic
        Me.OPT_StartTransient_DualCyclic.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_DualCyclic.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_DualCyclic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_DualCyclic.Location = New System.Drawing.Point(118, 18)
        Me.OPT_StartTransient_DualCyclic.Name = "OPT_StartTransient_DualCyclic"
        Me.OPT_StartTransient_DualCyclic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_DualCyclic.Size = New System.Drawing.Size(153, 19)
        Me.OPT_StartTransient_DualCyclic.TabIndex = 1
        Me.OPT_StartTransient_DualCyclic.TabStop = True
        Me.OPT_StartTransient_DualCyclic.Tag = "2"
        Me.OPT_StartTransient_DualCyclic.Text = "Dual Event C&yclic"
        Me.OPT_StartTransient_DualCyclic.UseVisualStyleBackColor = False
        'TAB_Event
        Me.TAB_Event.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_Event.Controls.Add(Me.TAB_Event_FirstEvent)
        Me.TAB_Event.Controls.Add(Me.TAB_Event_SecondEvent)
        Me.TAB_Event.Controls.Add(Me.TAB_Event_InertialData)
        Me.TAB_Event.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_Event.ImageList = Nothing
        Me.TAB_Event.Location = New System.Drawing.Point(16, 60)
        Me.TAB_Event.Name = "TAB_Event"
        Me.TAB_Event.SelectedIndex = 2
        Me.TAB_Event.SelectedTab = Me.TAB_Event_InertialData
        Me.TAB_Event.SelectedTabPage = Me.TAB_Event_InertialData
        Me.TAB_Event.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Event.ShowTabs = True
        Me.TAB_Event.Size = New System.Drawing.Size(333, 333)
        Me.TAB_Event.TabIndex = 4
        Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent, Me.TAB_Event_InertialData})
        Me.TAB_Event.TabsSpacing = 0
        'TAB_Event_FirstEvent
        Me.TAB_Event_FirstEvent.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_FirstEvent.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_FirstEvent.Controls.Add(Me.FRM_EventTab_FirstEvent)
        Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
        Me.TAB_Event_FirstEvent.Size = New System.Drawing.Size(331, 308)
        Me.TAB_Event_FirstEvent.TabVisible = True
        Me.TAB_Event_FirstEvent.Text = "First Event"
        'FRM_EventTab_FirstEvent
        Me.FRM_EventTab_FirstEvent.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventOperator_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondLocation_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstLocation_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.TXT_EventValue_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventValueUnits_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventParameter_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_Operator_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventSecondObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventFirstObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventValue_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventParameter_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_EventTab_FirstEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_EventTab_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EventTab_FirstEvent.Location = New System.Drawing.Point(0, 0)
        Me.FRM_EventTab_FirstEvent.Name = "FRM_EventTab_FirstEvent"
        Me.FRM_EventTab_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(331, 308)
        Me.FRM_EventTab_FirstEvent.TabIndex = 256
        'CMB_EventOperator_FirstEvent
        Me.CMB_EventOperator_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventOperator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventOperator_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventOperator_FirstEvent.Location = New System.Drawing.Point(86, 37)
        Me.CMB_EventOperator_FirstEvent.Name = "CMB_EventOperator_FirstEvent"
        Me.CMB_EventOperator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventOperator_FirstEvent.Size = New System.Drawing.Size(166, 21)
        Me.CMB_EventOperator_FirstEvent.TabIndex = 264
        'CMB_EventSecondObject_FirstEvent
        Me.CMB_EventSecondObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(86, 111)
        Me.CMB_EventSecondObject_FirstEvent.Name = "CMB_EventSecondObject_FirstEvent"
        Me.CMB_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventSecondObject_FirstEvent.TabIndex = 263
        'CMB_EventSecondLocation_FirstEvent
        Me.CMB_EventSecondLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondLocation_FirstEvent.Location = New System.Drawing.Point(204, 111)
        Me.CMB_EventSecondLocation_FirstEvent.Name = "CMB_EventSecondLocation_FirstEvent"
        Me.CMB_EventSecondLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventSecondLocation_FirstEvent.TabIndex = 262
        'CMB_EventFirstObject_FirstEvent
        Me.CMB_EventFirstObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(86, 86)
        Me.CMB_EventFirstObject_FirstEvent.Name = "CMB_EventFirstObject_FirstEvent"
        Me.CMB_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventFirstObject_FirstEvent.TabIndex = 261
        'CMB_EventFirstLocation_FirstEvent
        Me.CMB_EventFirstLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstLocation_FirstEvent.Location = New System.Drawing.Point(204, 86)
        Me.CMB_EventFirstLocation_FirstEvent.Name = "CMB_EventFirstLocation_FirstEvent"
        Me.CMB_EventFirstLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventFirstLocation_FirstEvent.TabIndex = 260
        'TXT_EventValue_FirstEvent
        Me.TXT_EventValue_FirstEvent.AcceptsReturn = True
        Me.TXT_EventValue_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EventValue_FirstEvent.Location = New System.Drawing.Point(86, 61)
        Me.TXT_EventValue_FirstEvent.MaxLength = 0
        Me.TXT_EventValue_FirstEvent.Name = "TXT_EventValue_FirstEvent"
        Me.TXT_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EventValue_FirstEvent.Size = New System.Drawing.Size(51, 20)
        Me.TXT_EventValue_FirstEvent.TabIndex = 259
        'CMB_EventValueUnits_FirstEvent
        Me.CMB_EventValueUnits_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventValueUnits_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventValueUnits_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventValueUnits_FirstEvent.Location = New System.Drawing.Point(140, 61)
        Me.CMB_EventValueUnits_FirstEvent.Name = "CMB_EventValueUnits_FirstEvent"
        Me.CMB_EventValueUnits_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventValueUnits_FirstEvent.Size = New System.Drawing.Size(112, 21)
        Me.CMB_EventValueUnits_FirstEvent.TabIndex = 258
        'CMB_EventParameter_FirstEvent
        Me.CMB_EventParameter_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventParameter_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventParameter_FirstEvent.Location = New System.Drawing.Point(86, 13)
        Me.CMB_EventParameter_FirstEvent.Name = "CMB_EventParameter_FirstEvent"
        Me.CMB_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventParameter_FirstEvent.Size = New System.Drawing.Size(201, 21)
        Me.CMB_EventParameter_FirstEvent.Sorted = True
        Me.CMB_EventParameter_FirstEvent.TabIndex = 257
        'LBL_Operator_FirstEvent
        Me.LBL_Operator_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operator_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operator_FirstEvent.Location = New System.Drawing.Point(9, 41)
        Me.LBL_Operator_FirstEvent.Name = "LBL_Operator_FirstEvent"
        Me.LBL_Operator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operator_FirstEvent.Size = New System.Drawing.Size(59, 16)
        Me.LBL_Operator_FirstEvent.TabIndex = 269
        Me.LBL_Operator_FirstEvent.Text = "Condition:"
        'LBL_EventSecondObject_FirstEvent
        Me.LBL_EventSecondObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(9, 115)
        Me.LBL_EventSecondObject_FirstEvent.Name = "LBL_EventSecondObject_FirstEvent"
        Me.LBL_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(77, 16)
        Me.LBL_EventSecondObject_FirstEvent.TabIndex = 268
        Me.LBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
        'LBL_EventFirstObject_FirstEvent
        Me.LBL_EventFirstObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(9, 90)
        Me.LBL_EventFirstObject_FirstEvent.Name = "LBL_EventFirstObject_FirstEvent"
        Me.LBL_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(79, 16)
        Me.LBL_EventFirstObject_FirstEvent.TabIndex = 267
        Me.LBL_EventFirstObject_FirstEvent.Text = "Junction:"
        'LBL_EventValue_FirstEvent
        Me.LBL_EventValue_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventValue_FirstEvent.Location = New System.Drawing.Point(9, 65)
        Me.LBL_EventValue_FirstEvent.Name = "LBL_EventValue_FirstEvent"
        Me.LBL_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventValue_FirstEvent.Size = New System.Drawing.Size(65, 16)
        Me.LBL_EventValue_FirstEvent.TabIndex = 266
        Me.LBL_EventValue_FirstEvent.Text = "Value:"
        'LBL_EventParameter_FirstEvent
        Me.LBL_EventParameter_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventParameter_FirstEvent.Location = New System.Drawing.Point(9, 17)
        Me.LBL_EventParameter_FirstEvent.Name = "LBL_EventParameter_FirstEvent"
        Me.LBL_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventParameter_FirstEvent.Size = New System.Drawing.Size(89, 16)
        Me.LBL_EventParameter_FirstEvent.TabIndex = 265
        Me.LBL_EventParameter_FirstEvent.Text = "Event Type:"
        'TAB_Event_SecondEvent
        Me.TAB_Event_SecondEvent.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_SecondEvent.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_SecondEvent.Controls.Add(Me.FRM_EventTab_SecondEvent)
        Me.TAB_Event_SecondEvent.Name = "TAB_Event_SecondEvent"
        Me.TAB_Event_SecondEvent.Size = New System.Drawing.Size(331, 308)
        Me.TAB_Event_SecondEvent.TabVisible = True
        Me.TAB_Event_SecondEvent.Text = "S&econd Event"
        'FRM_EventTab_SecondEvent
        Me.FRM_EventTab_SecondEvent.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventParameter_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventValueUnits_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.TXT_EventValue_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstLocation_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondLocation_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventOperator_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventParameter_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventValue_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventFirstObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventSecondObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_Operator_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_EventTab_SecondEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_EventTab_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EventTab_SecondEvent.Location = New System.Drawing.Point(0, 0)
        Me.FRM_EventTab_SecondEvent.Name = "FRM_EventTab_SecondEvent"
        Me.FRM_EventTab_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EventTab_SecondEvent.Size = New System.Drawing.Size(331, 308)
        Me.FRM_EventTab_SecondEvent.TabIndex = 0
        'CMB_EventParameter_SecondEvent
        Me.CMB_EventParameter_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventParameter_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventParameter_SecondEvent.Location = New System.Drawing.Point(86, 13)
        Me.CMB_EventParameter_SecondEvent.Name = "CMB_EventParameter_SecondEvent"
        Me.CMB_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventParameter_SecondEvent.Size = New System.Drawing.Size(201, 21)
        Me.CMB_EventParameter_SecondEvent.Sorted = True
        Me.CMB_EventParameter_SecondEvent.TabIndex = 1
        'CMB_EventValueUnits_SecondEvent
        Me.CMB_EventValueUnits_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventValueUnits_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventValueUnits_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventValueUnits_SecondEvent.Location = New System.Drawing.Point(140, 61)
        Me.CMB_EventValueUnits_SecondEvent.Name = "CMB_EventValueUnits_SecondEvent"
        Me.CMB_EventValueUnits_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventValueUnits_SecondEvent.Size = New System.Drawing.Size(112, 21)
        Me.CMB_EventValueUnits_SecondEvent.TabIndex = 6
        'TXT_EventValue_SecondEvent
        Me.TXT_EventValue_SecondEvent.AcceptsReturn = True
        Me.TXT_EventValue_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EventValue_SecondEvent.Location = New System.Drawing.Point(86, 61)
        Me.TXT_EventValue_SecondEvent.MaxLength = 0
        Me.TXT_EventValue_SecondEvent.Name = "TXT_EventValue_SecondEvent"
        Me.TXT_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EventValue_SecondEvent.Size = New System.Drawing.Size(51, 20)
        Me.TXT_EventValue_SecondEvent.TabIndex = 5
        'CMB_EventFirstLocation_SecondEvent
        Me.CMB_EventFirstLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstLocation_SecondEvent.Location = New System.Drawing.Point(204, 86)
        Me.CMB_EventFirstLocation_SecondEvent.Name = "CMB_EventFirstLocation_SecondEvent"
        Me.CMB_EventFirstLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventFirstLocation_SecondEvent.TabIndex = 9
        'CMB_EventFirstObject_SecondEvent
        Me.CMB_EventFirstObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(86, 86)
        Me.CMB_EventFirstObject_SecondEvent.Name = "CMB_EventFirstObject_SecondEvent"
        Me.CMB_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventFirstObject_SecondEvent.TabIndex = 8
        'CMB_EventSecondLocation_SecondEvent
        Me.CMB_EventSecondLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondLocation_SecondEvent.Location = New System.Drawing.Point(204, 111)
        Me.CMB_EventSecondLocation_SecondEvent.Name = "CMB_EventSecondLocation_SecondEvent"
        Me.CMB_EventSecondLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventSecondLocation_SecondEvent.TabIndex = 12
        'CMB_EventSecondObject_SecondEvent
        Me.CMB_EventSecondObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(86, 111)
        Me.CMB_EventSecondObject_SecondEvent.Name = "CMB_EventSecondObject_SecondEvent"
        Me.CMB_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventSecondObject_SecondEvent.TabIndex = 11
        'CMB_EventOperator_SecondEvent
        Me.CMB_EventOperator_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventOperator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventOperator_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventOperator_SecondEvent.Location = New System.Drawing.Point(86, 37)
        Me.CMB_EventOperator_SecondEvent.Name = "CMB_EventOperator_SecondEvent"
        Me.CMB_EventOperator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventOperator_SecondEvent.Size = New System.Drawing.Size(166, 21)
        Me.CMB_EventOperator_SecondEvent.TabIndex = 3
        'LBL_EventParameter_SecondEvent
        Me.LBL_EventParameter_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventParameter_SecondEvent.Location = New System.Drawing.Point(9, 17)
        Me.LBL_EventParameter_SecondEvent.Name = "LBL_EventParameter_SecondEvent"
        Me.LBL_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventParameter_SecondEvent.Size = New System.Drawing.Size(89, 16)
        Me.LBL_EventParameter_SecondEvent.TabIndex = 0
        Me.LBL_EventParameter_SecondEvent.Text = "Event Type:"
        'LBL_EventValue_SecondEvent
        Me.LBL_EventValue_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventValue_SecondEvent.Location = New System.Drawing.Point(9, 65)
        Me.LBL_EventValue_SecondEvent.Name = "LBL_EventValue_SecondEvent"
        Me.LBL_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventValue_SecondEvent.Size = New System.Drawing.Size(65, 16)
        Me.LBL_EventValue_SecondEvent.TabIndex = 4
        Me.LBL_EventValue_SecondEvent.Text = "Value:"
        'LBL_EventFirstObject_SecondEvent
        Me.LBL_EventFirstObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(9, 90)
        Me.LBL_EventFirstObject_SecondEvent.Name = "LBL_EventFirstObject_SecondEvent"
        Me.LBL_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(80, 16)
        Me.LBL_EventFirstObject_SecondEvent.TabIndex = 7
        Me.LBL_EventFirstObject_SecondEvent.Text = "Junction:"
        'LBL_EventSecondObject_SecondEvent
        Me.LBL_EventSecondObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(9, 115)
        Me.LBL_EventSecondObject_SecondEvent.Name = "LBL_EventSecondObject_SecondEvent"
        Me.LBL_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(77, 16)
        Me.LBL_EventSecondObject_SecondEvent.TabIndex = 10
        Me.LBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
        'LBL_Operator_SecondEvent
        Me.LBL_Operator_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operator_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operator_SecondEvent.Location = New System.Drawing.Point(9, 41)
        Me.LBL_Operator_SecondEvent.Name = "LBL_Operator_SecondEvent"
        Me.LBL_Operator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operator_SecondEvent.Size = New System.Drawing.Size(59, 16)
        Me.LBL_Operator_SecondEvent.TabIndex = 2
        Me.LBL_Operator_SecondEvent.Text = "Condition:"
        'TAB_Event_InertialData
        Me.TAB_Event_InertialData.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_InertialData.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_InertialData.Controls.Add(Me.FRM_EventTab_InertialData)
        Me.TAB_Event_InertialData.Name = "TAB_Event_InertialData"
        Me.TAB_Event_InertialData.Size = New System.Drawing.Size(331, 308)
        Me.TAB_Event_InertialData.TabVisible = True
        Me.TAB_Event_InertialData.Text = "Inertial Data"
        'FRM_EventTab_InertialData
        Me.FRM_EventTab_InertialData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EventTab_InertialData.Controls.Add(Me.FRM_RatedConditions)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.BTN_EstimateInertia)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.TXT_RatedSpeed)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.TXT_Inertia)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.CMB_InertiaUnits)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.TXT_NumAngleIncr)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.CMB_FourQuadDataSource)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.OPT_AngleType_A)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.OPT_AngleType_B)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.IMG_AngleTypeDisabled_TypeB)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.IMG_AngleTypeDisabled_TypeA)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.LBL_RatedSpeed)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.LBL_RatedSpeedUnits)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.LBL_Inertia)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.LBL_NumAngleIncr)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.LBL_FourQuadDataSource)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.IMG_AngleTypeEnabled_TypeA)
        Me.FRM_EventTab_InertialData.Controls.Add(Me.IMG_AngleTypeEnabled_TypeB)
        Me.FRM_EventTab_InertialData.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_EventTab_InertialData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_EventTab_InertialData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EventTab_InertialData.Location = New System.Drawing.Point(0, 0)
    End Sub
#End Region

End Class
