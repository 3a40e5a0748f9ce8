Partial Class PipeFittingLoss_Form
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PipeFittingLoss_Form))
		Me._FRM_TabFolder_6.Controls.Add(Me.CHK_ShowFavorites_Entrance)
		Me._FRM_TabFolder_6.Controls.Add(Me.OPT_GridCollapseAll_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.OPT_GridShowAll_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.OPT_GridCollapseToUsed_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.FRM_Source_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.GRD_AddLoss_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_LossK_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_ItemInfo_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_ItemLossHeader_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_ItemLoss_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.IMG_Component_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_TotalK_EntranceExits)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_TitleTotalK_EntranceExits)
		Me._FRM_TabFolder_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_6.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_6.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_6.Name = "_FRM_TabFolder_6"
		Me._FRM_TabFolder_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_6.Size = New System.Drawing.Size(704, 417)
		Me._FRM_TabFolder_6.TabIndex = 0
		Me._FRM_TabFolder_6.Text = "Frame1"
		Me.LBL_TotalEntExit.AutoSize = True
		Me.LBL_TotalEntExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_TotalEntExit.Location = New System.Drawing.Point(255, 374)
		Me.LBL_TotalEntExit.Name = "LBL_TotalEntExit"
		Me.LBL_TotalEntExit.Size = New System.Drawing.Size(75, 13)
		Me.LBL_TotalEntExit.TabIndex = 168
		Me.LBL_TotalEntExit.Text = "Total Applied: "
		Me.CHK_ShowFavorites_Entrance.AutoSize = True
		Me.CHK_ShowFavorites_Entrance.Location = New System.Drawing.Point(22, 85)
		Me.CHK_ShowFavorites_Entrance.Name = "CHK_ShowFavorites_Entrance"
		Me.CHK_ShowFavorites_Entrance.Size = New System.Drawing.Size(123, 17)
		Me.CHK_ShowFavorites_Entrance.TabIndex = 1
		Me.CHK_ShowFavorites_Entrance.Text = "Show Favorites Only"
		Me.CHK_ShowFavorites_Entrance.UseVisualStyleBackColor = True
		Me.FRM_Source_EntranceExits.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Source_EntranceExits.Controls.Add(Me.CHK_Entrance_User)
		Me.FRM_Source_EntranceExits.Controls.Add(Me.CHK_Entrance_Crane)
		Me.FRM_Source_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Source_EntranceExits.Location = New System.Drawing.Point(22, 11)
		Me.FRM_Source_EntranceExits.Name = "FRM_Source_EntranceExits"
		Me.FRM_Source_EntranceExits.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Source_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Source_EntranceExits.Size = New System.Drawing.Size(155, 68)
		Me.FRM_Source_EntranceExits.TabIndex = 0
		Me.FRM_Source_EntranceExits.TabStop = False
		Me.FRM_Source_EntranceExits.Text = "Loss Source"
		Me.CHK_Entrance_User.AutoSize = True
		Me.CHK_Entrance_User.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Entrance_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Entrance_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Entrance_User.Location = New System.Drawing.Point(16, 41)
		Me.CHK_Entrance_User.Name = "CHK_Entrance_User"
		Me.CHK_Entrance_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Entrance_User.Size = New System.Drawing.Size(48, 17)
		Me.CHK_Entrance_User.TabIndex = 1
		Me.CHK_Entrance_User.Text = "&User"
		Me.CHK_Entrance_User.UseVisualStyleBackColor = False
		Me.CHK_Entrance_Crane.AutoSize = True
		Me.CHK_Entrance_Crane.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Entrance_Crane.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Entrance_Crane.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Entrance_Crane.Location = New System.Drawing.Point(16, 22)
		Me.CHK_Entrance_Crane.Name = "CHK_Entrance_Crane"
		Me.CHK_Entrance_Crane.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Entrance_Crane.Size = New System.Drawing.Size(54, 17)
		Me.CHK_Entrance_Crane.TabIndex = 0
		Me.CHK_Entrance_Crane.Text = "C&rane"
		Me.CHK_Entrance_Crane.UseVisualStyleBackColor = False
		Me.GRD_AddLoss_EntranceExits.Cols = 3
		Me.GRD_AddLoss_EntranceExits.ColumnInfo = "3,0,0,0,0,100,Columns:"
		Me.GRD_AddLoss_EntranceExits.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_AddLoss_EntranceExits.EditOptions = CType(42, C1.Win.C1FlexGrid.EditFlags)
		Me.GRD_AddLoss_EntranceExits.FixedCols = 0
		Me.GRD_AddLoss_EntranceExits.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_AddLoss_EntranceExits.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_AddLoss_EntranceExits.Location = New System.Drawing.Point(188, 17)
		Me.GRD_AddLoss_EntranceExits.Name = "GRD_AddLoss_EntranceExits"
		Me.GRD_AddLoss_EntranceExits.NodeClosedPicture = Nothing
		Me.GRD_AddLoss_EntranceExits.NodeOpenPicture = Nothing
		Me.GRD_AddLoss_EntranceExits.OutlineCol = -1
		Me.GRD_AddLoss_EntranceExits.Size = New System.Drawing.Size(460, 352)
		Me.GRD_AddLoss_EntranceExits.StyleInfo = resources.GetString("GRD_AddLoss_EntranceExits.StyleInfo")
		Me.GRD_AddLoss_EntranceExits.TabIndex = 10
		Me.GRD_AddLoss_EntranceExits.TreeColor = System.Drawing.Color.DarkGray
		Me.LBL_LossK_EntranceExits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK_EntranceExits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK_EntranceExits.Location = New System.Drawing.Point(90, 260)
		Me.LBL_LossK_EntranceExits.Name = "LBL_LossK_EntranceExits"
		Me.LBL_LossK_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK_EntranceExits.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK_EntranceExits.TabIndex = 5
		Me.LBL_ItemInfo_EntranceExits.AutoSize = True
		Me.LBL_ItemInfo_EntranceExits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemInfo_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemInfo_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemInfo_EntranceExits.Location = New System.Drawing.Point(50, 227)
		Me.LBL_ItemInfo_EntranceExits.Name = "LBL_ItemInfo_EntranceExits"
		Me.LBL_ItemInfo_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemInfo_EntranceExits.Size = New System.Drawing.Size(130, 13)
		Me.LBL_ItemInfo_EntranceExits.TabIndex = 2
		Me.LBL_ItemInfo_EntranceExits.Text = "Selected Item Information:"
		Me.LBL_ItemLossHeader_EntranceExits.AutoSize = True
		Me.LBL_ItemLossHeader_EntranceExits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLossHeader_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLossHeader_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLossHeader_EntranceExits.Location = New System.Drawing.Point(62, 241)
		Me.LBL_ItemLossHeader_EntranceExits.Name = "LBL_ItemLossHeader_EntranceExits"
		Me.LBL_ItemLossHeader_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLossHeader_EntranceExits.Size = New System.Drawing.Size(123, 13)
		Me.LBL_ItemLossHeader_EntranceExits.TabIndex = 3
		Me.LBL_ItemLossHeader_EntranceExits.Text = "Loss (at current pipe ID):"
		Me.LBL_ItemLoss_EntranceExits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLoss_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLoss_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLoss_EntranceExits.Location = New System.Drawing.Point(16, 262)
		Me.LBL_ItemLoss_EntranceExits.Name = "LBL_ItemLoss_EntranceExits"
		Me.LBL_ItemLoss_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLoss_EntranceExits.Size = New System.Drawing.Size(69, 14)
		Me.LBL_ItemLoss_EntranceExits.TabIndex = 4
		Me.LBL_ItemLoss_EntranceExits.Text = "K:"
		Me.LBL_ItemLoss_EntranceExits.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.IMG_Component_EntranceExits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Component_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Component_EntranceExits.Location = New System.Drawing.Point(90, 299)
		Me.IMG_Component_EntranceExits.Name = "IMG_Component_EntranceExits"
		Me.IMG_Component_EntranceExits.Size = New System.Drawing.Size(90, 70)
		Me.IMG_Component_EntranceExits.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.IMG_Component_EntranceExits.TabIndex = 167
		Me.IMG_Component_EntranceExits.TabStop = False
		Me.IMG_Component_EntranceExits.Visible = False
		Me.LBL_TotalK_EntranceExits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_TotalK_EntranceExits.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_TotalK_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalK_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalK_EntranceExits.Location = New System.Drawing.Point(577, 382)
		Me.LBL_TotalK_EntranceExits.Name = "LBL_TotalK_EntranceExits"
		Me.LBL_TotalK_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalK_EntranceExits.Size = New System.Drawing.Size(71, 18)
		Me.LBL_TotalK_EntranceExits.TabIndex = 9
		Me.LBL_TotalK_EntranceExits.Text = "0.0"
		Me.LBL_TitleTotalK_EntranceExits.BackColor = System.Drawing.Color.Transparent
		Me.LBL_TitleTotalK_EntranceExits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TitleTotalK_EntranceExits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TitleTotalK_EntranceExits.Location = New System.Drawing.Point(336, 382)
		Me.LBL_TitleTotalK_EntranceExits.Name = "LBL_TitleTotalK_EntranceExits"
		Me.LBL_TitleTotalK_EntranceExits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TitleTotalK_EntranceExits.Size = New System.Drawing.Size(233, 14)
		Me.LBL_TitleTotalK_EntranceExits.TabIndex = 8
		Me.LBL_TitleTotalK_EntranceExits.Text = "Total K for Entrances/Exits:"
		Me.LBL_TitleTotalK_EntranceExits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.TAB_Others.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Others.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Others.Controls.Add(Me._FRM_TabFolder_7)
		Me.TAB_Others.Name = "TAB_Others"
		Me.TAB_Others.Size = New System.Drawing.Size(704, 417)
		Me.TAB_Others.TabVisible = True
		Me.TAB_Others.Text = "  O&thers  "
		Me._FRM_TabFolder_7.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_TotalOthers)
		Me._FRM_TabFolder_7.Controls.Add(Me.CHK_ShowFavorites_Other)
		Me._FRM_TabFolder_7.Controls.Add(Me.OPT_GridCollapseAll_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.OPT_GridShowAll_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.OPT_GridCollapseToUsed_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.FRM_Source_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.GRD_AddLoss_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_LossK_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_ItemInfo_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_ItemLossHeader_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_ItemLoss_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.IMG_Component_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_TotalK_Others)
		Me._FRM_TabFolder_7.Controls.Add(Me.LBL_TitleTotalK_Others)
		Me._FRM_TabFolder_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_7.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_7.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_7.Name = "_FRM_TabFolder_7"
		Me._FRM_TabFolder_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_7.Size = New System.Drawing.Size(704, 417)
		Me._FRM_TabFolder_7.TabIndex = 0
		Me._FRM_TabFolder_7.Text = "Frame1"
		Me.LBL_TotalOthers.AutoSize = True
		Me.LBL_TotalOthers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_TotalOthers.Location = New System.Drawing.Point(255, 374)
		Me.LBL_TotalOthers.Name = "LBL_TotalOthers"
		Me.LBL_TotalOthers.Size = New System.Drawing.Size(75, 13)
		Me.LBL_TotalOthers.TabIndex = 169
		Me.LBL_TotalOthers.Text = "Total Applied: "
		Me.CHK_ShowFavorites_Other.AutoSize = True
		Me.CHK_ShowFavorites_Other.Location = New System.Drawing.Point(22, 152)
		Me.CHK_ShowFavorites_Other.Name = "CHK_ShowFavorites_Other"
		Me.CHK_ShowFavorites_Other.Size = New System.Drawing.Size(123, 17)
		Me.CHK_ShowFavorites_Other.TabIndex = 1
		Me.CHK_ShowFavorites_Other.Text = "Show Favorites Only"
		Me.CHK_ShowFavorites_Other.UseVisualStyleBackColor = True
		Me.FRM_Source_Others.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Source_Others.Controls.Add(Me.CHK_Other_User)
		Me.FRM_Source_Others.Controls.Add(Me.CMB_OtherTypes)
		Me.FRM_Source_Others.Controls.Add(Me.CHK_Other_Idelchik)
		Me.FRM_Source_Others.Controls.Add(Me.CHK_Other_Miller)
		Me.FRM_Source_Others.Controls.Add(Me.LBL_OtherTypeTitle)
		Me.FRM_Source_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Source_Others.Location = New System.Drawing.Point(22, 11)
		Me.FRM_Source_Others.Name = "FRM_Source_Others"
		Me.FRM_Source_Others.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Source_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Source_Others.Size = New System.Drawing.Size(155, 135)
		Me.FRM_Source_Others.TabIndex = 0
		Me.FRM_Source_Others.TabStop = False
		Me.FRM_Source_Others.Text = "Loss Source"
		Me.CHK_Other_User.AutoSize = True
		Me.CHK_Other_User.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Other_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Other_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Other_User.Location = New System.Drawing.Point(16, 59)
		Me.CHK_Other_User.Name = "CHK_Other_User"
		Me.CHK_Other_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Other_User.Size = New System.Drawing.Size(48, 17)
		Me.CHK_Other_User.TabIndex = 2
		Me.CHK_Other_User.Text = "&User"
		Me.CHK_Other_User.UseVisualStyleBackColor = False
		Me.CMB_OtherTypes.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_OtherTypes.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_OtherTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_OtherTypes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_OtherTypes.Location = New System.Drawing.Point(14, 97)
		Me.CMB_OtherTypes.Name = "CMB_OtherTypes"
		Me.CMB_OtherTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_OtherTypes.Size = New System.Drawing.Size(131, 21)
		Me.CMB_OtherTypes.TabIndex = 4
		Me.CHK_Other_Idelchik.AutoSize = True
		Me.CHK_Other_Idelchik.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Other_Idelchik.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Other_Idelchik.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Other_Idelchik.Location = New System.Drawing.Point(16, 22)
		Me.CHK_Other_Idelchik.Name = "CHK_Other_Idelchik"
		Me.CHK_Other_Idelchik.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Other_Idelchik.Size = New System.Drawing.Size(63, 17)
		Me.CHK_Other_Idelchik.TabIndex = 0
		Me.CHK_Other_Idelchik.Text = "&Idelchik"
		Me.CHK_Other_Idelchik.UseVisualStyleBackColor = False
		Me.CHK_Other_Miller.AutoSize = True
		Me.CHK_Other_Miller.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Other_Miller.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Other_Miller.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Other_Miller.Location = New System.Drawing.Point(16, 41)
		Me.CHK_Other_Miller.Name = "CHK_Other_Miller"
		Me.CHK_Other_Miller.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Other_Miller.Size = New System.Drawing.Size(50, 17)
		Me.CHK_Other_Miller.TabIndex = 1
		Me.CHK_Other_Miller.Text = "&Miller"
		Me.CHK_Other_Miller.UseVisualStyleBackColor = False
		Me.LBL_OtherTypeTitle.AutoSize = True
		Me.LBL_OtherTypeTitle.BackColor = System.Drawing.Color.Transparent
		Me.LBL_OtherTypeTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_OtherTypeTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_OtherTypeTitle.Location = New System.Drawing.Point(14, 82)
		Me.LBL_OtherTypeTitle.Name = "LBL_OtherTypeTitle"
		Me.LBL_OtherTypeTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_OtherTypeTitle.Size = New System.Drawing.Size(39, 13)
		Me.LBL_OtherTypeTitle.TabIndex = 3
		Me.LBL_OtherTypeTitle.Text = "Ty&pes:"
		Me.GRD_AddLoss_Others.Cols = 3
		Me.GRD_AddLoss_Others.ColumnInfo = "3,0,0,0,0,100,Columns:"
		Me.GRD_AddLoss_Others.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_AddLoss_Others.EditOptions = CType(42, C1.Win.C1FlexGrid.EditFlags)
		Me.GRD_AddLoss_Others.FixedCols = 0
		Me.GRD_AddLoss_Others.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_AddLoss_Others.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_AddLoss_Others.Location = New System.Drawing.Point(188, 17)
		Me.GRD_AddLoss_Others.Name = "GRD_AddLoss_Others"
		Me.GRD_AddLoss_Others.NodeClosedPicture = Nothing
		Me.GRD_AddLoss_Others.NodeOpenPicture = Nothing
		Me.GRD_AddLoss_Others.OutlineCol = 0
		Me.GRD_AddLoss_Others.Size = New System.Drawing.Size(460, 352)
		Me.GRD_AddLoss_Others.StyleInfo = resources.GetString("GRD_AddLoss_Others.StyleInfo")
		Me.GRD_AddLoss_Others.TabIndex = 10
		Me.GRD_AddLoss_Others.Tree.Column = 0
		Me.GRD_AddLoss_Others.TreeColor = System.Drawing.Color.DarkGray
		Me.LBL_LossK_Others.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK_Others.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK_Others.Location = New System.Drawing.Point(90, 260)
		Me.LBL_LossK_Others.Name = "LBL_LossK_Others"
		Me.LBL_LossK_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK_Others.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK_Others.TabIndex = 5
		Me.LBL_ItemInfo_Others.AutoSize = True
		Me.LBL_ItemInfo_Others.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemInfo_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemInfo_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemInfo_Others.Location = New System.Drawing.Point(50, 227)
		Me.LBL_ItemInfo_Others.Name = "LBL_ItemInfo_Others"
		Me.LBL_ItemInfo_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemInfo_Others.Size = New System.Drawing.Size(130, 13)
		Me.LBL_ItemInfo_Others.TabIndex = 2
		Me.LBL_ItemInfo_Others.Text = "Selected Item Information:"
		Me.LBL_ItemLossHeader_Others.AutoSize = True
		Me.LBL_ItemLossHeader_Others.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLossHeader_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLossHeader_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLossHeader_Others.Location = New System.Drawing.Point(62, 241)
		Me.LBL_ItemLossHeader_Others.Name = "LBL_ItemLossHeader_Others"
		Me.LBL_ItemLossHeader_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLossHeader_Others.Size = New System.Drawing.Size(123, 13)
		Me.LBL_ItemLossHeader_Others.TabIndex = 3
		Me.LBL_ItemLossHeader_Others.Text = "Loss (at current pipe ID):"
		Me.LBL_ItemLoss_Others.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLoss_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLoss_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLoss_Others.Location = New System.Drawing.Point(16, 262)
		Me.LBL_ItemLoss_Others.Name = "LBL_ItemLoss_Others"
		Me.LBL_ItemLoss_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLoss_Others.Size = New System.Drawing.Size(69, 14)
		Me.LBL_ItemLoss_Others.TabIndex = 4
		Me.LBL_ItemLoss_Others.Text = "K:"
		Me.LBL_ItemLoss_Others.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.IMG_Component_Others.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Component_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Component_Others.Location = New System.Drawing.Point(90, 299)
		Me.IMG_Component_Others.Name = "IMG_Component_Others"
		Me.IMG_Component_Others.Size = New System.Drawing.Size(90, 70)
		Me.IMG_Component_Others.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.IMG_Component_Others.TabIndex = 168
		Me.IMG_Component_Others.TabStop = False
		Me.IMG_Component_Others.Visible = False
		Me.LBL_TotalK_Others.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_TotalK_Others.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_TotalK_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalK_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalK_Others.Location = New System.Drawing.Point(577, 382)
		Me.LBL_TotalK_Others.Name = "LBL_TotalK_Others"
		Me.LBL_TotalK_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalK_Others.Size = New System.Drawing.Size(71, 18)
		Me.LBL_TotalK_Others.TabIndex = 9
		Me.LBL_TotalK_Others.Text = "0.0"
		Me.LBL_TitleTotalK_Others.BackColor = System.Drawing.Color.Transparent
		Me.LBL_TitleTotalK_Others.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TitleTotalK_Others.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TitleTotalK_Others.Location = New System.Drawing.Point(336, 382)
		Me.LBL_TitleTotalK_Others.Name = "LBL_TitleTotalK_Others"
		Me.LBL_TitleTotalK_Others.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TitleTotalK_Others.Size = New System.Drawing.Size(233, 14)
		Me.LBL_TitleTotalK_Others.TabIndex = 8
		Me.LBL_TitleTotalK_Others.Text = "Total K for Other Components:"
		Me.LBL_TitleTotalK_Others.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.TAB_Flanges.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Flanges.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Flanges.Controls.Add(Me._FRM_TabFolder_8)
		Me.TAB_Flanges.Name = "TAB_Flanges"
		Me.TAB_Flanges.Size = New System.Drawing.Size(704, 417)
		Me.TAB_Flanges.TabVisible = True
		Me.TAB_Flanges.Text = "  Flan&ges    "
		Me._FRM_TabFolder_8.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_TotalFlanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.CHK_ShowFavorites_Flange)
		Me._FRM_TabFolder_8.Controls.Add(Me.FRM_Source_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.OPT_GridCollapseToUsed_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.OPT_GridShowAll_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.OPT_GridCollapseAll_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.GRD_AddLoss_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_TotalK_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_TitleTotalK_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.IMG_Component_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_ItemInfo_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_ItemLossHeader_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_ItemLoss_Flanges)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_LossK_Flanges)
		Me._FRM_TabFolder_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_8.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_8.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_8.Name = "_FRM_TabFolder_8"
		Me._FRM_TabFolder_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_8.Size = New System.Drawing.Size(704, 417)
		Me._FRM_TabFolder_8.TabIndex = 0
		Me._FRM_TabFolder_8.Text = "Frame1"
		Me.LBL_TotalFlanges.AutoSize = True
		Me.LBL_TotalFlanges.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_TotalFlanges.Location = New System.Drawing.Point(255, 374)
		Me.LBL_TotalFlanges.Name = "LBL_TotalFlanges"
		Me.LBL_TotalFlanges.Size = New System.Drawing.Size(75, 13)
		Me.LBL_TotalFlanges.TabIndex = 177
		Me.LBL_TotalFlanges.Text = "Total Applied: "
		Me.CHK_ShowFavorites_Flange.AutoSize = True
		Me.CHK_ShowFavorites_Flange.Location = New System.Drawing.Point(22, 85)
		Me.CHK_ShowFavorites_Flange.Name = "CHK_ShowFavorites_Flange"
		Me.CHK_ShowFavorites_Flange.Size = New System.Drawing.Size(123, 17)
		Me.CHK_ShowFavorites_Flange.TabIndex = 1
		Me.CHK_ShowFavorites_Flange.Text = "Show Favorites Only"
		Me.CHK_ShowFavorites_Flange.UseVisualStyleBackColor = True
		Me.FRM_Source_Flanges.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Source_Flanges.Controls.Add(Me.CHK_Flange_Other)
		Me.FRM_Source_Flanges.Controls.Add(Me.CHK_Flange_User)
		Me.FRM_Source_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Source_Flanges.Location = New System.Drawing.Point(22, 11)
		Me.FRM_Source_Flanges.Name = "FRM_Source_Flanges"
		Me.FRM_Source_Flanges.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Source_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Source_Flanges.Size = New System.Drawing.Size(155, 68)
		Me.FRM_Source_Flanges.TabIndex = 0
		Me.FRM_Source_Flanges.TabStop = False
		Me.FRM_Source_Flanges.Text = "Loss Source"
		Me.CHK_Flange_Other.AutoSize = True
		Me.CHK_Flange_Other.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Flange_Other.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Flange_Other.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Flange_Other.Location = New System.Drawing.Point(16, 22)
		Me.CHK_Flange_Other.Name = "CHK_Flange_Other"
		Me.CHK_Flange_Other.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Flange_Other.Size = New System.Drawing.Size(52, 17)
		Me.CHK_Flange_Other.TabIndex = 0
		Me.CHK_Flange_Other.Text = "Othe&r"
		Me.CHK_Flange_Other.UseVisualStyleBackColor = False
		Me.CHK_Flange_User.AutoSize = True
		Me.CHK_Flange_User.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Flange_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Flange_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Flange_User.Location = New System.Drawing.Point(16, 41)
		Me.CHK_Flange_User.Name = "CHK_Flange_User"
		Me.CHK_Flange_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Flange_User.Size = New System.Drawing.Size(48, 17)
		Me.CHK_Flange_User.TabIndex = 1
		Me.CHK_Flange_User.Text = "&User"
		Me.CHK_Flange_User.UseVisualStyleBackColor = False
		Me.GRD_AddLoss_Flanges.Cols = 2
		Me.GRD_AddLoss_Flanges.ColumnInfo = "2,0,0,0,0,100,Columns:"
		Me.GRD_AddLoss_Flanges.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_AddLoss_Flanges.EditOptions = CType(42, C1.Win.C1FlexGrid.EditFlags)
		Me.GRD_AddLoss_Flanges.FixedCols = 0
		Me.GRD_AddLoss_Flanges.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_AddLoss_Flanges.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_AddLoss_Flanges.Location = New System.Drawing.Point(188, 17)
		Me.GRD_AddLoss_Flanges.Name = "GRD_AddLoss_Flanges"
		Me.GRD_AddLoss_Flanges.NodeClosedPicture = Nothing
		Me.GRD_AddLoss_Flanges.NodeOpenPicture = Nothing
		Me.GRD_AddLoss_Flanges.OutlineCol = -1
		Me.GRD_AddLoss_Flanges.Size = New System.Drawing.Size(460, 352)
		Me.GRD_AddLoss_Flanges.StyleInfo = resources.GetString("GRD_AddLoss_Flanges.StyleInfo")
		Me.GRD_AddLoss_Flanges.TabIndex = 11
		Me.GRD_AddLoss_Flanges.TreeColor = System.Drawing.Color.DarkGray
		Me.LBL_TotalK_Flanges.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_TotalK_Flanges.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_TotalK_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalK_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalK_Flanges.Location = New System.Drawing.Point(577, 382)
		Me.LBL_TotalK_Flanges.Name = "LBL_TotalK_Flanges"
		Me.LBL_TotalK_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalK_Flanges.Size = New System.Drawing.Size(71, 18)
		Me.LBL_TotalK_Flanges.TabIndex = 10
		Me.LBL_TotalK_Flanges.Text = "0.0"
		Me.LBL_TotalK_Flanges.Visible = False
		Me.LBL_TitleTotalK_Flanges.BackColor = System.Drawing.Color.Transparent
		Me.LBL_TitleTotalK_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TitleTotalK_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TitleTotalK_Flanges.Location = New System.Drawing.Point(336, 382)
		Me.LBL_TitleTotalK_Flanges.Name = "LBL_TitleTotalK_Flanges"
		Me.LBL_TitleTotalK_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TitleTotalK_Flanges.Size = New System.Drawing.Size(233, 14)
		Me.LBL_TitleTotalK_Flanges.TabIndex = 9
		Me.LBL_TitleTotalK_Flanges.Text = "Total K for Bends:"
		Me.LBL_TitleTotalK_Flanges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LBL_TitleTotalK_Flanges.Visible = False
		Me.IMG_Component_Flanges.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Component_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Component_Flanges.Location = New System.Drawing.Point(90, 299)
		Me.IMG_Component_Flanges.Name = "IMG_Component_Flanges"
		Me.IMG_Component_Flanges.Size = New System.Drawing.Size(90, 70)
		Me.IMG_Component_Flanges.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.IMG_Component_Flanges.TabIndex = 176
		Me.IMG_Component_Flanges.TabStop = False
		Me.IMG_Component_Flanges.Visible = False
		Me.LBL_ItemInfo_Flanges.AutoSize = True
		Me.LBL_ItemInfo_Flanges.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemInfo_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemInfo_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemInfo_Flanges.Location = New System.Drawing.Point(50, 227)
		Me.LBL_ItemInfo_Flanges.Name = "LBL_ItemInfo_Flanges"
		Me.LBL_ItemInfo_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemInfo_Flanges.Size = New System.Drawing.Size(130, 13)
		Me.LBL_ItemInfo_Flanges.TabIndex = 2
		Me.LBL_ItemInfo_Flanges.Text = "Selected Item Information:"
		Me.LBL_ItemInfo_Flanges.Visible = False
		Me.LBL_ItemLossHeader_Flanges.AutoSize = True
		Me.LBL_ItemLossHeader_Flanges.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLossHeader_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLossHeader_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLossHeader_Flanges.Location = New System.Drawing.Point(62, 241)
		Me.LBL_ItemLossHeader_Flanges.Name = "LBL_ItemLossHeader_Flanges"
		Me.LBL_ItemLossHeader_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLossHeader_Flanges.Size = New System.Drawing.Size(123, 13)
		Me.LBL_ItemLossHeader_Flanges.TabIndex = 3
		Me.LBL_ItemLossHeader_Flanges.Text = "Loss (at current pipe ID):"
		Me.LBL_ItemLossHeader_Flanges.Visible = False
		Me.LBL_ItemLoss_Flanges.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLoss_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLoss_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLoss_Flanges.Location = New System.Drawing.Point(16, 262)
		Me.LBL_ItemLoss_Flanges.Name = "LBL_ItemLoss_Flanges"
		Me.LBL_ItemLoss_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLoss_Flanges.Size = New System.Drawing.Size(69, 14)
		Me.LBL_ItemLoss_Flanges.TabIndex = 4
		Me.LBL_ItemLoss_Flanges.Text = "K:"
		Me.LBL_ItemLoss_Flanges.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_ItemLoss_Flanges.Visible = False
		Me.LBL_LossK_Flanges.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK_Flanges.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK_Flanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK_Flanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK_Flanges.Location = New System.Drawing.Point(90, 260)
		Me.LBL_LossK_Flanges.Name = "LBL_LossK_Flanges"
		Me.LBL_LossK_Flanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK_Flanges.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK_Flanges.TabIndex = 5
		Me.LBL_LossK_Flanges.Visible = False
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(528, 500)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Help.TabIndex = 3
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(624, 500)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Cancel.TabIndex = 5
		Me.BTN_Cancel.Text = "     Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(624, 470)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
		Me.BTN_OK.TabIndex = 4
		Me.BTN_OK.Text = "&OK"
		Me.BTN_OK.UseVisualStyleBackColor = False
		Me.IML_AreaChange.ColorDepth = System.Windows.Forms.ColorDepth.Depth4Bit
		Me.IML_AreaChange.ImageSize = New System.Drawing.Size(96, 71)
		Me.IML_AreaChange.TransparentColor = System.Drawing.Color.Transparent
		Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_UserDefault.Image = My.Resources.Resources.aft16_load
		Me.BTN_UserDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_UserDefault.Location = New System.Drawing.Point(366, 500)
		Me.BTN_UserDefault.Name = "BTN_UserDefault"
		Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_UserDefault.Size = New System.Drawing.Size(134, 27)
		Me.BTN_UserDefault.TabIndex = 2
		Me.BTN_UserDefault.Text = "Load Favorites"
		Me.BTN_UserDefault.UseVisualStyleBackColor = False
		Me.BTN_SetAsDefault.AutoSize = True
		Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetAsDefault.Image = My.Resources.Resources.tl_Common_1004_save
		Me.BTN_SetAsDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_SetAsDefault.Location = New System.Drawing.Point(366, 470)
		Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
		Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetAsDefault.Size = New System.Drawing.Size(134, 27)
		Me.BTN_SetAsDefault.TabIndex = 1
		Me.BTN_SetAsDefault.Text = "Save Favorites"
		Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
		Me.AcceptButton = Me.BTN_OK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(721, 533)
		Me.Controls.Add(Me.BTN_UserDefault)
		Me.Controls.Add(Me.BTN_SetAsDefault)
		Me.Controls.Add(Me.TAB_Losses)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.SHP_Outline)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(82, 148)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PipeFittingLoss_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Pipe Fittings & Losses"
		Me.SHP_Outline.ResumeLayout(False)
		CType(Me.TAB_Losses, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Losses.ResumeLayout(False)
		Me.TAB_Summary.ResumeLayout(False)
		Me._FRM_TabFolder_0.ResumeLayout(False)
		Me._FRM_TabFolder_0.PerformLayout()
		Me.FRA_PipeInfo.ResumeLayout(False)
		Me.FRA_PipeInfo.PerformLayout()
		Me.TAB_Bends.ResumeLayout(False)
		Me._FRM_TabFolder_1.ResumeLayout(False)
		Me._FRM_TabFolder_1.PerformLayout()
		Me.FRM_Source_Bends.ResumeLayout(False)
		Me.FRM_Source_Bends.PerformLayout()
		CType(Me.GRD_AddLoss_Bends, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_Bends, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Valves.ResumeLayout(False)
		Me._FRM_TabFolder_2.ResumeLayout(False)
		Me._FRM_TabFolder_2.PerformLayout()
		Me.FRM_Source_Valves.ResumeLayout(False)
		Me.FRM_Source_Valves.PerformLayout()
		CType(Me.GRD_AddLoss_Valves, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Butterfly, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_Valves, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_CheckValves.ResumeLayout(False)
		Me._FRM_TabFolder_3.ResumeLayout(False)
		Me._FRM_TabFolder_3.PerformLayout()
		Me.FRM_Source_CheckValves.ResumeLayout(False)
		Me.FRM_Source_CheckValves.PerformLayout()
		CType(Me.GRD_AddLoss_CheckValves, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_CheckValves, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Orifices.ResumeLayout(False)
		Me._FRM_TabFolder_4.ResumeLayout(False)
		Me._FRM_TabFolder_4.PerformLayout()
		Me.FRM_Source_Orifices.ResumeLayout(False)
		Me.FRM_Source_Orifices.PerformLayout()
		CType(Me.GRD_AddLoss_Orifices, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_Orifices, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_AreaChanges.ResumeLayout(False)
		Me._FRM_TabFolder_5.ResumeLayout(False)
		Me._FRM_TabFolder_5.PerformLayout()
		Me.FRA_Available.ResumeLayout(False)
		Me.FRA_AreaChangeTypes.ResumeLayout(False)
		Me.FRA_AreaChangeTypes.PerformLayout()
		Me.FRA_AreaChangeShape.ResumeLayout(False)
		Me.FRA_AreaChangeShape.PerformLayout()
		CType(Me.IMG_Component_AreaChanges, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_EntranceExits.ResumeLayout(False)
		Me._FRM_TabFolder_6.ResumeLayout(False)
		Me._FRM_TabFolder_6.PerformLayout()
		Me.FRM_Source_EntranceExits.ResumeLayout(False)
		Me.FRM_Source_EntranceExits.PerformLayout()
		CType(Me.GRD_AddLoss_EntranceExits, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_EntranceExits, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Others.ResumeLayout(False)
		Me._FRM_TabFolder_7.ResumeLayout(False)
		Me._FRM_TabFolder_7.PerformLayout()
		Me.FRM_Source_Others.ResumeLayout(False)
		Me.FRM_Source_Others.PerformLayout()
		CType(Me.GRD_AddLoss_Others, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_Others, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Flanges.ResumeLayout(False)
		Me._FRM_TabFolder_8.ResumeLayout(False)
		Me._FRM_TabFolder_8.PerformLayout()
		Me.FRM_Source_Flanges.ResumeLayout(False)
		Me.FRM_Source_Flanges.PerformLayout()
		CType(Me.GRD_AddLoss_Flanges, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Component_Flanges, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
