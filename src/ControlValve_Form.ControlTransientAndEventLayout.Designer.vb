Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlValve_Form))
        Me.BTN_EditControlTransGrid_FirstTransient.Name = "BTN_EditControlTransGrid_FirstTransient"
        Me.BTN_EditControlTransGrid_FirstTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditControlTransGrid_FirstTransient.SplitMenu = Nothing
        Me.BTN_EditControlTransGrid_FirstTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditControlTransGrid_FirstTransient.TabIndex = 210
        Me.BTN_EditControlTransGrid_FirstTransient.Text = "         Edit Table"
        Me.BTN_EditControlTransGrid_FirstTransient.UseVisualStyleBackColor = True
        Me.CHK_RepeatControlTransient_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RepeatControlTransient_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RepeatControlTransient_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RepeatControlTransient_FirstTransient.Location = New System.Drawing.Point(5, 233)
        Me.CHK_RepeatControlTransient_FirstTransient.Name = "CHK_RepeatControlTransient_FirstTransient"
        Me.CHK_RepeatControlTransient_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RepeatControlTransient_FirstTransient.Size = New System.Drawing.Size(117, 22)
        Me.CHK_RepeatControlTransient_FirstTransient.TabIndex = 3
        Me.CHK_RepeatControlTransient_FirstTransient.Text = "&Repeat Transient"
        Me.CHK_RepeatControlTransient_FirstTransient.UseVisualStyleBackColor = False
        Me.BTN_ShowControlGraph_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowControlGraph_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowControlGraph_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowControlGraph_FirstTransient.Location = New System.Drawing.Point(114, 208)
        Me.BTN_ShowControlGraph_FirstTransient.Name = "BTN_ShowControlGraph_FirstTransient"
        Me.BTN_ShowControlGraph_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowControlGraph_FirstTransient.Size = New System.Drawing.Size(85, 23)
        Me.BTN_ShowControlGraph_FirstTransient.TabIndex = 2
        Me.BTN_ShowControlGraph_FirstTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowControlGraph_FirstTransient.UseVisualStyleBackColor = False
        Me.GRD_ControlTransientData_FirstTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_ControlTransientData_FirstTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_ControlTransientData_FirstTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ControlTransientData_FirstTransient.ExtendLastCol = True
        Me.GRD_ControlTransientData_FirstTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_ControlTransientData_FirstTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ControlTransientData_FirstTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_ControlTransientData_FirstTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_ControlTransientData_FirstTransient.Name = "GRD_ControlTransientData_FirstTransient"
        Me.GRD_ControlTransientData_FirstTransient.NodeClosedPicture = Nothing
        Me.GRD_ControlTransientData_FirstTransient.NodeOpenPicture = Nothing
        Me.GRD_ControlTransientData_FirstTransient.OutlineCol = -1
        Me.GRD_ControlTransientData_FirstTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_ControlTransientData_FirstTransient.Size = New System.Drawing.Size(242, 197)
        Me.GRD_ControlTransientData_FirstTransient.StyleInfo = resources.GetString("GRD_ControlTransientData_FirstTransient.StyleInfo")
        Me.GRD_ControlTransientData_FirstTransient.TabIndex = 0
        Me.GRD_ControlTransientData_FirstTransient.TreeColor = System.Drawing.Color.DarkGray
        Me.TAB_ControlTransientData_SecondTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ControlTransientData_SecondTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ControlTransientData_SecondTransient.Controls.Add(Me.FRM_ControlTransientTab_SecondTransient)
        Me.TAB_ControlTransientData_SecondTransient.Name = "TAB_ControlTransientData_SecondTransient"
        Me.TAB_ControlTransientData_SecondTransient.Size = New System.Drawing.Size(254, 260)
        Me.TAB_ControlTransientData_SecondTransient.TabVisible = True
        Me.TAB_ControlTransientData_SecondTransient.Text = "S&econd Transient"
        Me.FRM_ControlTransientTab_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ControlTransientTab_SecondTransient.Controls.Add(Me.BTN_EditControlTransGrid_SecondTransient)
        Me.FRM_ControlTransientTab_SecondTransient.Controls.Add(Me.BTN_ShowControlGraph_SecondTransient)
        Me.FRM_ControlTransientTab_SecondTransient.Controls.Add(Me.CHK_RepeatControlTransient_SecondTransient)
        Me.FRM_ControlTransientTab_SecondTransient.Controls.Add(Me.GRD_ControlTransientData_SecondTransient)
        Me.FRM_ControlTransientTab_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_ControlTransientTab_SecondTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_ControlTransientTab_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ControlTransientTab_SecondTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_ControlTransientTab_SecondTransient.Name = "FRM_ControlTransientTab_SecondTransient"
        Me.FRM_ControlTransientTab_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ControlTransientTab_SecondTransient.Size = New System.Drawing.Size(254, 260)
        Me.FRM_ControlTransientTab_SecondTransient.TabIndex = 0
        Me.FRM_ControlTransientTab_SecondTransient.Text = "Frame1"
        Me.BTN_EditControlTransGrid_SecondTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditControlTransGrid_SecondTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditControlTransGrid_SecondTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditControlTransGrid_SecondTransient.Location = New System.Drawing.Point(5, 208)
        Me.BTN_EditControlTransGrid_SecondTransient.Name = "BTN_EditControlTransGrid_SecondTransient"
        Me.BTN_EditControlTransGrid_SecondTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditControlTransGrid_SecondTransient.SplitMenu = Nothing
        Me.BTN_EditControlTransGrid_SecondTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditControlTransGrid_SecondTransient.TabIndex = 211
        Me.BTN_EditControlTransGrid_SecondTransient.Text = "         Edit Table"
        Me.BTN_EditControlTransGrid_SecondTransient.UseVisualStyleBackColor = True
        Me.BTN_ShowControlGraph_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowControlGraph_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowControlGraph_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowControlGraph_SecondTransient.Location = New System.Drawing.Point(114, 208)
        Me.BTN_ShowControlGraph_SecondTransient.Name = "BTN_ShowControlGraph_SecondTransient"
        Me.BTN_ShowControlGraph_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowControlGraph_SecondTransient.Size = New System.Drawing.Size(85, 23)
        Me.BTN_ShowControlGraph_SecondTransient.TabIndex = 2
        Me.BTN_ShowControlGraph_SecondTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowControlGraph_SecondTransient.UseVisualStyleBackColor = False
        Me.CHK_RepeatControlTransient_SecondTransient.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RepeatControlTransient_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RepeatControlTransient_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RepeatControlTransient_SecondTransient.Location = New System.Drawing.Point(5, 233)
        Me.CHK_RepeatControlTransient_SecondTransient.Name = "CHK_RepeatControlTransient_SecondTransient"
        Me.CHK_RepeatControlTransient_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RepeatControlTransient_SecondTransient.Size = New System.Drawing.Size(117, 22)
        Me.CHK_RepeatControlTransient_SecondTransient.TabIndex = 3
        Me.CHK_RepeatControlTransient_SecondTransient.Text = "Repeat Transient"
        Me.CHK_RepeatControlTransient_SecondTransient.UseMnemonic = False
        Me.CHK_RepeatControlTransient_SecondTransient.UseVisualStyleBackColor = False
        Me.GRD_ControlTransientData_SecondTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_ControlTransientData_SecondTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_ControlTransientData_SecondTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ControlTransientData_SecondTransient.ExtendLastCol = True
        Me.GRD_ControlTransientData_SecondTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_ControlTransientData_SecondTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ControlTransientData_SecondTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_ControlTransientData_SecondTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_ControlTransientData_SecondTransient.Name = "GRD_ControlTransientData_SecondTransient"
        Me.GRD_ControlTransientData_SecondTransient.NodeClosedPicture = Nothing
        Me.GRD_ControlTransientData_SecondTransient.NodeOpenPicture = Nothing
        Me.GRD_ControlTransientData_SecondTransient.OutlineCol = -1
        Me.GRD_ControlTransientData_SecondTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_ControlTransientData_SecondTransient.Size = New System.Drawing.Size(242, 197)
        Me.GRD_ControlTransientData_SecondTransient.StyleInfo = resources.GetString("GRD_ControlTransientData_SecondTransient.StyleInfo")
        Me.GRD_ControlTransientData_SecondTransient.TabIndex = 0
        Me.GRD_ControlTransientData_SecondTransient.TreeColor = System.Drawing.Color.DarkGray
        Me.FRM_Event.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualSequential)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Single)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Time)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualCyclic)
        Me.FRM_Event.Controls.Add(Me.TAB_Event)
        Me.FRM_Event.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Event.Location = New System.Drawing.Point(11, 83)
        Me.FRM_Event.Name = "FRM_Event"
        Me.FRM_Event.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Event.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Event.Size = New System.Drawing.Size(330, 350)
        Me.FRM_Event.TabIndex = 1
        Me.FRM_Event.TabStop = False
        Me.FRM_Event.Text = "Initiation of Transient"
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
        Me.OPT_StartTransient_Single.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_Single.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_Single.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_Single.Location = New System.Drawing.Point(22, 36)
        Me.OPT_StartTransient_Single.Name = "OPT_StartTransient_Single"
        Me.OPT_StartTransient_Single.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(90, 19)
        Me.OPT_StartTransient_Single.TabIndex = 2
        Me.OPT_StartTransient_Single.TabStop = True
        Me.OPT_StartTransient_Single.Tag = "1"
        Me.OPT_StartTransient_Single.Text = "&Single Event"
        Me.OPT_StartTransient_Single.UseVisualStyleBackColor = False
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
        Me.TAB_Event.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_Event.Controls.Add(Me.TAB_Event_FirstEvent)
        Me.TAB_Event.Controls.Add(Me.TAB_Event_SecondEvent)
        Me.TAB_Event.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_Event.ImageList = Nothing
        Me.TAB_Event.Location = New System.Drawing.Point(16, 60)
        Me.TAB_Event.Name = "TAB_Event"
        Me.TAB_Event.SelectedIndex = 0
        Me.TAB_Event.SelectedTab = Me.TAB_Event_FirstEvent
        Me.TAB_Event.SelectedTabPage = Me.TAB_Event_FirstEvent
        Me.TAB_Event.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Event.ShowTabs = True
        Me.TAB_Event.Size = New System.Drawing.Size(298, 287)
        Me.TAB_Event.TabIndex = 151
        Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent})
        Me.TAB_Event.TabsSpacing = 0
        Me.TAB_Event_FirstEvent.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_FirstEvent.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_FirstEvent.Controls.Add(Me.FRM_EventTab_FirstEvent)
        Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
        Me.TAB_Event_FirstEvent.Size = New System.Drawing.Size(296, 262)
        Me.TAB_Event_FirstEvent.TabVisible = True
        Me.TAB_Event_FirstEvent.Text = "First Event"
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
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(296, 262)
        Me.FRM_EventTab_FirstEvent.TabIndex = 0
        Me.CMB_EventOperator_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventOperator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventOperator_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventOperator_FirstEvent.Location = New System.Drawing.Point(86, 37)
        Me.CMB_EventOperator_FirstEvent.Name = "CMB_EventOperator_FirstEvent"
        Me.CMB_EventOperator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventOperator_FirstEvent.Size = New System.Drawing.Size(166, 21)
        Me.CMB_EventOperator_FirstEvent.TabIndex = 3
        Me.CMB_EventSecondObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(86, 111)
        Me.CMB_EventSecondObject_FirstEvent.Name = "CMB_EventSecondObject_FirstEvent"
        Me.CMB_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventSecondObject_FirstEvent.TabIndex = 11
        Me.CMB_EventSecondLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondLocation_FirstEvent.Location = New System.Drawing.Point(204, 111)
        Me.CMB_EventSecondLocation_FirstEvent.Name = "CMB_EventSecondLocation_FirstEvent"
        Me.CMB_EventSecondLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventSecondLocation_FirstEvent.TabIndex = 12
        Me.CMB_EventFirstObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(86, 86)
        Me.CMB_EventFirstObject_FirstEvent.Name = "CMB_EventFirstObject_FirstEvent"
        Me.CMB_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventFirstObject_FirstEvent.TabIndex = 8
        Me.CMB_EventFirstLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstLocation_FirstEvent.Location = New System.Drawing.Point(204, 86)
        Me.CMB_EventFirstLocation_FirstEvent.Name = "CMB_EventFirstLocation_FirstEvent"
        Me.CMB_EventFirstLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventFirstLocation_FirstEvent.TabIndex = 9
        Me.TXT_EventValue_FirstEvent.AcceptsReturn = True
        Me.TXT_EventValue_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EventValue_FirstEvent.Location = New System.Drawing.Point(86, 61)
        Me.TXT_EventValue_FirstEvent.MaxLength = 0
        Me.TXT_EventValue_FirstEvent.Name = "TXT_EventValue_FirstEvent"
        Me.TXT_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EventValue_FirstEvent.Size = New System.Drawing.Size(51, 20)
        Me.TXT_EventValue_FirstEvent.TabIndex = 5
        Me.CMB_EventValueUnits_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventValueUnits_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventValueUnits_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventValueUnits_FirstEvent.Location = New System.Drawing.Point(140, 61)
        Me.CMB_EventValueUnits_FirstEvent.Name = "CMB_EventValueUnits_FirstEvent"
        Me.CMB_EventValueUnits_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventValueUnits_FirstEvent.Size = New System.Drawing.Size(112, 21)
        Me.CMB_EventValueUnits_FirstEvent.TabIndex = 6
        Me.CMB_EventParameter_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventParameter_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventParameter_FirstEvent.Location = New System.Drawing.Point(86, 13)
        Me.CMB_EventParameter_FirstEvent.Name = "CMB_EventParameter_FirstEvent"
        Me.CMB_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventParameter_FirstEvent.Size = New System.Drawing.Size(201, 21)
        Me.CMB_EventParameter_FirstEvent.Sorted = True
        Me.CMB_EventParameter_FirstEvent.TabIndex = 1
        Me.LBL_Operator_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operator_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operator_FirstEvent.Location = New System.Drawing.Point(9, 41)
        Me.LBL_Operator_FirstEvent.Name = "LBL_Operator_FirstEvent"
        Me.LBL_Operator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operator_FirstEvent.Size = New System.Drawing.Size(59, 16)
        Me.LBL_Operator_FirstEvent.TabIndex = 2
        Me.LBL_Operator_FirstEvent.Text = "Condition:"
        Me.LBL_EventSecondObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(9, 115)
        Me.LBL_EventSecondObject_FirstEvent.Name = "LBL_EventSecondObject_FirstEvent"
        Me.LBL_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(77, 16)
        Me.LBL_EventSecondObject_FirstEvent.TabIndex = 10
        Me.LBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
        Me.LBL_EventFirstObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(9, 90)
        Me.LBL_EventFirstObject_FirstEvent.Name = "LBL_EventFirstObject_FirstEvent"
        Me.LBL_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(79, 16)
        Me.LBL_EventFirstObject_FirstEvent.TabIndex = 7
        Me.LBL_EventFirstObject_FirstEvent.Text = "Junction:"
        Me.LBL_EventValue_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventValue_FirstEvent.Location = New System.Drawing.Point(9, 65)
        Me.LBL_EventValue_FirstEvent.Name = "LBL_EventValue_FirstEvent"
        Me.LBL_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventValue_FirstEvent.Size = New System.Drawing.Size(65, 16)
        Me.LBL_EventValue_FirstEvent.TabIndex = 4
        Me.LBL_EventValue_FirstEvent.Text = "Value:"
        Me.LBL_EventParameter_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventParameter_FirstEvent.Location = New System.Drawing.Point(9, 17)
        Me.LBL_EventParameter_FirstEvent.Name = "LBL_EventParameter_FirstEvent"
        Me.LBL_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventParameter_FirstEvent.Size = New System.Drawing.Size(89, 16)
        Me.LBL_EventParameter_FirstEvent.TabIndex = 0
        Me.LBL_EventParameter_FirstEvent.Text = "Event Type:"
        Me.TAB_Event_SecondEvent.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_SecondEvent.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_SecondEvent.Controls.Add(Me.FRM_EventTab_SecondEvent)
        Me.TAB_Event_SecondEvent.Name = "TAB_Event_SecondEvent"
        Me.TAB_Event_SecondEvent.Size = New System.Drawing.Size(296, 262)
        Me.TAB_Event_SecondEvent.TabVisible = True
        Me.TAB_Event_SecondEvent.Text = "S&econd Event"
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
        Me.FRM_EventTab_SecondEvent.Size = New System.Drawing.Size(296, 262)
        Me.FRM_EventTab_SecondEvent.TabIndex = 0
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
        Me.CMB_EventValueUnits_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventValueUnits_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventValueUnits_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventValueUnits_SecondEvent.Location = New System.Drawing.Point(140, 61)
        Me.CMB_EventValueUnits_SecondEvent.Name = "CMB_EventValueUnits_SecondEvent"
        Me.CMB_EventValueUnits_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventValueUnits_SecondEvent.Size = New System.Drawing.Size(112, 21)
        Me.CMB_EventValueUnits_SecondEvent.TabIndex = 6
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
        Me.CMB_EventFirstLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstLocation_SecondEvent.Location = New System.Drawing.Point(204, 86)
        Me.CMB_EventFirstLocation_SecondEvent.Name = "CMB_EventFirstLocation_SecondEvent"
        Me.CMB_EventFirstLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventFirstLocation_SecondEvent.TabIndex = 9
        Me.CMB_EventFirstObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(86, 86)
        Me.CMB_EventFirstObject_SecondEvent.Name = "CMB_EventFirstObject_SecondEvent"
        Me.CMB_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventFirstObject_SecondEvent.TabIndex = 8
        Me.CMB_EventSecondLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondLocation_SecondEvent.Location = New System.Drawing.Point(204, 111)
        Me.CMB_EventSecondLocation_SecondEvent.Name = "CMB_EventSecondLocation_SecondEvent"
        Me.CMB_EventSecondLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventSecondLocation_SecondEvent.TabIndex = 12
        Me.CMB_EventSecondObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(86, 111)
        Me.CMB_EventSecondObject_SecondEvent.Name = "CMB_EventSecondObject_SecondEvent"
        Me.CMB_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventSecondObject_SecondEvent.TabIndex = 11
        Me.CMB_EventOperator_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventOperator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventOperator_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventOperator_SecondEvent.Location = New System.Drawing.Point(86, 37)
        Me.CMB_EventOperator_SecondEvent.Name = "CMB_EventOperator_SecondEvent"
        Me.CMB_EventOperator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventOperator_SecondEvent.Size = New System.Drawing.Size(166, 21)
        Me.CMB_EventOperator_SecondEvent.TabIndex = 3
        Me.LBL_EventParameter_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventParameter_SecondEvent.Location = New System.Drawing.Point(9, 17)
        Me.LBL_EventParameter_SecondEvent.Name = "LBL_EventParameter_SecondEvent"
        Me.LBL_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventParameter_SecondEvent.Size = New System.Drawing.Size(89, 16)
        Me.LBL_EventParameter_SecondEvent.TabIndex = 0
        Me.LBL_EventParameter_SecondEvent.Text = "Event Type:"
        Me.LBL_EventValue_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventValue_SecondEvent.Location = New System.Drawing.Point(9, 65)
        Me.LBL_EventValue_SecondEvent.Name = "LBL_EventValue_SecondEvent"
        Me.LBL_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventValue_SecondEvent.Size = New System.Drawing.Size(65, 16)
        Me.LBL_EventValue_SecondEvent.TabIndex = 4
        Me.LBL_EventValue_SecondEvent.Text = "Value:"
        Me.LBL_EventFirstObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(9, 90)
        Me.LBL_EventFirstObject_SecondEvent.Name = "LBL_EventFirstObject_SecondEvent"
        Me.LBL_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(80, 16)
        Me.LBL_EventFirstObject_SecondEvent.TabIndex = 7
        Me.LBL_EventFirstObject_SecondEvent.Text = "Junction:"
        Me.LBL_EventSecondObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(9, 115)
        Me.LBL_EventSecondObject_SecondEvent.Name = "LBL_EventSecondObject_SecondEvent"
        Me.LBL_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(77, 16)
        Me.LBL_EventSecondObject_SecondEvent.TabIndex = 10
        Me.LBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
        Me.LBL_Operator_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operator_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operator_SecondEvent.Location = New System.Drawing.Point(9, 41)
        Me.LBL_Operator_SecondEvent.Name = "LBL_Operator_SecondEvent"
        Me.LBL_Operator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operator_SecondEvent.Size = New System.Drawing.Size(59, 16)
        Me.LBL_Operator_SecondEvent.TabIndex = 2
        Me.LBL_Operator_SecondEvent.Text = "Condition:"
        Me.FRM_ApplyTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
        Me.FRM_ApplyTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(11, 16)
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ApplyTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(330, 63)
        Me.FRM_ApplyTransient.TabIndex = 0
        Me.FRM_ApplyTransient.TabStop = False
        Me.FRM_ApplyTransient.Text = "Transient Special Condition"
        Me.OPT_ApplyTransient_Ignore.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ApplyTransient_Ignore.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ApplyTransient_Ignore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(11, 36)
        Me.OPT_ApplyTransient_Ignore.Name = "OPT_ApplyTransient_Ignore"
        Me.OPT_ApplyTransient_Ignore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ApplyTransient_Ignore.Size = New System.Drawing.Size(129, 19)
        Me.OPT_ApplyTransient_Ignore.TabIndex = 1
        Me.OPT_ApplyTransient_Ignore.TabStop = True
        Me.OPT_ApplyTransient_Ignore.Tag = "1"
        Me.OPT_ApplyTransient_Ignore.Text = "I&gnore Transient Data"
        Me.OPT_ApplyTransient_Ignore.UseVisualStyleBackColor = False
        Me.OPT_ApplyTransient_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ApplyTransient_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ApplyTransient_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(11, 17)
        Me.OPT_ApplyTransient_None.Name = "OPT_ApplyTransient_None"
        Me.OPT_ApplyTransient_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ApplyTransient_None.Size = New System.Drawing.Size(121, 19)
        Me.OPT_ApplyTransient_None.TabIndex = 0
        Me.OPT_ApplyTransient_None.TabStop = True
        Me.OPT_ApplyTransient_None.Tag = "0"
        Me.OPT_ApplyTransient_None.Text = "&None"
        Me.OPT_ApplyTransient_None.UseVisualStyleBackColor = False
        Me.TAB_Optional.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Optional.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Size = New System.Drawing.Size(749, 450)
        Me.TAB_Optional.TabVisible = True
        Me.TAB_Optional.Text = "O&ptional"
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_OpenPct)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Display)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_InitialPressure)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Icon)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_SpecialCondition)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(749, 450)
        Me._FRM_TabFolder_3.TabIndex = 0
        Me._FRM_TabFolder_3.Text = "Frame1"
        Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
        Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(11, 236)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(222, 42)
        Me.LBL_LayersInfoHelp.TabIndex = 18
        Me.LBL_LayersInfoHelp.TabStop = True
        Me.LBL_LayersInfoHelp.Text = "The settings for junction color, size, name, etc. are now defined on Workspace L" &
    "ayers. Click here for more information."
        Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
        Me.FRM_OpenPct.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_OpenPct.Controls.Add(Me.BTN_EditLossGrid)
        Me.FRM_OpenPct.Controls.Add(Me.BTN_CreateCvOpenPct)
        Me.FRM_OpenPct.Controls.Add(Me.CMB_AutofillGrid)
        Me.FRM_OpenPct.Controls.Add(Me.BTN_AutofillGrid)
        Me.FRM_OpenPct.Controls.Add(Me.TXT_Check)
        Me.FRM_OpenPct.Controls.Add(Me.CMB_FlowAreaUnits)
        Me.FRM_OpenPct.Controls.Add(Me.GRD_PctOpen)
        Me.FRM_OpenPct.Controls.Add(Me.LBL_OptionalColor)
        Me.FRM_OpenPct.Controls.Add(Me.BTN_ShowCVOpenPctGraph)
        Me.FRM_OpenPct.Controls.Add(Me.LBL_Autofill)
        Me.FRM_OpenPct.Controls.Add(Me.LBL_FlowAreaUnits)
        Me.FRM_OpenPct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_OpenPct.Location = New System.Drawing.Point(239, 127)
        Me.FRM_OpenPct.Name = "FRM_OpenPct"
        Me.FRM_OpenPct.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_OpenPct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_OpenPct.Size = New System.Drawing.Size(452, 201)
        Me.FRM_OpenPct.TabIndex = 5
        Me.FRM_OpenPct.TabStop = False
        Me.FRM_OpenPct.Text = "Open Percentage Data"
        Me.BTN_EditLossGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditLossGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditLossGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditLossGrid.Location = New System.Drawing.Point(324, 44)
        Me.BTN_EditLossGrid.Name = "BTN_EditLossGrid"
        Me.BTN_EditLossGrid.Size = New System.Drawing.Size(115, 23)
        Me.BTN_EditLossGrid.SplitMenu = Nothing
        Me.BTN_EditLossGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditLossGrid.TabIndex = 211
        Me.BTN_EditLossGrid.Text = "         Edit Table"
        Me.BTN_EditLossGrid.UseVisualStyleBackColor = True
        Me.BTN_CreateCvOpenPct.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CreateCvOpenPct.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CreateCvOpenPct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CreateCvOpenPct.Location = New System.Drawing.Point(324, 100)
        Me.BTN_CreateCvOpenPct.Name = "BTN_CreateCvOpenPct"
        Me.BTN_CreateCvOpenPct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CreateCvOpenPct.Size = New System.Drawing.Size(115, 23)
        Me.BTN_CreateCvOpenPct.TabIndex = 191
        Me.BTN_CreateCvOpenPct.Text = "Create Cv/Open%..."
        Me.BTN_CreateCvOpenPct.UseVisualStyleBackColor = False
        Me.CMB_AutofillGrid.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AutofillGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AutofillGrid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AutofillGrid.Location = New System.Drawing.Point(324, 171)
        Me.CMB_AutofillGrid.Name = "CMB_AutofillGrid"
        Me.CMB_AutofillGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AutofillGrid.Size = New System.Drawing.Size(54, 21)
        Me.CMB_AutofillGrid.TabIndex = 7
        Me.BTN_AutofillGrid.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AutofillGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AutofillGrid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AutofillGrid.Location = New System.Drawing.Point(381, 171)
        Me.BTN_AutofillGrid.Name = "BTN_AutofillGrid"
        Me.BTN_AutofillGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AutofillGrid.Size = New System.Drawing.Size(58, 21)
        Me.BTN_AutofillGrid.TabIndex = 8
        Me.BTN_AutofillGrid.Text = "Autofill"
        Me.BTN_AutofillGrid.UseVisualStyleBackColor = False
        Me.TXT_Check.AcceptsReturn = True
        Me.TXT_Check.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Check.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Check.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Check.Location = New System.Drawing.Point(168, 7)
        Me.TXT_Check.MaxLength = 0
        Me.TXT_Check.Name = "TXT_Check"
        Me.TXT_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Check.Size = New System.Drawing.Size(49, 20)
        Me.TXT_Check.TabIndex = 0
        Me.TXT_Check.Visible = False
        Me.CMB_FlowAreaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FlowAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FlowAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FlowAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FlowAreaUnits.Location = New System.Drawing.Point(96, 171)
        Me.CMB_FlowAreaUnits.Name = "CMB_FlowAreaUnits"
        Me.CMB_FlowAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FlowAreaUnits.Size = New System.Drawing.Size(87, 21)
        Me.CMB_FlowAreaUnits.TabIndex = 4
        Me.GRD_PctOpen.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_PctOpen.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_PctOpen.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_PctOpen.ExtendLastCol = True
        Me.GRD_PctOpen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_PctOpen.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PctOpen.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_PctOpen.Location = New System.Drawing.Point(12, 22)
        Me.GRD_PctOpen.Name = "GRD_PctOpen"
        Me.GRD_PctOpen.NodeClosedPicture = Nothing
        Me.GRD_PctOpen.NodeOpenPicture = Nothing
        Me.GRD_PctOpen.OutlineCol = -1
        Me.GRD_PctOpen.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_PctOpen.Size = New System.Drawing.Size(301, 137)
        Me.GRD_PctOpen.StyleInfo = resources.GetString("GRD_PctOpen.StyleInfo")
        Me.GRD_PctOpen.TabIndex = 9
        Me.GRD_PctOpen.TreeColor = System.Drawing.Color.DarkGray
        Me.LBL_OptionalColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_OptionalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_OptionalColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptionalColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_OptionalColor.Location = New System.Drawing.Point(322, 139)
        Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
        Me.LBL_OptionalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptionalColor.Size = New System.Drawing.Size(121, 15)
        Me.LBL_OptionalColor.TabIndex = 6
        Me.LBL_OptionalColor.Text = "Optional Data"
        Me.LBL_OptionalColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_ShowCVOpenPctGraph.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowCVOpenPctGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowCVOpenPctGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowCVOpenPctGraph.Location = New System.Drawing.Point(324, 72)
        Me.BTN_ShowCVOpenPctGraph.Name = "BTN_ShowCVOpenPctGraph"
        Me.BTN_ShowCVOpenPctGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowCVOpenPctGraph.Size = New System.Drawing.Size(115, 23)
        Me.BTN_ShowCVOpenPctGraph.TabIndex = 2
        Me.BTN_ShowCVOpenPctGraph.Text = "Sho&w Graph..."
        Me.BTN_ShowCVOpenPctGraph.UseVisualStyleBackColor = False
        Me.LBL_Autofill.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Autofill.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Autofill.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Autofill.Location = New System.Drawing.Point(218, 174)
        Me.LBL_Autofill.Name = "LBL_Autofill"
        Me.LBL_Autofill.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Autofill.Size = New System.Drawing.Size(115, 14)
        Me.LBL_Autofill.TabIndex = 5
        Me.LBL_Autofill.Text = "Open Pct Increment:"
        Me.LBL_FlowAreaUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FlowAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FlowAreaUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FlowAreaUnits.Location = New System.Drawing.Point(9, 174)
        Me.LBL_FlowAreaUnits.Name = "LBL_FlowAreaUnits"
        Me.LBL_FlowAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FlowAreaUnits.Size = New System.Drawing.Size(95, 14)
        Me.LBL_FlowAreaUnits.TabIndex = 3
        Me.LBL_FlowAreaUnits.Text = "Flow Area Units:"
        Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
        Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Display.Location = New System.Drawing.Point(449, 11)
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Display.Size = New System.Drawing.Size(149, 110)
        Me.FRM_Display.TabIndex = 3
        Me.FRM_Display.TabStop = False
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
    End Sub
#End Region
End Class
