Imports C1.Win.C1FlexGrid.Classic

Partial Class Valve_Form
    Inherits System.Windows.Forms.Form

#Disable Warning IDE0060 ' Remove unused parameter
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Valve_Form))
        Me.LBL_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(77, 16)
        Me.LBL_EventSecondObject_SecondEvent.TabIndex = 10
        Me.LBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
        Me.LBL_EventFirstObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(9, 90)
        Me.LBL_EventFirstObject_SecondEvent.Name = "LBL_EventFirstObject_SecondEvent"
        Me.LBL_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(80, 16)
        Me.LBL_EventFirstObject_SecondEvent.TabIndex = 7
        Me.LBL_EventFirstObject_SecondEvent.Text = "Junction:"
        Me.LBL_EventValue_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventValue_SecondEvent.Location = New System.Drawing.Point(9, 65)
        Me.LBL_EventValue_SecondEvent.Name = "LBL_EventValue_SecondEvent"
        Me.LBL_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventValue_SecondEvent.Size = New System.Drawing.Size(65, 16)
        Me.LBL_EventValue_SecondEvent.TabIndex = 4
        Me.LBL_EventValue_SecondEvent.Text = "Value:"
        Me.LBL_EventParameter_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventParameter_SecondEvent.Location = New System.Drawing.Point(9, 17)
        Me.LBL_EventParameter_SecondEvent.Name = "LBL_EventParameter_SecondEvent"
        Me.LBL_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventParameter_SecondEvent.Size = New System.Drawing.Size(89, 16)
        Me.LBL_EventParameter_SecondEvent.TabIndex = 0
        Me.LBL_EventParameter_SecondEvent.Text = "Event Type:"
        Me.FRM_TransientData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_OpenPct)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
        Me.FRM_TransientData.Controls.Add(Me.TAB_TransientData)
        Me.FRM_TransientData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientData.Location = New System.Drawing.Point(424, 16)
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientData.Size = New System.Drawing.Size(289, 462)
        Me.FRM_TransientData.TabIndex = 2
        Me.FRM_TransientData.TabStop = False
        Me.FRM_TransientData.Text = "Transient Data"
        Me.OPT_AbsoluteTransient_OpenPct.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransient_OpenPct.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransient_OpenPct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransient_OpenPct.Location = New System.Drawing.Point(16, 55)
        Me.OPT_AbsoluteTransient_OpenPct.Name = "OPT_AbsoluteTransient_OpenPct"
        Me.OPT_AbsoluteTransient_OpenPct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransient_OpenPct.Size = New System.Drawing.Size(193, 19)
        Me.OPT_AbsoluteTransient_OpenPct.TabIndex = 3
        Me.OPT_AbsoluteTransient_OpenPct.TabStop = True
        Me.OPT_AbsoluteTransient_OpenPct.Tag = "1"
        Me.OPT_AbsoluteTransient_OpenPct.Text = "Open Percentage"
        Me.OPT_AbsoluteTransient_OpenPct.UseVisualStyleBackColor = False
        Me.OPT_AbsoluteTransient_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransient_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransient_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransient_Absolute.Location = New System.Drawing.Point(16, 17)
        Me.OPT_AbsoluteTransient_Absolute.Name = "OPT_AbsoluteTransient_Absolute"
        Me.OPT_AbsoluteTransient_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransient_Absolute.Size = New System.Drawing.Size(145, 19)
        Me.OPT_AbsoluteTransient_Absolute.TabIndex = 0
        Me.OPT_AbsoluteTransient_Absolute.TabStop = True
        Me.OPT_AbsoluteTransient_Absolute.Tag = "0"
        Me.OPT_AbsoluteTransient_Absolute.Text = "Absolute Val&ues"
        Me.OPT_AbsoluteTransient_Absolute.UseVisualStyleBackColor = False
        Me.OPT_AbsoluteTransient_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransient_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransient_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransient_Relative.Location = New System.Drawing.Point(16, 36)
        Me.OPT_AbsoluteTransient_Relative.Name = "OPT_AbsoluteTransient_Relative"
        Me.OPT_AbsoluteTransient_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransient_Relative.Size = New System.Drawing.Size(193, 19)
        Me.OPT_AbsoluteTransient_Relative.TabIndex = 1
        Me.OPT_AbsoluteTransient_Relative.TabStop = True
        Me.OPT_AbsoluteTransient_Relative.Tag = "1"
        Me.OPT_AbsoluteTransient_Relative.Text = "Relative To Steady-State Val&ue"
        Me.OPT_AbsoluteTransient_Relative.UseVisualStyleBackColor = False
        '
        'TAB_TransientData
        '
        Me.TAB_TransientData.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_FirstTransient)
        Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_SecondTransient)
        Me.TAB_TransientData.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_TransientData.ImageList = Nothing
        Me.TAB_TransientData.Location = New System.Drawing.Point(16, 80)
        Me.TAB_TransientData.Name = "TAB_TransientData"
        Me.TAB_TransientData.SelectedIndex = 0
        Me.TAB_TransientData.SelectedTab = Me.TAB_TransientData_FirstTransient
        Me.TAB_TransientData.SelectedTabPage = Me.TAB_TransientData_FirstTransient
        Me.TAB_TransientData.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_TransientData.ShowTabs = True
        Me.TAB_TransientData.Size = New System.Drawing.Size(256, 375)
        Me.TAB_TransientData.TabIndex = 2
        Me.TAB_TransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TransientData_FirstTransient, Me.TAB_TransientData_SecondTransient})
        Me.TAB_TransientData.TabsSpacing = 0
        '
        'TAB_TransientData_FirstTransient
        '
        Me.TAB_TransientData_FirstTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientData_FirstTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientData_FirstTransient.Controls.Add(Me.FRM_TransientTab_FirstTransient)
        Me.TAB_TransientData_FirstTransient.Name = "TAB_TransientData_FirstTransient"
        Me.TAB_TransientData_FirstTransient.Size = New System.Drawing.Size(254, 350)
        Me.TAB_TransientData_FirstTransient.TabVisible = True
        Me.TAB_TransientData_FirstTransient.Text = "&First Transient"
        '
        'FRM_TransientTab_FirstTransient
        '
        Me.FRM_TransientTab_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_EditTransGrid_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_ShowGraph_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.CHK_RepeatTransient_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.GRD_TransientData_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TransientTab_FirstTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_TransientTab_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientTab_FirstTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_TransientTab_FirstTransient.Name = "FRM_TransientTab_FirstTransient"
        Me.FRM_TransientTab_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientTab_FirstTransient.Size = New System.Drawing.Size(254, 350)
        Me.FRM_TransientTab_FirstTransient.TabIndex = 0
        Me.FRM_TransientTab_FirstTransient.Text = "Frame1"
        '
        'BTN_EditTransGrid_FirstTransient
        '
        Me.BTN_EditTransGrid_FirstTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_FirstTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid_FirstTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid_FirstTransient.Location = New System.Drawing.Point(4, 297)
        Me.BTN_EditTransGrid_FirstTransient.Name = "BTN_EditTransGrid_FirstTransient"
        Me.BTN_EditTransGrid_FirstTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditTransGrid_FirstTransient.SplitMenu = Nothing
        Me.BTN_EditTransGrid_FirstTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_FirstTransient.TabIndex = 4
        Me.BTN_EditTransGrid_FirstTransient.TabStop = False
        Me.BTN_EditTransGrid_FirstTransient.Text = "         Edit Table"
        Me.BTN_EditTransGrid_FirstTransient.UseVisualStyleBackColor = True
        '
        'BTN_ShowGraph_FirstTransient
        '
        Me.BTN_ShowGraph_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowGraph_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowGraph_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowGraph_FirstTransient.Location = New System.Drawing.Point(113, 297)
        Me.BTN_ShowGraph_FirstTransient.Name = "BTN_ShowGraph_FirstTransient"
        Me.BTN_ShowGraph_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowGraph_FirstTransient.Size = New System.Drawing.Size(93, 23)
        Me.BTN_ShowGraph_FirstTransient.TabIndex = 1
        Me.BTN_ShowGraph_FirstTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowGraph_FirstTransient.UseVisualStyleBackColor = False
        '
        'CHK_RepeatTransient_FirstTransient
        '
        Me.CHK_RepeatTransient_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RepeatTransient_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RepeatTransient_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RepeatTransient_FirstTransient.Location = New System.Drawing.Point(5, 320)
        Me.CHK_RepeatTransient_FirstTransient.Name = "CHK_RepeatTransient_FirstTransient"
        Me.CHK_RepeatTransient_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RepeatTransient_FirstTransient.Size = New System.Drawing.Size(114, 23)
        Me.CHK_RepeatTransient_FirstTransient.TabIndex = 2
        Me.CHK_RepeatTransient_FirstTransient.Text = "&Repeat Transient"
        Me.CHK_RepeatTransient_FirstTransient.UseVisualStyleBackColor = False
        '
        'GRD_TransientData_FirstTransient
        '
        Me.GRD_TransientData_FirstTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_TransientData_FirstTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_TransientData_FirstTransient.Editable = EditableSettings.flexEDKbdMouse
        Me.GRD_TransientData_FirstTransient.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_TransientData_FirstTransient.ExtendLastCol = True
        Me.GRD_TransientData_FirstTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_TransientData_FirstTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TransientData_FirstTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_TransientData_FirstTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_TransientData_FirstTransient.Name = "GRD_TransientData_FirstTransient"
        Me.GRD_TransientData_FirstTransient.NodeClosedPicture = Nothing
        Me.GRD_TransientData_FirstTransient.NodeOpenPicture = Nothing
        Me.GRD_TransientData_FirstTransient.OutlineCol = -1
        Me.GRD_TransientData_FirstTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_TransientData_FirstTransient.Size = New System.Drawing.Size(242, 286)
        Me.GRD_TransientData_FirstTransient.StyleInfo = resources.GetString("GRD_TransientData_FirstTransient.StyleInfo")
        Me.GRD_TransientData_FirstTransient.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.GRD_TransientData_FirstTransient.TabIndex = 3
        Me.GRD_TransientData_FirstTransient.TreeColor = System.Drawing.Color.DarkGray
        '
        'TAB_TransientData_SecondTransient
        '
        Me.TAB_TransientData_SecondTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientData_SecondTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientData_SecondTransient.Controls.Add(Me.FRM_TransientTab_SecondTransient)
        Me.TAB_TransientData_SecondTransient.Name = "TAB_TransientData_SecondTransient"
        Me.TAB_TransientData_SecondTransient.Size = New System.Drawing.Size(254, 350)
        Me.TAB_TransientData_SecondTransient.TabVisible = True
        Me.TAB_TransientData_SecondTransient.Text = "S&econd Transient"
        '
        'FRM_TransientTab_SecondTransient
        '
        Me.FRM_TransientTab_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_EditTransGrid_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.CHK_RepeatTransient_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_ShowGraph_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.GRD_TransientData_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TransientTab_SecondTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_TransientTab_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientTab_SecondTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_TransientTab_SecondTransient.Name = "FRM_TransientTab_SecondTransient"
        Me.FRM_TransientTab_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientTab_SecondTransient.Size = New System.Drawing.Size(254, 350)
        Me.FRM_TransientTab_SecondTransient.TabIndex = 0
        Me.FRM_TransientTab_SecondTransient.Text = "Frame1"
        '
        'BTN_EditTransGrid_SecondTransient
        '
        Me.BTN_EditTransGrid_SecondTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_SecondTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid_SecondTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid_SecondTransient.Location = New System.Drawing.Point(4, 297)
        Me.BTN_EditTransGrid_SecondTransient.Name = "BTN_EditTransGrid_SecondTransient"
        Me.BTN_EditTransGrid_SecondTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditTransGrid_SecondTransient.SplitMenu = Nothing
        Me.BTN_EditTransGrid_SecondTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_SecondTransient.TabIndex = 188
        Me.BTN_EditTransGrid_SecondTransient.Text = "         Edit Table"
        Me.BTN_EditTransGrid_SecondTransient.UseVisualStyleBackColor = True
        '
        'CHK_RepeatTransient_SecondTransient
        '
        Me.CHK_RepeatTransient_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RepeatTransient_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RepeatTransient_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RepeatTransient_SecondTransient.Location = New System.Drawing.Point(5, 320)
        Me.CHK_RepeatTransient_SecondTransient.Name = "CHK_RepeatTransient_SecondTransient"
        Me.CHK_RepeatTransient_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RepeatTransient_SecondTransient.Size = New System.Drawing.Size(111, 23)
        Me.CHK_RepeatTransient_SecondTransient.TabIndex = 2
        Me.CHK_RepeatTransient_SecondTransient.Text = "&Repeat Transient"
        Me.CHK_RepeatTransient_SecondTransient.UseVisualStyleBackColor = False
        '
        'BTN_ShowGraph_SecondTransient
        '
        Me.BTN_ShowGraph_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowGraph_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowGraph_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowGraph_SecondTransient.Location = New System.Drawing.Point(113, 297)
        Me.BTN_ShowGraph_SecondTransient.Name = "BTN_ShowGraph_SecondTransient"
        Me.BTN_ShowGraph_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowGraph_SecondTransient.Size = New System.Drawing.Size(93, 23)
        Me.BTN_ShowGraph_SecondTransient.TabIndex = 1
        Me.BTN_ShowGraph_SecondTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowGraph_SecondTransient.UseVisualStyleBackColor = False
        '
        'GRD_TransientData_SecondTransient
        '
        Me.GRD_TransientData_SecondTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_TransientData_SecondTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_TransientData_SecondTransient.Editable = EditableSettings.flexEDKbdMouse
        Me.GRD_TransientData_SecondTransient.ExtendLastCol = True
        Me.GRD_TransientData_SecondTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_TransientData_SecondTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TransientData_SecondTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_TransientData_SecondTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_TransientData_SecondTransient.Name = "GRD_TransientData_SecondTransient"
        Me.GRD_TransientData_SecondTransient.NodeClosedPicture = Nothing
        Me.GRD_TransientData_SecondTransient.NodeOpenPicture = Nothing
        Me.GRD_TransientData_SecondTransient.OutlineCol = -1
        Me.GRD_TransientData_SecondTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_TransientData_SecondTransient.Size = New System.Drawing.Size(242, 286)
        Me.GRD_TransientData_SecondTransient.StyleInfo = resources.GetString("GRD_TransientData_SecondTransient.StyleInfo")
        Me.GRD_TransientData_SecondTransient.TabIndex = 3
        Me.GRD_TransientData_SecondTransient.TreeColor = System.Drawing.Color.DarkGray
        '
        'TAB_Optional
        '
        Me.TAB_Optional.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Optional.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Size = New System.Drawing.Size(908, 575)
        Me.TAB_Optional.TabVisible = True
        Me.TAB_Optional.Text = "O&ptional"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_GasVentWarning)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_FillingDrainingVentProperties)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_FillingDrainingTransientWarning)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_SpecialCondition)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Display)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_InitialPressure)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Icon)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_GroveFlexFlo)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(908, 575)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'LBL_GasVentWarning
        '
        Me.LBL_GasVentWarning.ForeColor = System.Drawing.Color.Blue
        Me.LBL_GasVentWarning.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
        Me.LBL_GasVentWarning.Location = New System.Drawing.Point(11, 310)
        Me.LBL_GasVentWarning.Name = "LBL_GasVentWarning"
        Me.LBL_GasVentWarning.Size = New System.Drawing.Size(234, 42)
        Me.LBL_GasVentWarning.TabIndex = 23
        Me.LBL_GasVentWarning.Text = "Gas Vent Properties are only used when the Exit option is selected."
        Me.LBL_GasVentWarning.UseCompatibleTextRendering = True
        Me.LBL_GasVentWarning.Visible = False
        '
        'FRM_FillingDrainingVentProperties
        '
        Me.FRM_FillingDrainingVentProperties.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.LBL_FillingDrainingGasTemperature)
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.TXT_FillingDrainingGasTemperature)
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.CMB_FillingDrainingGasTemperatureUnits)
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.LBL_FillingDrainingGasCdA)
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.CHK_FillingDrainingVentProperties)
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.TXT_FillingDrainingGasCdA)
        Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.CMB_FillingDrainingGasCdAUnits)
        Me.FRM_FillingDrainingVentProperties.ForeColor = System.Drawing.Color.Cornsilk
        Me.FRM_FillingDrainingVentProperties.Location = New System.Drawing.Point(11, 340)
        Me.FRM_FillingDrainingVentProperties.Name = "FRM_FillingDrainingVentProperties"
        Me.FRM_FillingDrainingVentProperties.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_FillingDrainingVentProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FillingDrainingVentProperties.Size = New System.Drawing.Size(288, 96)
        Me.FRM_FillingDrainingVentProperties.TabIndex = 21
        Me.FRM_FillingDrainingVentProperties.TabStop = False
        '
        'LBL_FillingDrainingGasTemperature
        '
        Me.LBL_FillingDrainingGasTemperature.AutoSize = True
        Me.LBL_FillingDrainingGasTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FillingDrainingGasTemperature.Location = New System.Drawing.Point(13, 60)
        Me.LBL_FillingDrainingGasTemperature.Name = "LBL_FillingDrainingGasTemperature"
        Me.LBL_FillingDrainingGasTemperature.Size = New System.Drawing.Size(70, 13)
        Me.LBL_FillingDrainingGasTemperature.TabIndex = 6
        Me.LBL_FillingDrainingGasTemperature.Text = "Temperature:"
        '
        'TXT_FillingDrainingGasTemperature
        '
        Me.TXT_FillingDrainingGasTemperature.AcceptsReturn = True
        Me.TXT_FillingDrainingGasTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FillingDrainingGasTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FillingDrainingGasTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FillingDrainingGasTemperature.Location = New System.Drawing.Point(110, 57)
        Me.TXT_FillingDrainingGasTemperature.MaxLength = 0
        Me.TXT_FillingDrainingGasTemperature.Name = "TXT_FillingDrainingGasTemperature"
        Me.TXT_FillingDrainingGasTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FillingDrainingGasTemperature.Size = New System.Drawing.Size(67, 20)
        Me.TXT_FillingDrainingGasTemperature.TabIndex = 4
        '
        'CMB_FillingDrainingGasTemperatureUnits
        '
        Me.CMB_FillingDrainingGasTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FillingDrainingGasTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FillingDrainingGasTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FillingDrainingGasTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FillingDrainingGasTemperatureUnits.Location = New System.Drawing.Point(183, 55)
        Me.CMB_FillingDrainingGasTemperatureUnits.Name = "CMB_FillingDrainingGasTemperatureUnits"
        Me.CMB_FillingDrainingGasTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FillingDrainingGasTemperatureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_FillingDrainingGasTemperatureUnits.TabIndex = 5
        '
        'LBL_FillingDrainingGasCdA
        '
        Me.LBL_FillingDrainingGasCdA.AutoSize = True
        Me.LBL_FillingDrainingGasCdA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FillingDrainingGasCdA.Location = New System.Drawing.Point(13, 31)
        Me.LBL_FillingDrainingGasCdA.Name = "LBL_FillingDrainingGasCdA"
        Me.LBL_FillingDrainingGasCdA.Size = New System.Drawing.Size(52, 13)
        Me.LBL_FillingDrainingGasCdA.TabIndex = 3
        Me.LBL_FillingDrainingGasCdA.Text = "Gas CdA:"
        '
        'CHK_FillingDrainingVentProperties
        '
        Me.CHK_FillingDrainingVentProperties.AutoSize = True
        Me.CHK_FillingDrainingVentProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_FillingDrainingVentProperties.Location = New System.Drawing.Point(5, 0)
        Me.CHK_FillingDrainingVentProperties.Name = "CHK_FillingDrainingVentProperties"
        Me.CHK_FillingDrainingVentProperties.Size = New System.Drawing.Size(120, 17)
        Me.CHK_FillingDrainingVentProperties.TabIndex = 2
        Me.CHK_FillingDrainingVentProperties.Text = "Gas Vent Properties"
        Me.CHK_FillingDrainingVentProperties.UseVisualStyleBackColor = True
        '
        'TXT_FillingDrainingGasCdA
        '
        Me.TXT_FillingDrainingGasCdA.AcceptsReturn = True
        Me.TXT_FillingDrainingGasCdA.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FillingDrainingGasCdA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FillingDrainingGasCdA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FillingDrainingGasCdA.Location = New System.Drawing.Point(110, 28)
        Me.TXT_FillingDrainingGasCdA.MaxLength = 0
        Me.TXT_FillingDrainingGasCdA.Name = "TXT_FillingDrainingGasCdA"
        Me.TXT_FillingDrainingGasCdA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FillingDrainingGasCdA.Size = New System.Drawing.Size(67, 20)
        Me.TXT_FillingDrainingGasCdA.TabIndex = 0
        '
        'CMB_FillingDrainingGasCdAUnits
        '
        Me.CMB_FillingDrainingGasCdAUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FillingDrainingGasCdAUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FillingDrainingGasCdAUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FillingDrainingGasCdAUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FillingDrainingGasCdAUnits.Location = New System.Drawing.Point(183, 26)
        Me.CMB_FillingDrainingGasCdAUnits.Name = "CMB_FillingDrainingGasCdAUnits"
        Me.CMB_FillingDrainingGasCdAUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FillingDrainingGasCdAUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_FillingDrainingGasCdAUnits.TabIndex = 1
        '
        'LBL_FillingDrainingTransientWarning
        '
        Me.LBL_FillingDrainingTransientWarning.ForeColor = System.Drawing.Color.Blue
        Me.LBL_FillingDrainingTransientWarning.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
        Me.LBL_FillingDrainingTransientWarning.Location = New System.Drawing.Point(11, 449)
        Me.LBL_FillingDrainingTransientWarning.Name = "LBL_FillingDrainingTransientWarning"
        Me.LBL_FillingDrainingTransientWarning.Size = New System.Drawing.Size(234, 42)
        Me.LBL_FillingDrainingTransientWarning.TabIndex = 22
        Me.LBL_FillingDrainingTransientWarning.Text = "Filling/Draining Gas Vents are compatible only with Open Percentage valve closure" &
    " transients."
        Me.LBL_FillingDrainingTransientWarning.UseCompatibleTextRendering = True
        '
        'LBL_LayersInfoHelp
        '
        Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
        Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(11, 231)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(234, 42)
        Me.LBL_LayersInfoHelp.TabIndex = 18
        Me.LBL_LayersInfoHelp.TabStop = True
        Me.LBL_LayersInfoHelp.Text = "The settings for junction color, size, name, etc. are now defined on Workspace L" &
    "ayers. Click here for more information."
        Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
        '
        'FRM_SpecialCondition
        '
        Me.FRM_SpecialCondition.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_Closed)
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_None)
        Me.FRM_SpecialCondition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SpecialCondition.Location = New System.Drawing.Point(236, 8)
        Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
        Me.FRM_SpecialCondition.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SpecialCondition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SpecialCondition.Size = New System.Drawing.Size(181, 72)
        Me.FRM_SpecialCondition.TabIndex = 6
        Me.FRM_SpecialCondition.TabStop = False
        Me.FRM_SpecialCondition.Text = "Special Condition"
        '
        'OPT_SpecialCondition_Closed
        '
        Me.OPT_SpecialCondition_Closed.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecialCondition_Closed.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecialCondition_Closed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecialCondition_Closed.Location = New System.Drawing.Point(16, 42)
        Me.OPT_SpecialCondition_Closed.Name = "OPT_SpecialCondition_Closed"
        Me.OPT_SpecialCondition_Closed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecialCondition_Closed.Size = New System.Drawing.Size(79, 19)
        Me.OPT_SpecialCondition_Closed.TabIndex = 1
        Me.OPT_SpecialCondition_Closed.TabStop = True
        Me.OPT_SpecialCondition_Closed.Tag = "1"
        Me.OPT_SpecialCondition_Closed.Text = "Clo&sed"
        Me.OPT_SpecialCondition_Closed.UseVisualStyleBackColor = False
        '
        'OPT_SpecialCondition_None
        '
        Me.OPT_SpecialCondition_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecialCondition_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecialCondition_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(16, 21)
        Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
        Me.OPT_SpecialCondition_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(71, 19)
        Me.OPT_SpecialCondition_None.TabIndex = 0
        Me.OPT_SpecialCondition_None.TabStop = True
        Me.OPT_SpecialCondition_None.Tag = "0"
        Me.OPT_SpecialCondition_None.Text = "&None"
        Me.OPT_SpecialCondition_None.UseVisualStyleBackColor = False
        '
        'FRM_Display
        '
        Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
        Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Display.Location = New System.Drawing.Point(435, 8)
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Display.Size = New System.Drawing.Size(149, 72)
        Me.FRM_Display.TabIndex = 5
        Me.FRM_Display.TabStop = False
        Me.FRM_Display.Text = "Display on Workspace"
        Me.FRM_Display.Visible = False
        '
        'CHK_DisplayName
        '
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
        '
        'CHK_DisplayNumber
        '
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
        '
        'FRM_InitialPressure
        '
        Me.FRM_InitialPressure.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialPressure)
        Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialPressureUnits)
        Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Pressure)
        Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Head)
        Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialTemperatureUnits)
        Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialTemperature)
        Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialPressure)
        Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialTemperature)
        Me.FRM_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_InitialPressure.Location = New System.Drawing.Point(14, 8)
        Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
        Me.FRM_InitialPressure.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_InitialPressure.Size = New System.Drawing.Size(204, 102)
        Me.FRM_InitialPressure.TabIndex = 0
        Me.FRM_InitialPressure.TabStop = False
        Me.FRM_InitialPressure.Text = "Initial Guesses"
        '
        'TXT_InitialPressure
        '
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
        '
        'CMB_InitialPressureUnits
        '
        Me.CMB_InitialPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InitialPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InitialPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InitialPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(89, 35)
        Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
        Me.CMB_InitialPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_InitialPressureUnits.TabIndex = 4
        '
        'OPT_InitialPressure_Pressure
        '
        Me.OPT_InitialPressure_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InitialPressure_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InitialPressure_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InitialPressure_Pressure.Location = New System.Drawing.Point(107, 16)
        Me.OPT_InitialPressure_Pressure.Name = "OPT_InitialPressure_Pressure"
        Me.OPT_InitialPressure_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InitialPressure_Pressure.Size = New System.Drawing.Size(73, 18)
        Me.OPT_InitialPressure_Pressure.TabIndex = 1
        Me.OPT_InitialPressure_Pressure.TabStop = True
        Me.OPT_InitialPressure_Pressure.Tag = "1"
        Me.OPT_InitialPressure_Pressure.Text = "Pressu&re"
        Me.OPT_InitialPressure_Pressure.UseVisualStyleBackColor = False
        '
        'OPT_InitialPressure_Head
        '
        Me.OPT_InitialPressure_Head.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InitialPressure_Head.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InitialPressure_Head.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InitialPressure_Head.Location = New System.Drawing.Point(16, 16)
        Me.OPT_InitialPressure_Head.Name = "OPT_InitialPressure_Head"
        Me.OPT_InitialPressure_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InitialPressure_Head.Size = New System.Drawing.Size(82, 18)
        Me.OPT_InitialPressure_Head.TabIndex = 0
        Me.OPT_InitialPressure_Head.TabStop = True
        Me.OPT_InitialPressure_Head.Tag = "0"
        Me.OPT_InitialPressure_Head.Text = "Hea&d (HGL)"
        Me.OPT_InitialPressure_Head.UseVisualStyleBackColor = False
        '
        'CMB_InitialTemperatureUnits
        '
        Me.CMB_InitialTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InitialTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InitialTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InitialTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(89, 73)
        Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
        Me.CMB_InitialTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_InitialTemperatureUnits.TabIndex = 7
        '
        'TXT_InitialTemperature
        '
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
        '
        'LBL_InitialPressure
        '
        Me.LBL_InitialPressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InitialPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InitialPressure.Location = New System.Drawing.Point(15, 19)
        Me.LBL_InitialPressure.Name = "LBL_InitialPressure"
        Me.LBL_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InitialPressure.Size = New System.Drawing.Size(135, 12)
        Me.LBL_InitialPressure.TabIndex = 2
        Me.LBL_InitialPressure.Text = "Initial &Pressure:"
        '
        'LBL_InitialTemperature
        '
        Me.LBL_InitialTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InitialTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InitialTemperature.Location = New System.Drawing.Point(15, 58)
        Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
        Me.LBL_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InitialTemperature.Size = New System.Drawing.Size(135, 12)
        Me.LBL_InitialTemperature.TabIndex = 5
        Me.LBL_InitialTemperature.Text = "Initial Temperatu&re:"
        '
        'FRM_Design
        '
        Me.FRM_Design.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Design.Controls.Add(Me.TXT_DesignFactorJct)
        Me.FRM_Design.Controls.Add(Me.LBL_DesignFactorJct)
        Me.FRM_Design.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Design.Location = New System.Drawing.Point(14, 120)
        Me.FRM_Design.Name = "FRM_Design"
        Me.FRM_Design.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Design.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Design.Size = New System.Drawing.Size(204, 45)
        Me.FRM_Design.TabIndex = 1
        Me.FRM_Design.TabStop = False
        Me.FRM_Design.Text = "Design Factor"
        '
        'TXT_DesignFactorJct
        '
        Me.TXT_DesignFactorJct.AcceptsReturn = True
        Me.TXT_DesignFactorJct.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DesignFactorJct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DesignFactorJct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DesignFactorJct.Location = New System.Drawing.Point(157, 16)
        Me.TXT_DesignFactorJct.MaxLength = 0
        Me.TXT_DesignFactorJct.Name = "TXT_DesignFactorJct"
        Me.TXT_DesignFactorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DesignFactorJct.Size = New System.Drawing.Size(33, 20)
        Me.TXT_DesignFactorJct.TabIndex = 1
        Me.TXT_DesignFactorJct.Text = "1"
        '
        'LBL_DesignFactorJct
        '
        Me.LBL_DesignFactorJct.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DesignFactorJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DesignFactorJct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DesignFactorJct.Location = New System.Drawing.Point(16, 21)
        Me.LBL_DesignFactorJct.Name = "LBL_DesignFactorJct"
        Me.LBL_DesignFactorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DesignFactorJct.Size = New System.Drawing.Size(133, 17)
        Me.LBL_DesignFactorJct.TabIndex = 0
        Me.LBL_DesignFactorJct.Text = "Junction &Friction Loss:"
        '
        'FRM_Icon
        '
        Me.FRM_Icon.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Icon.Controls.Add(Me.CHK_DefaultIconSize)
        Me.FRM_Icon.Controls.Add(Me.CMB_IconSize)
        Me.FRM_Icon.Controls.Add(Me.BTN_ChangeIcon)
        Me.FRM_Icon.Controls.Add(Me.LBL_IconSize)
        Me.FRM_Icon.Controls.Add(Me.IMG_Icon)
        Me.FRM_Icon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Icon.Location = New System.Drawing.Point(14, 174)
        Me.FRM_Icon.Name = "FRM_Icon"
        Me.FRM_Icon.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Icon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Icon.Size = New System.Drawing.Size(204, 54)
        Me.FRM_Icon.TabIndex = 2
        Me.FRM_Icon.TabStop = False
        Me.FRM_Icon.Text = "Workspace Icon"
        '
        'CHK_DefaultIconSize
        '
        Me.CHK_DefaultIconSize.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DefaultIconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DefaultIconSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(16, 55)
        Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
        Me.CHK_DefaultIconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(180, 17)
        Me.CHK_DefaultIconSize.TabIndex = 1
        Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
        Me.CHK_DefaultIconSize.UseVisualStyleBackColor = False
        '
        'CMB_IconSize
        '
        Me.CMB_IconSize.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IconSize.Enabled = False
        Me.CMB_IconSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IconSize.Location = New System.Drawing.Point(123, 72)
        Me.CMB_IconSize.Name = "CMB_IconSize"
        Me.CMB_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IconSize.Size = New System.Drawing.Size(73, 21)
        Me.CMB_IconSize.TabIndex = 3
        '
        'BTN_ChangeIcon
        '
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
        '
        'LBL_IconSize
        '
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
        '
        'IMG_Icon
        '
        Me.IMG_Icon.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Icon.Location = New System.Drawing.Point(16, 17)
        Me.IMG_Icon.Name = "IMG_Icon"
        Me.IMG_Icon.Size = New System.Drawing.Size(42, 32)
        Me.IMG_Icon.TabIndex = 140
        Me.IMG_Icon.TabStop = False
        '
        'FRM_GroveFlexFlo
        '
        Me.FRM_GroveFlexFlo.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_GroveFlexFlo.Controls.Add(Me.CMB_GroveFlexFloUnits)
        Me.FRM_GroveFlexFlo.Controls.Add(Me.LBL_GroveFlexFlo)
        Me.FRM_GroveFlexFlo.Controls.Add(Me.CHK_GroveFlexFlo)
        Me.FRM_GroveFlexFlo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_GroveFlexFlo.Location = New System.Drawing.Point(11, 290)
        Me.FRM_GroveFlexFlo.Name = "FRM_GroveFlexFlo"
        Me.FRM_GroveFlexFlo.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_GroveFlexFlo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_GroveFlexFlo.Size = New System.Drawing.Size(204, 44)
        Me.FRM_GroveFlexFlo.TabIndex = 4
        Me.FRM_GroveFlexFlo.TabStop = False
        Me.FRM_GroveFlexFlo.Visible = False
        '
        'CMB_GroveFlexFloUnits
        '
        Me.CMB_GroveFlexFloUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_GroveFlexFloUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_GroveFlexFloUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GroveFlexFloUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_GroveFlexFloUnits.Location = New System.Drawing.Point(102, 18)
        Me.CMB_GroveFlexFloUnits.Name = "CMB_GroveFlexFloUnits"
        Me.CMB_GroveFlexFloUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_GroveFlexFloUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_GroveFlexFloUnits.TabIndex = 1
        '
        'LBL_GroveFlexFlo
        '
        Me.LBL_GroveFlexFlo.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GroveFlexFlo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GroveFlexFlo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GroveFlexFlo.Location = New System.Drawing.Point(12, 21)
        Me.LBL_GroveFlexFlo.Name = "LBL_GroveFlexFlo"
        Me.LBL_GroveFlexFlo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GroveFlexFlo.Size = New System.Drawing.Size(92, 18)
        Me.LBL_GroveFlexFlo.TabIndex = 0
        Me.LBL_GroveFlexFlo.Text = "Valve DP Units:"
        '
        'CHK_GroveFlexFlo
        '
        Me.CHK_GroveFlexFlo.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_GroveFlexFlo.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_GroveFlexFlo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_GroveFlexFlo.Location = New System.Drawing.Point(5, 0)
        Me.CHK_GroveFlexFlo.Name = "CHK_GroveFlexFlo"
        Me.CHK_GroveFlexFlo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_GroveFlexFlo.Size = New System.Drawing.Size(188, 18)
        Me.CHK_GroveFlexFlo.TabIndex = 3
        Me.CHK_GroveFlexFlo.Text = "Model Grove Flexflo Surge Reliever"
        Me.CHK_GroveFlexFlo.UseVisualStyleBackColor = False
        Me.CHK_GroveFlexFlo.Visible = False
        '
        'TAB_DesignAlerts
        '
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Size = New System.Drawing.Size(908, 575)
        Me.TAB_DesignAlerts.TabVisible = True
        Me.TAB_DesignAlerts.Text = "&Design Alerts"
        '
        '_FRM_DesignAlerts
        '
        Me._FRM_DesignAlerts.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_DesignAlerts.Controls.Add(Me.Label3)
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
        Me._FRM_DesignAlerts.Size = New System.Drawing.Size(908, 575)
        Me._FRM_DesignAlerts.TabIndex = 0
        Me._FRM_DesignAlerts.Text = "Frame1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(26, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(185, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "D&efined Design Alerts:"
        '
        'BTN_DAInvert
        '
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
        '
        'BTN_DAAll
        '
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
        '
        'BTN_DANone
        '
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
        '
        'BTN_DAManager
        '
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
        '
        'LST_DesignAlerts
        '
        Me.LST_DesignAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_DesignAlerts.CheckOnClick = True
        Me.LST_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_DesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_DesignAlerts.HorizontalScrollbar = True
        Me.LST_DesignAlerts.Location = New System.Drawing.Point(28, 33)
        Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
        Me.LST_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_DesignAlerts.SelectedIndexLast = 0
        Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 109)
        Me.LST_DesignAlerts.TabIndex = 1
        '
        'TAB_Sizing
        '
        Me.TAB_Sizing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Sizing.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Sizing.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_Sizing.Name = "TAB_Sizing"
    End Sub
#Enable Warning IDE0060 ' Remove unused parameter

End Class
