Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Profile.Size = New System.Drawing.Size(435, 379)
        tl_Profile.TabIndex = 0
        Label1.BackColor = System.Drawing.SystemColors.Control
        Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Label1.Location = New System.Drawing.Point(157, 1)
        Label1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Label1.Name = "Label1"
        Label1.Padding = New System.Windows.Forms.Padding(0, 4, 4, 4)
        Label1.Size = New System.Drawing.Size(277, 21)
        Label1.TabIndex = 1
        Label1.Text = "Plot Single or Multiple Paths:"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label1.Visible = False
        pnl_ProfileParameterY2.Controls.Add(Me.cmb_ProfileParametersY2)
        pnl_ProfileParameterY2.Controls.Add(Me.cmb_ProfileY2Units)
        pnl_ProfileParameterY2.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfileParameterY2.Location = New System.Drawing.Point(157, 290)
        pnl_ProfileParameterY2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_ProfileParameterY2.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_ProfileParameterY2.MinimumSize = New System.Drawing.Size(0, 21)
        pnl_ProfileParameterY2.Name = "pnl_ProfileParameterY2"
        pnl_ProfileParameterY2.Size = New System.Drawing.Size(277, 21)
        pnl_ProfileParameterY2.TabIndex = 306
        'cmb_ProfileParametersY2
        '
        Me.cmb_ProfileParametersY2.BackColor = System.Drawing.Color.White
        Me.cmb_ProfileParametersY2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_ProfileParametersY2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_ProfileParametersY2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProfileParametersY2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_ProfileParametersY2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_ProfileParametersY2.Items.AddRange(New Object() {"Multiple Paths (Groups)", "Single Path"})
        Me.cmb_ProfileParametersY2.Location = New System.Drawing.Point(0, 0)
        Me.cmb_ProfileParametersY2.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_ProfileParametersY2.Name = "cmb_ProfileParametersY2"
        Me.cmb_ProfileParametersY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_ProfileParametersY2.Size = New System.Drawing.Size(197, 21)
        Me.cmb_ProfileParametersY2.Sorted = True
        Me.cmb_ProfileParametersY2.TabIndex = 0
        '
        'cmb_ProfileY2Units
        '
        Me.cmb_ProfileY2Units.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_ProfileY2Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_ProfileY2Units.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmb_ProfileY2Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProfileY2Units.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_ProfileY2Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_ProfileY2Units.Location = New System.Drawing.Point(197, 0)
        Me.cmb_ProfileY2Units.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_ProfileY2Units.Name = "cmb_ProfileY2Units"
        Me.cmb_ProfileY2Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_ProfileY2Units.Size = New System.Drawing.Size(80, 21)
        Me.cmb_ProfileY2Units.Sorted = True
        Me.cmb_ProfileY2Units.TabIndex = 1
        lbl_ProfilePipes.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        lbl_ProfilePipes.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfilePipes.Location = New System.Drawing.Point(1, 23)
        lbl_ProfilePipes.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfilePipes.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfilePipes.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfilePipes.Name = "lbl_ProfilePipes"
        lbl_ProfilePipes.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfilePipes.Size = New System.Drawing.Size(155, 21)
        lbl_ProfilePipes.TabIndex = 2
        lbl_ProfilePipes.Text = "Select Pipes:"
        lbl_ProfilePipes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        lbl_ProfilePathType.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfilePathType.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfilePathType.Location = New System.Drawing.Point(1, 1)
        lbl_ProfilePathType.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfilePathType.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfilePathType.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfilePathType.Name = "lbl_ProfilePathType"
        lbl_ProfilePathType.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfilePathType.Size = New System.Drawing.Size(155, 21)
        lbl_ProfilePathType.TabIndex = 0
        lbl_ProfilePathType.Text = "Plot Single or Multiple Paths:"
        lbl_ProfilePathType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_ProfilePathType.Visible = False
        pnl_ProfilePipesDDRight.BackColor = System.Drawing.Color.White
        pnl_ProfilePipesDDRight.Controls.Add(GRD_ProfilePipes)
        pnl_ProfilePipesDDRight.Controls.Add(chklst_ProfilePipes)
        pnl_ProfilePipesDDRight.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfilePipesDDRight.Location = New System.Drawing.Point(157, 45)
        pnl_ProfilePipesDDRight.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_ProfilePipesDDRight.MaximumSize = New System.Drawing.Size(0, 130)
        pnl_ProfilePipesDDRight.Name = "pnl_ProfilePipesDDRight"
        pnl_ProfilePipesDDRight.Padding = New System.Windows.Forms.Padding(4)
        pnl_ProfilePipesDDRight.Size = New System.Drawing.Size(277, 130)
        pnl_ProfilePipesDDRight.TabIndex = 5
        'GRD_ProfilePipes
        '
        Me.GRD_ProfilePipes.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_ProfilePipes.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_ProfilePipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_ProfilePipes.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ProfilePipes.EditOptions = CType((((((C1.Win.C1FlexGrid.EditFlags.AutoSearch Or C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick) _
            Or C1.Win.C1FlexGrid.EditFlags.MultiCheck) _
            Or C1.Win.C1FlexGrid.EditFlags.UseNumericEditor) _
            Or C1.Win.C1FlexGrid.EditFlags.DelayedCommit) _
            Or C1.Win.C1FlexGrid.EditFlags.ExitOnLeftRightKeys), C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_ProfilePipes.ExtendLastCol = True
        Me.GRD_ProfilePipes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_ProfilePipes.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ProfilePipes.Location = New System.Drawing.Point(4, 4)
        Me.GRD_ProfilePipes.Name = "GRD_ProfilePipes"
        Me.GRD_ProfilePipes.NodeClosedPicture = Nothing
        Me.GRD_ProfilePipes.NodeOpenPicture = Nothing
        Me.GRD_ProfilePipes.OutlineCol = -1
        Me.GRD_ProfilePipes.Size = New System.Drawing.Size(269, 122)
        Me.GRD_ProfilePipes.TabIndex = 0
        Me.GRD_ProfilePipes.TreeColor = System.Drawing.Color.DarkGray
        'chklst_ProfilePipes
        '
        Me.chklst_ProfilePipes.BackColor = System.Drawing.SystemColors.Window
        Me.chklst_ProfilePipes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chklst_ProfilePipes.CheckOnClick = True
        Me.chklst_ProfilePipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.chklst_ProfilePipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklst_ProfilePipes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chklst_ProfilePipes.HorizontalScrollbar = True
        Me.chklst_ProfilePipes.IntegralHeight = False
        Me.chklst_ProfilePipes.Location = New System.Drawing.Point(4, 4)
        Me.chklst_ProfilePipes.Margin = New System.Windows.Forms.Padding(1)
        Me.chklst_ProfilePipes.Name = "chklst_ProfilePipes"
        Me.chklst_ProfilePipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chklst_ProfilePipes.SelectedIndexLast = 0
        Me.chklst_ProfilePipes.Size = New System.Drawing.Size(269, 122)
        Me.chklst_ProfilePipes.TabIndex = 0
        Me.chklst_ProfilePipes.ThreeDCheckBoxes = True
        lbl_ProfileParameterY2.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileParameterY2.Cursor = System.Windows.Forms.Cursors.Default
        lbl_ProfileParameterY2.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileParameterY2.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_ProfileParameterY2.Location = New System.Drawing.Point(1, 290)
        lbl_ProfileParameterY2.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileParameterY2.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileParameterY2.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileParameterY2.Name = "lbl_ProfileParameterY2"
        lbl_ProfileParameterY2.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileParameterY2.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_ProfileParameterY2.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileParameterY2.TabIndex = 13
        lbl_ProfileParameterY2.Text = "Secondary Parameter:"
        lbl_ProfileParameterY2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_ProfileParameter.RENVEVIACollapseControlLeft = lbl_ProfileParameterY2
        lbl_ProfileParameter.RENVEVIACollapseControlRight = pnl_ProfileParameterY2
        lbl_ProfileParameter.RENVEVIACollapseText = "Parameter:"
        lbl_ProfileParameter.RENVEVIACollapseTip = "Show Secondary Y-Axis Parameter"
        lbl_ProfileParameter.RENVEVIADisplayAllItems = False
        lbl_ProfileParameter.RENVEVIAExpandText = "Primary Parameter:"
        lbl_ProfileParameter.RENVEVIAExpandTip = "Hide Secondary Y-Axis Parameter"
        lbl_ProfileParameter.RENVEVIAListControl = Nothing
        lbl_ProfileParameter.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileParameter.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileParameter.Location = New System.Drawing.Point(1, 268)
        lbl_ProfileParameter.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileParameter.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileParameter.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileParameter.Name = "lbl_ProfileParameter"
        lbl_ProfileParameter.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileParameter.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileParameter.SuppressButtonClick = False
        lbl_ProfileParameter.TabIndex = 12
        lbl_ProfileParameter.Text = "Parameter:"
        lbl_ProfileParameter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        pnl_ProfilePipes.BackColor = System.Drawing.SystemColors.Control
        pnl_ProfilePipes.Controls.Add(pnl_ProfilePipeListCommands)
        pnl_ProfilePipes.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfilePipes.Location = New System.Drawing.Point(1, 45)
        pnl_ProfilePipes.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        pnl_ProfilePipes.MaximumSize = New System.Drawing.Size(0, 130)
        pnl_ProfilePipes.MinimumSize = New System.Drawing.Size(0, 130)
        pnl_ProfilePipes.Name = "pnl_ProfilePipes"
        pnl_ProfilePipes.Padding = New System.Windows.Forms.Padding(4)
        pnl_ProfilePipes.Size = New System.Drawing.Size(155, 130)
        pnl_ProfilePipes.TabIndex = 4
        pnl_ProfilePipeListCommands.BackColor = System.Drawing.SystemColors.Control
        pnl_ProfilePipeListCommands.Controls.Add(btn_ProfilePipesSelectList_Special)
        pnl_ProfilePipeListCommands.Controls.Add(btn_ProfilePipesSelectList_Workspace)
        pnl_ProfilePipeListCommands.Controls.Add(btn_ProfilePipesSelectList_Invert)
        pnl_ProfilePipeListCommands.Controls.Add(btn_ProfilePipesSelectList_None)
        pnl_ProfilePipeListCommands.Controls.Add(btn_ProfilePipesSelectList_All)
        pnl_ProfilePipeListCommands.Dock = System.Windows.Forms.DockStyle.Right
        pnl_ProfilePipeListCommands.Location = New System.Drawing.Point(77, 4)
        pnl_ProfilePipeListCommands.Margin = New System.Windows.Forms.Padding(1)
        pnl_ProfilePipeListCommands.Name = "pnl_ProfilePipeListCommands"
        pnl_ProfilePipeListCommands.Size = New System.Drawing.Size(74, 122)
        pnl_ProfilePipeListCommands.TabIndex = 221
        'btn_ProfilePipesSelectList_Special
        '
        btn_ProfilePipesSelectList_Special.AutoSize = True
        btn_ProfilePipesSelectList_Special.Cursor = System.Windows.Forms.Cursors.Default
        btn_ProfilePipesSelectList_Special.Dock = System.Windows.Forms.DockStyle.Top
        btn_ProfilePipesSelectList_Special.ForeColor = System.Drawing.SystemColors.ControlText
        btn_ProfilePipesSelectList_Special.Location = New System.Drawing.Point(0, 92)
        btn_ProfilePipesSelectList_Special.MaximumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Special.MinimumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Special.Name = "btn_ProfilePipesSelectList_Special"
        btn_ProfilePipesSelectList_Special.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_ProfilePipesSelectList_Special.Size = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Special.TabIndex = 4
        btn_ProfilePipesSelectList_Special.Text = "Special..."
        btn_ProfilePipesSelectList_Special.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(btn_ProfilePipesSelectList_Special, "Select Special")
        btn_ProfilePipesSelectList_Special.UseVisualStyleBackColor = False
        'btn_ProfilePipesSelectList_Workspace
        '
        btn_ProfilePipesSelectList_Workspace.AutoSize = True
        btn_ProfilePipesSelectList_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        btn_ProfilePipesSelectList_Workspace.Dock = System.Windows.Forms.DockStyle.Top
        btn_ProfilePipesSelectList_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        btn_ProfilePipesSelectList_Workspace.Location = New System.Drawing.Point(0, 69)
        btn_ProfilePipesSelectList_Workspace.MaximumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Workspace.MinimumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Workspace.Name = "btn_ProfilePipesSelectList_Workspace"
        btn_ProfilePipesSelectList_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_ProfilePipesSelectList_Workspace.Size = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Workspace.TabIndex = 3
        btn_ProfilePipesSelectList_Workspace.Text = "Workspace"
        btn_ProfilePipesSelectList_Workspace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(btn_ProfilePipesSelectList_Workspace, "Select Pipes selected on Workspace")
        btn_ProfilePipesSelectList_Workspace.UseVisualStyleBackColor = False
        'btn_ProfilePipesSelectList_Invert
        '
        btn_ProfilePipesSelectList_Invert.AutoSize = True
        btn_ProfilePipesSelectList_Invert.Cursor = System.Windows.Forms.Cursors.Default
        btn_ProfilePipesSelectList_Invert.Dock = System.Windows.Forms.DockStyle.Top
        btn_ProfilePipesSelectList_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        btn_ProfilePipesSelectList_Invert.Location = New System.Drawing.Point(0, 46)
        btn_ProfilePipesSelectList_Invert.MaximumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Invert.MinimumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Invert.Name = "btn_ProfilePipesSelectList_Invert"
        btn_ProfilePipesSelectList_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_ProfilePipesSelectList_Invert.Size = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_Invert.TabIndex = 2
        btn_ProfilePipesSelectList_Invert.Text = "Invert"
        btn_ProfilePipesSelectList_Invert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(btn_ProfilePipesSelectList_Invert, "Invert Selection")
        btn_ProfilePipesSelectList_Invert.UseVisualStyleBackColor = False
        'btn_ProfilePipesSelectList_None
        '
        btn_ProfilePipesSelectList_None.AutoSize = True
        btn_ProfilePipesSelectList_None.Cursor = System.Windows.Forms.Cursors.Default
        btn_ProfilePipesSelectList_None.Dock = System.Windows.Forms.DockStyle.Top
        btn_ProfilePipesSelectList_None.ForeColor = System.Drawing.SystemColors.ControlText
        btn_ProfilePipesSelectList_None.Location = New System.Drawing.Point(0, 23)
        btn_ProfilePipesSelectList_None.MaximumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_None.MinimumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_None.Name = "btn_ProfilePipesSelectList_None"
        btn_ProfilePipesSelectList_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_ProfilePipesSelectList_None.Size = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_None.TabIndex = 1
        btn_ProfilePipesSelectList_None.Text = "&None"
        btn_ProfilePipesSelectList_None.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(btn_ProfilePipesSelectList_None, "Select None")
        btn_ProfilePipesSelectList_None.UseVisualStyleBackColor = False
        'btn_ProfilePipesSelectList_All
        '
        btn_ProfilePipesSelectList_All.AutoSize = True
        btn_ProfilePipesSelectList_All.Cursor = System.Windows.Forms.Cursors.Default
        btn_ProfilePipesSelectList_All.Dock = System.Windows.Forms.DockStyle.Top
        btn_ProfilePipesSelectList_All.ForeColor = System.Drawing.SystemColors.ControlText
        btn_ProfilePipesSelectList_All.Location = New System.Drawing.Point(0, 0)
        btn_ProfilePipesSelectList_All.MaximumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_All.MinimumSize = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_All.Name = "btn_ProfilePipesSelectList_All"
        btn_ProfilePipesSelectList_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_ProfilePipesSelectList_All.Size = New System.Drawing.Size(74, 23)
        btn_ProfilePipesSelectList_All.TabIndex = 0
        btn_ProfilePipesSelectList_All.Text = "&All"
        btn_ProfilePipesSelectList_All.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(btn_ProfilePipesSelectList_All, "Select All")
        btn_ProfilePipesSelectList_All.UseVisualStyleBackColor = False
        pnl_ProfileParameterY1.Controls.Add(Me.cmb_ProfileParameters)
        pnl_ProfileParameterY1.Controls.Add(Me.cmb_ProfileYUnits)
        pnl_ProfileParameterY1.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfileParameterY1.Location = New System.Drawing.Point(157, 268)
        pnl_ProfileParameterY1.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_ProfileParameterY1.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_ProfileParameterY1.Name = "pnl_ProfileParameterY1"
        pnl_ProfileParameterY1.Size = New System.Drawing.Size(277, 21)
        pnl_ProfileParameterY1.TabIndex = 305
        'cmb_ProfileParameters
        '
        Me.cmb_ProfileParameters.BackColor = System.Drawing.Color.White
        Me.cmb_ProfileParameters.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_ProfileParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_ProfileParameters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProfileParameters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_ProfileParameters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_ProfileParameters.Items.AddRange(New Object() {"Multiple Paths (Groups)", "Single Path"})
        Me.cmb_ProfileParameters.Location = New System.Drawing.Point(0, 0)
        Me.cmb_ProfileParameters.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_ProfileParameters.Name = "cmb_ProfileParameters"
        Me.cmb_ProfileParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_ProfileParameters.Size = New System.Drawing.Size(197, 21)
        Me.cmb_ProfileParameters.Sorted = True
        Me.cmb_ProfileParameters.TabIndex = 0
        '
        'cmb_ProfileYUnits
        '
        Me.cmb_ProfileYUnits.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_ProfileYUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_ProfileYUnits.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmb_ProfileYUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProfileYUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_ProfileYUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_ProfileYUnits.Location = New System.Drawing.Point(197, 0)
        Me.cmb_ProfileYUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_ProfileYUnits.Name = "cmb_ProfileYUnits"
        Me.cmb_ProfileYUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_ProfileYUnits.Size = New System.Drawing.Size(80, 21)
        Me.cmb_ProfileYUnits.Sorted = True
        Me.cmb_ProfileYUnits.TabIndex = 1
        'cmb_ProfilePathType
        '
        Me.cmb_ProfilePathType.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_ProfilePathType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_ProfilePathType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ProfilePathType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_ProfilePathType.FormattingEnabled = True
        Me.cmb_ProfilePathType.Items.AddRange(New Object() {"Plot Single Path", "Plot Multiple Paths Using Groups"})
        Me.cmb_ProfilePathType.Location = New System.Drawing.Point(157, 23)
        Me.cmb_ProfilePathType.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_ProfilePathType.Name = "cmb_ProfilePathType"
        Me.cmb_ProfilePathType.Size = New System.Drawing.Size(277, 21)
        Me.cmb_ProfilePathType.TabIndex = 3
        lbl_ProfileXUnits.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileXUnits.Cursor = System.Windows.Forms.Cursors.Default
        lbl_ProfileXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileXUnits.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_ProfileXUnits.Location = New System.Drawing.Point(1, 202)
        lbl_ProfileXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileXUnits.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileXUnits.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileXUnits.Name = "lbl_ProfileXUnits"
        lbl_ProfileXUnits.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_ProfileXUnits.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileXUnits.TabIndex = 6
        lbl_ProfileXUnits.Text = "X Axis Units:"
        lbl_ProfileXUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        cmb_ProfileXUnits.BackColor = System.Drawing.SystemColors.Window
        cmb_ProfileXUnits.Cursor = System.Windows.Forms.Cursors.Default
        cmb_ProfileXUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_ProfileXUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_ProfileXUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_ProfileXUnits.ForeColor = System.Drawing.SystemColors.WindowText
        cmb_ProfileXUnits.Location = New System.Drawing.Point(157, 202)
        cmb_ProfileXUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_ProfileXUnits.Name = "cmb_ProfileXUnits"
        cmb_ProfileXUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmb_ProfileXUnits.Size = New System.Drawing.Size(277, 21)
        cmb_ProfileXUnits.TabIndex = 7
        lbl_ProfileAnimate.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileAnimate.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileAnimate.Location = New System.Drawing.Point(1, 224)
        lbl_ProfileAnimate.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileAnimate.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileAnimate.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileAnimate.Name = "lbl_ProfileAnimate"
        lbl_ProfileAnimate.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileAnimate.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileAnimate.TabIndex = 8
        lbl_ProfileAnimate.Text = "Animate Using:"
        lbl_ProfileAnimate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        pnl_ProfileAnimate.BackColor = System.Drawing.Color.White
        pnl_ProfileAnimate.Controls.Add(Opt_ProfileAnimateSolver)
        pnl_ProfileAnimate.Controls.Add(Opt_ProfileAnimateOutput)
        pnl_ProfileAnimate.Controls.Add(opt_ProfileAnimateNone)
        pnl_ProfileAnimate.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfileAnimate.Location = New System.Drawing.Point(157, 224)
        pnl_ProfileAnimate.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_ProfileAnimate.MaximumSize = New System.Drawing.Size(0, 21)
        pnl_ProfileAnimate.MinimumSize = New System.Drawing.Size(21, 0)
        pnl_ProfileAnimate.Name = "pnl_ProfileAnimate"
        pnl_ProfileAnimate.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        pnl_ProfileAnimate.Size = New System.Drawing.Size(277, 21)
        pnl_ProfileAnimate.TabIndex = 9
        'Opt_ProfileAnimateSolver
        '
        Opt_ProfileAnimateSolver.AutoSize = True
        Opt_ProfileAnimateSolver.Dock = System.Windows.Forms.DockStyle.Left
        Opt_ProfileAnimateSolver.Location = New System.Drawing.Point(112, 0)
        Opt_ProfileAnimateSolver.Name = "Opt_ProfileAnimateSolver"
        Opt_ProfileAnimateSolver.Size = New System.Drawing.Size(55, 21)
        Opt_ProfileAnimateSolver.TabIndex = 2
        Opt_ProfileAnimateSolver.Text = "Solver"
        Opt_ProfileAnimateSolver.UseVisualStyleBackColor = True
        'Opt_ProfileAnimateOutput
        '
        Opt_ProfileAnimateOutput.AutoSize = True
        Opt_ProfileAnimateOutput.Dock = System.Windows.Forms.DockStyle.Left
        Opt_ProfileAnimateOutput.Location = New System.Drawing.Point(55, 0)
        Opt_ProfileAnimateOutput.Name = "Opt_ProfileAnimateOutput"
        Opt_ProfileAnimateOutput.Size = New System.Drawing.Size(57, 21)
        Opt_ProfileAnimateOutput.TabIndex = 1
        Opt_ProfileAnimateOutput.Text = "Output"
        Opt_ProfileAnimateOutput.UseVisualStyleBackColor = True
        'opt_ProfileAnimateNone
        '
        opt_ProfileAnimateNone.AutoSize = True
        opt_ProfileAnimateNone.Checked = True
        opt_ProfileAnimateNone.Dock = System.Windows.Forms.DockStyle.Left
        opt_ProfileAnimateNone.Location = New System.Drawing.Point(4, 0)
        opt_ProfileAnimateNone.Name = "opt_ProfileAnimateNone"
        opt_ProfileAnimateNone.Size = New System.Drawing.Size(51, 21)
        opt_ProfileAnimateNone.TabIndex = 0
        opt_ProfileAnimateNone.TabStop = True
        opt_ProfileAnimateNone.Text = "None"
        opt_ProfileAnimateNone.UseVisualStyleBackColor = True
        lbl_ProfileAnimationTimeUnits.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileAnimationTimeUnits.Cursor = System.Windows.Forms.Cursors.Default
        lbl_ProfileAnimationTimeUnits.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileAnimationTimeUnits.ForeColor = System.Drawing.SystemColors.ControlText
        lbl_ProfileAnimationTimeUnits.Location = New System.Drawing.Point(1, 246)
        lbl_ProfileAnimationTimeUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileAnimationTimeUnits.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileAnimationTimeUnits.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileAnimationTimeUnits.Name = "lbl_ProfileAnimationTimeUnits"
        lbl_ProfileAnimationTimeUnits.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileAnimationTimeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_ProfileAnimationTimeUnits.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileAnimationTimeUnits.TabIndex = 10
        lbl_ProfileAnimationTimeUnits.Text = "Animation Time Units:"
        lbl_ProfileAnimationTimeUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        cmb_ProfileAnimationTimeUnits.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_ProfileAnimationTimeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_ProfileAnimationTimeUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_ProfileAnimationTimeUnits.FormattingEnabled = True
        cmb_ProfileAnimationTimeUnits.Items.AddRange(New Object() {"None", "Maximum and Minimum", "Maximum", "Minimum"})
        cmb_ProfileAnimationTimeUnits.Location = New System.Drawing.Point(157, 246)
        cmb_ProfileAnimationTimeUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_ProfileAnimationTimeUnits.Name = "cmb_ProfileAnimationTimeUnits"
        cmb_ProfileAnimationTimeUnits.Size = New System.Drawing.Size(277, 21)
        cmb_ProfileAnimationTimeUnits.TabIndex = 11
        lbl_ProfileMaxMin.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileMaxMin.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileMaxMin.Location = New System.Drawing.Point(1, 312)
        lbl_ProfileMaxMin.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileMaxMin.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileMaxMin.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileMaxMin.Name = "lbl_ProfileMaxMin"
        lbl_ProfileMaxMin.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileMaxMin.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileMaxMin.TabIndex = 14
        lbl_ProfileMaxMin.Text = "Show Max/Min:"
        lbl_ProfileMaxMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_ProfileMaxMin.Visible = False
        cmb_ProfileMaxMin.Dock = System.Windows.Forms.DockStyle.Fill
        cmb_ProfileMaxMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmb_ProfileMaxMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmb_ProfileMaxMin.FormattingEnabled = True
        cmb_ProfileMaxMin.Items.AddRange(New Object() {"None", "Maximum and Minimum", "Maximum", "Minimum"})
        cmb_ProfileMaxMin.Location = New System.Drawing.Point(157, 312)
        cmb_ProfileMaxMin.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        cmb_ProfileMaxMin.Name = "cmb_ProfileMaxMin"
        cmb_ProfileMaxMin.Size = New System.Drawing.Size(277, 21)
        cmb_ProfileMaxMin.TabIndex = 15
        cmb_ProfileMaxMin.Visible = False
        lbl_ProfileSteadyState.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileSteadyState.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileSteadyState.Location = New System.Drawing.Point(1, 334)
        lbl_ProfileSteadyState.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        lbl_ProfileSteadyState.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileSteadyState.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileSteadyState.Name = "lbl_ProfileSteadyState"
        lbl_ProfileSteadyState.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileSteadyState.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileSteadyState.TabIndex = 16
        lbl_ProfileSteadyState.Text = "Steady State:"
        lbl_ProfileSteadyState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_ProfileSteadyState.Visible = False
        chk_ProfileSteadyState.BackColor = System.Drawing.Color.White
        chk_ProfileSteadyState.Cursor = System.Windows.Forms.Cursors.Default
        chk_ProfileSteadyState.Dock = System.Windows.Forms.DockStyle.Fill
        chk_ProfileSteadyState.ForeColor = System.Drawing.SystemColors.ControlText
        chk_ProfileSteadyState.Location = New System.Drawing.Point(157, 334)
        chk_ProfileSteadyState.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        chk_ProfileSteadyState.MaximumSize = New System.Drawing.Size(0, 21)
        chk_ProfileSteadyState.Name = "chk_ProfileSteadyState"
        chk_ProfileSteadyState.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_ProfileSteadyState.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_ProfileSteadyState.Size = New System.Drawing.Size(277, 21)
        chk_ProfileSteadyState.TabIndex = 17
        chk_ProfileSteadyState.Text = "Cross-Plot"
        chk_ProfileSteadyState.UseVisualStyleBackColor = False
        chk_ProfileSteadyState.Visible = False
        lbl_ProfileDesignAlert.BackColor = System.Drawing.SystemColors.Control
        lbl_ProfileDesignAlert.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileDesignAlert.Location = New System.Drawing.Point(1, 356)
        lbl_ProfileDesignAlert.Margin = New System.Windows.Forms.Padding(1, 1, 0, 1)
        lbl_ProfileDesignAlert.MaximumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileDesignAlert.MinimumSize = New System.Drawing.Size(0, 21)
        lbl_ProfileDesignAlert.Name = "lbl_ProfileDesignAlert"
        lbl_ProfileDesignAlert.Padding = New System.Windows.Forms.Padding(4)
        lbl_ProfileDesignAlert.Size = New System.Drawing.Size(155, 21)
        lbl_ProfileDesignAlert.TabIndex = 18
        lbl_ProfileDesignAlert.Text = "Design Alert:"
        lbl_ProfileDesignAlert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_ProfileDesignAlert.Visible = False
        chk_ProfileDesignAlerts.BackColor = System.Drawing.Color.White
        chk_ProfileDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        chk_ProfileDesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        chk_ProfileDesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        chk_ProfileDesignAlerts.Location = New System.Drawing.Point(157, 356)
        chk_ProfileDesignAlerts.Margin = New System.Windows.Forms.Padding(1)
        chk_ProfileDesignAlerts.MaximumSize = New System.Drawing.Size(0, 21)
        chk_ProfileDesignAlerts.Name = "chk_ProfileDesignAlerts"
        chk_ProfileDesignAlerts.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        chk_ProfileDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk_ProfileDesignAlerts.Size = New System.Drawing.Size(277, 21)
        chk_ProfileDesignAlerts.TabIndex = 19
        chk_ProfileDesignAlerts.Text = "Cross-Plot"
        chk_ProfileDesignAlerts.UseVisualStyleBackColor = False
        chk_ProfileDesignAlerts.Visible = False
        pnl_ProfileScenarios.BackColor = System.Drawing.SystemColors.Control
        pnl_ProfileScenarios.Controls.Add(btn_ProfileScenario)
        pnl_ProfileScenarios.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfileScenarios.Location = New System.Drawing.Point(1, 176)
        pnl_ProfileScenarios.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        pnl_ProfileScenarios.MaximumSize = New System.Drawing.Size(0, 25)
        pnl_ProfileScenarios.MinimumSize = New System.Drawing.Size(0, 25)
        pnl_ProfileScenarios.Name = "pnl_ProfileScenarios"
        pnl_ProfileScenarios.Padding = New System.Windows.Forms.Padding(4)
        pnl_ProfileScenarios.Size = New System.Drawing.Size(155, 25)
        pnl_ProfileScenarios.TabIndex = 307
        'btn_ProfileScenario
        '
        btn_ProfileScenario.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        btn_ProfileScenario.AutoSize = True
        btn_ProfileScenario.ContextMenuStrip = mnuMultiScenario
        btn_ProfileScenario.Location = New System.Drawing.Point(40, 2)
        btn_ProfileScenario.MaximumSize = New System.Drawing.Size(111, 21)
        btn_ProfileScenario.Name = "btn_ProfileScenario"
        btn_ProfileScenario.Size = New System.Drawing.Size(111, 21)
        btn_ProfileScenario.SplitMenu = Nothing
        btn_ProfileScenario.SplitMenuStrip = mnuMultiScenario
        btn_ProfileScenario.TabIndex = 1
        btn_ProfileScenario.Text = "Multi-scenario..."
        btn_ProfileScenario.UseVisualStyleBackColor = False
        pnl_ProfileScenario.BackColor = System.Drawing.Color.White
        pnl_ProfileScenario.Controls.Add(lbl_ProfileScenario)
        pnl_ProfileScenario.Dock = System.Windows.Forms.DockStyle.Fill
        pnl_ProfileScenario.Location = New System.Drawing.Point(157, 176)
        pnl_ProfileScenario.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        pnl_ProfileScenario.MaximumSize = New System.Drawing.Size(0, 25)
        pnl_ProfileScenario.MinimumSize = New System.Drawing.Size(0, 25)
        pnl_ProfileScenario.Name = "pnl_ProfileScenario"
        pnl_ProfileScenario.Padding = New System.Windows.Forms.Padding(4)
        pnl_ProfileScenario.Size = New System.Drawing.Size(277, 25)
        pnl_ProfileScenario.TabIndex = 308
        'lbl_ProfileScenario
        '
        lbl_ProfileScenario.AutoSize = True
        lbl_ProfileScenario.Dock = System.Windows.Forms.DockStyle.Fill
        lbl_ProfileScenario.Location = New System.Drawing.Point(4, 4)
        lbl_ProfileScenario.Name = "lbl_ProfileScenario"
        lbl_ProfileScenario.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        lbl_ProfileScenario.Size = New System.Drawing.Size(65, 15)
        lbl_ProfileScenario.TabIndex = 2
        lbl_ProfileScenario.Text = "Current Only"
        'tab_Gradeline
        '
        Me.tab_Gradeline.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Window
        Me.tab_Gradeline.Appearance.PageClient.Options.UseBackColor = True
        Me.tab_Gradeline.AutoScroll = True
        Me.tab_Gradeline.Controls.Add(Me.pnl_Gradeline)
        Me.tab_Gradeline.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.tab_Gradeline.Name = "tab_Gradeline"
        Me.tab_Gradeline.Padding = New System.Windows.Forms.Padding(5)
        Me.tab_Gradeline.Size = New System.Drawing.Size(451, 687)
        Me.tab_Gradeline.Text = "&Gradeline"
        'pnl_Gradeline
        '
        Me.pnl_Gradeline.AutoSize = True
        Me.pnl_Gradeline.Controls.Add(Me.tl_Gradeline)
        Me.pnl_Gradeline.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Gradeline.Location = New System.Drawing.Point(5, 5)
        Me.pnl_Gradeline.Name = "pnl_Gradeline"
        Me.pnl_Gradeline.Padding = New System.Windows.Forms.Padding(3)
        Me.pnl_Gradeline.Size = New System.Drawing.Size(441, 376)
        Me.pnl_Gradeline.TabIndex = 0
        'tl_Gradeline
        '
        tl_Gradeline.RENVEVIACellHeight = 20
        tl_Gradeline.RENVEVIAColorLeft = System.Drawing.SystemColors.Control
        tl_Gradeline.RENVEVIAColorRight = System.Drawing.Color.White
        tl_Gradeline.RENVEVIAControlborder = 1
        tl_Gradeline.RENVEVIAControlPadding = 4
        tl_Gradeline.RENVEVIAHeightAdjust = 1
        tl_Gradeline.RENVEVIAPerformLayout = True
        tl_Gradeline.BackColor = System.Drawing.Color.DarkGray
        tl_Gradeline.ColumnCount = 2
        tl_Gradeline.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        tl_Gradeline.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 283.0!))
        tl_Gradeline.Controls.Add(Me.cmb_GradelineAnimationTimeUnits, 1, 8)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineAnimationTimeUnits, 0, 8)
        tl_Gradeline.Controls.Add(Me.pnl_GradelineMaxMin, 1, 6)
        tl_Gradeline.Controls.Add(Me.pnl_GradelineAnimate, 1, 7)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineSteadyState, 0, 9)
        tl_Gradeline.Controls.Add(Me.chk_GradelineSteadyState, 1, 9)
        tl_Gradeline.Controls.Add(Me.pnl_GradelineParameters, 1, 3)
        tl_Gradeline.Controls.Add(Me.lbl_GradelinePathType, 0, 0)
        tl_Gradeline.Controls.Add(Me.pnl_GradelinePipesDDRight, 1, 1)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineMaxMin, 0, 6)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineAnimate, 0, 7)
        tl_Gradeline.Controls.Add(Me.cmb_GradelinePathType, 1, 0)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineParametersDDLeft, 0, 3)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineDesignAlert, 0, 10)
        tl_Gradeline.Controls.Add(Me.chk_GradelineDesignAlerts, 1, 10)
        tl_Gradeline.Controls.Add(Me.pnl_GradelinePipes, 0, 1)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineXUnits, 0, 5)
        tl_Gradeline.Controls.Add(Me.cmb_GradelineXUnits, 1, 5)
        tl_Gradeline.Controls.Add(Me.lbl_GradelineYUnits, 0, 4)
        tl_Gradeline.Controls.Add(Me.cmb_GradelineYUnits, 1, 4)
        tl_Gradeline.Dock = System.Windows.Forms.DockStyle.Top
        tl_Gradeline.Location = New System.Drawing.Point(3, 3)
        tl_Gradeline.Name = "tl_Gradeline"
        tl_Gradeline.RowCount = 11
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 131.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle())
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        tl_Gradeline.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        tl_Gradeline.Size = New System.Drawing.Size(435, 370)
        tl_Gradeline.TabIndex = 0
        'cmb_GradelineAnimationTimeUnits
        '
        Me.cmb_GradelineAnimationTimeUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_GradelineAnimationTimeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GradelineAnimationTimeUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmb_GradelineAnimationTimeUnits.FormattingEnabled = True
        Me.cmb_GradelineAnimationTimeUnits.Items.AddRange(New Object() {"None", "Maximum and Minimum", "Maximum", "Minimum"})
        Me.cmb_GradelineAnimationTimeUnits.Location = New System.Drawing.Point(153, 303)
        Me.cmb_GradelineAnimationTimeUnits.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.cmb_GradelineAnimationTimeUnits.Name = "cmb_GradelineAnimationTimeUnits"
        Me.cmb_GradelineAnimationTimeUnits.Size = New System.Drawing.Size(281, 21)
        Me.cmb_GradelineAnimationTimeUnits.TabIndex = 15
        'lbl_GradelineAnimationTimeUnits
        '
        Me.lbl_GradelineAnimationTimeUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_GradelineAnimationTimeUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_GradelineAnimationTimeUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_GradelineAnimationTimeUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_GradelineAnimationTimeUnits.Location = New System.Drawing.Point(1, 303)
        Me.lbl_GradelineAnimationTimeUnits.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_GradelineAnimationTimeUnits.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_GradelineAnimationTimeUnits.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_GradelineAnimationTimeUnits.Name = "lbl_GradelineAnimationTimeUnits"
        Me.lbl_GradelineAnimationTimeUnits.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_GradelineAnimationTimeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_GradelineAnimationTimeUnits.Size = New System.Drawing.Size(151, 21)
        Me.lbl_GradelineAnimationTimeUnits.TabIndex = 14
        Me.lbl_GradelineAnimationTimeUnits.Text = "Animation Time Units:"
        Me.lbl_GradelineAnimationTimeUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'pnl_GradelineMaxMin
        '
        Me.pnl_GradelineMaxMin.BackColor = System.Drawing.Color.White
        Me.pnl_GradelineMaxMin.Controls.Add(Me.chk_GradelineMin)
        Me.pnl_GradelineMaxMin.Controls.Add(Me.chk_GradelineMax)
        Me.pnl_GradelineMaxMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_GradelineMaxMin.Location = New System.Drawing.Point(153, 259)
        Me.pnl_GradelineMaxMin.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_GradelineMaxMin.MaximumSize = New System.Drawing.Size(0, 21)
        Me.pnl_GradelineMaxMin.MinimumSize = New System.Drawing.Size(21, 0)
        Me.pnl_GradelineMaxMin.Name = "pnl_GradelineMaxMin"
        Me.pnl_GradelineMaxMin.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.pnl_GradelineMaxMin.Size = New System.Drawing.Size(281, 21)
        Me.pnl_GradelineMaxMin.TabIndex = 11
        'chk_GradelineMin
        '
        Me.chk_GradelineMin.BackColor = System.Drawing.Color.White
        Me.chk_GradelineMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_GradelineMin.Dock = System.Windows.Forms.DockStyle.Left
        Me.chk_GradelineMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_GradelineMin.Location = New System.Drawing.Point(74, 0)
        Me.chk_GradelineMin.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.chk_GradelineMin.MaximumSize = New System.Drawing.Size(0, 21)
        Me.chk_GradelineMin.Name = "chk_GradelineMin"
        Me.chk_GradelineMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_GradelineMin.Size = New System.Drawing.Size(68, 21)
        Me.chk_GradelineMin.TabIndex = 1
        Me.chk_GradelineMin.Tag = ""
        Me.chk_GradelineMin.Text = "Minimum"
        Me.chk_GradelineMin.UseVisualStyleBackColor = False
        'chk_GradelineMax
        '
        Me.chk_GradelineMax.AutoSize = True
        Me.chk_GradelineMax.BackColor = System.Drawing.Color.White
        Me.chk_GradelineMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_GradelineMax.Dock = System.Windows.Forms.DockStyle.Left
        Me.chk_GradelineMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_GradelineMax.Location = New System.Drawing.Point(4, 0)
        Me.chk_GradelineMax.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.chk_GradelineMax.MaximumSize = New System.Drawing.Size(0, 21)
        Me.chk_GradelineMax.Name = "chk_GradelineMax"
        Me.chk_GradelineMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_GradelineMax.Size = New System.Drawing.Size(70, 21)
        Me.chk_GradelineMax.TabIndex = 0
        Me.chk_GradelineMax.Tag = ""
        Me.chk_GradelineMax.Text = "Maximum"
        Me.chk_GradelineMax.UseVisualStyleBackColor = False
        'pnl_GradelineAnimate
        '
        Me.pnl_GradelineAnimate.BackColor = System.Drawing.Color.White
        Me.pnl_GradelineAnimate.Controls.Add(Me.OPT_GradelineAnimateSolver)
        Me.pnl_GradelineAnimate.Controls.Add(Me.OPT_GradelineAnimateOutput)
        Me.pnl_GradelineAnimate.Controls.Add(Me.OPT_GradelineAnimateNone)
        Me.pnl_GradelineAnimate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_GradelineAnimate.Location = New System.Drawing.Point(153, 281)
        Me.pnl_GradelineAnimate.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_GradelineAnimate.MaximumSize = New System.Drawing.Size(0, 21)
        Me.pnl_GradelineAnimate.MinimumSize = New System.Drawing.Size(21, 0)
        Me.pnl_GradelineAnimate.Name = "pnl_GradelineAnimate"
        Me.pnl_GradelineAnimate.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.pnl_GradelineAnimate.Size = New System.Drawing.Size(281, 21)
        Me.pnl_GradelineAnimate.TabIndex = 13
        'OPT_GradelineAnimateSolver
        '
        Me.OPT_GradelineAnimateSolver.AutoSize = True
        Me.OPT_GradelineAnimateSolver.Dock = System.Windows.Forms.DockStyle.Left
        Me.OPT_GradelineAnimateSolver.Location = New System.Drawing.Point(112, 0)
        Me.OPT_GradelineAnimateSolver.Name = "OPT_GradelineAnimateSolver"
        Me.OPT_GradelineAnimateSolver.Size = New System.Drawing.Size(55, 21)
        Me.OPT_GradelineAnimateSolver.TabIndex = 2
        Me.OPT_GradelineAnimateSolver.Text = "Solver"
        Me.OPT_GradelineAnimateSolver.UseVisualStyleBackColor = True
        'OPT_GradelineAnimateOutput
        '
        Me.OPT_GradelineAnimateOutput.AutoSize = True
        Me.OPT_GradelineAnimateOutput.Dock = System.Windows.Forms.DockStyle.Left
        Me.OPT_GradelineAnimateOutput.Location = New System.Drawing.Point(55, 0)
        Me.OPT_GradelineAnimateOutput.Name = "OPT_GradelineAnimateOutput"
        Me.OPT_GradelineAnimateOutput.Size = New System.Drawing.Size(57, 21)
        Me.OPT_GradelineAnimateOutput.TabIndex = 1
        Me.OPT_GradelineAnimateOutput.Text = "Output"
        Me.OPT_GradelineAnimateOutput.UseVisualStyleBackColor = True
        'OPT_GradelineAnimateNone
        '
        Me.OPT_GradelineAnimateNone.AutoSize = True
        Me.OPT_GradelineAnimateNone.Checked = True
        Me.OPT_GradelineAnimateNone.Dock = System.Windows.Forms.DockStyle.Left
        Me.OPT_GradelineAnimateNone.Location = New System.Drawing.Point(4, 0)
        Me.OPT_GradelineAnimateNone.Name = "OPT_GradelineAnimateNone"
        Me.OPT_GradelineAnimateNone.Size = New System.Drawing.Size(51, 21)
        Me.OPT_GradelineAnimateNone.TabIndex = 0
        Me.OPT_GradelineAnimateNone.TabStop = True
        Me.OPT_GradelineAnimateNone.Text = "None"
        Me.OPT_GradelineAnimateNone.UseVisualStyleBackColor = True
        'lbl_GradelineSteadyState
        '
        Me.lbl_GradelineSteadyState.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_GradelineSteadyState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_GradelineSteadyState.Location = New System.Drawing.Point(1, 325)
        Me.lbl_GradelineSteadyState.Margin = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.lbl_GradelineSteadyState.MaximumSize = New System.Drawing.Size(0, 21)
        Me.lbl_GradelineSteadyState.MinimumSize = New System.Drawing.Size(0, 21)
        Me.lbl_GradelineSteadyState.Name = "lbl_GradelineSteadyState"
        Me.lbl_GradelineSteadyState.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_GradelineSteadyState.Size = New System.Drawing.Size(151, 21)
        Me.lbl_GradelineSteadyState.TabIndex = 16
        Me.lbl_GradelineSteadyState.Text = "Steady-State:"
        Me.lbl_GradelineSteadyState.TextAlign = System.Drawing.ContentAlignment.TopRight
        'chk_GradelineSteadyState
        '
        Me.chk_GradelineSteadyState.BackColor = System.Drawing.Color.White
        Me.chk_GradelineSteadyState.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_GradelineSteadyState.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chk_GradelineSteadyState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_GradelineSteadyState.Location = New System.Drawing.Point(153, 325)
        Me.chk_GradelineSteadyState.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.chk_GradelineSteadyState.MaximumSize = New System.Drawing.Size(0, 21)
        Me.chk_GradelineSteadyState.Name = "chk_GradelineSteadyState"
        Me.chk_GradelineSteadyState.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.chk_GradelineSteadyState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_GradelineSteadyState.Size = New System.Drawing.Size(281, 21)
        Me.chk_GradelineSteadyState.TabIndex = 17
        Me.chk_GradelineSteadyState.Tag = ""
        Me.chk_GradelineSteadyState.Text = "Cross-Plot"
        Me.chk_GradelineSteadyState.UseVisualStyleBackColor = False
        'pnl_GradelineParameters
        '
        Me.pnl_GradelineParameters.BackColor = System.Drawing.Color.White
        Me.pnl_GradelineParameters.Controls.Add(Me.chklst_GradelineParameters)
        Me.pnl_GradelineParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_GradelineParameters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pnl_GradelineParameters.Location = New System.Drawing.Point(153, 154)
        Me.pnl_GradelineParameters.Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnl_GradelineParameters.Name = "pnl_GradelineParameters"
        Me.pnl_GradelineParameters.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_GradelineParameters.Size = New System.Drawing.Size(281, 60)
        Me.pnl_GradelineParameters.TabIndex = 5
        'chklst_GradelineParameters
        '
        Me.chklst_GradelineParameters.BackColor = System.Drawing.SystemColors.Window
        Me.chklst_GradelineParameters.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chklst_GradelineParameters.CheckOnClick = True
        Me.chklst_GradelineParameters.Cursor = System.Windows.Forms.Cursors.Default
        Me.chklst_GradelineParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chklst_GradelineParameters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chklst_GradelineParameters.IntegralHeight = False
        Me.chklst_GradelineParameters.Items.AddRange(New Object() {"lp[l", "lp[l[p", "lp[l[pl"})
    End Sub

End Class
