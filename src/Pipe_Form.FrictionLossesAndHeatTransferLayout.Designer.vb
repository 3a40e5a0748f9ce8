Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough> Private Sub InitializeComponentPart2()
        Me.TXT_NonCylinder1.MaxLength = 0
        Me.TXT_NonCylinder1.Name = "TXT_NonCylinder1"
        Me.TXT_NonCylinder1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_NonCylinder1.Size = New System.Drawing.Size(78, 20)
        Me.TXT_NonCylinder1.TabIndex = 12
        Me.CMB_NonCylinder2Units.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_NonCylinder2Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_NonCylinder2Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NonCylinder2Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_NonCylinder2Units.Location = New System.Drawing.Point(216, 161)
        Me.CMB_NonCylinder2Units.Name = "CMB_NonCylinder2Units"
        Me.CMB_NonCylinder2Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_NonCylinder2Units.Size = New System.Drawing.Size(95, 21)
        Me.CMB_NonCylinder2Units.TabIndex = 16
        Me.TXT_NonCylinder2.AcceptsReturn = True
        Me.TXT_NonCylinder2.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_NonCylinder2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_NonCylinder2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_NonCylinder2.Location = New System.Drawing.Point(134, 160)
        Me.TXT_NonCylinder2.MaxLength = 0
        Me.TXT_NonCylinder2.Name = "TXT_NonCylinder2"
        Me.TXT_NonCylinder2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_NonCylinder2.Size = New System.Drawing.Size(78, 20)
        Me.TXT_NonCylinder2.TabIndex = 15
        Me.CMB_Size.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Size.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Size.Enabled = False
        Me.CMB_Size.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Size.Location = New System.Drawing.Point(134, 65)
        Me.CMB_Size.Name = "CMB_Size"
        Me.CMB_Size.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Size.Size = New System.Drawing.Size(177, 21)
        Me.CMB_Size.TabIndex = 5
        Me.CMB_Type.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Type.Enabled = False
        Me.CMB_Type.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Type.Location = New System.Drawing.Point(134, 89)
        Me.CMB_Type.Name = "CMB_Type"
        Me.CMB_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Type.Size = New System.Drawing.Size(177, 21)
        Me.CMB_Type.TabIndex = 7
        Me.CMB_Geometry.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Geometry.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Geometry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Geometry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Geometry.Location = New System.Drawing.Point(134, 41)
        Me.CMB_Geometry.Name = "CMB_Geometry"
        Me.CMB_Geometry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Geometry.Size = New System.Drawing.Size(177, 21)
        Me.CMB_Geometry.Sorted = True
        Me.CMB_Geometry.TabIndex = 3
        Me.CMB_Geometry.Tag = "-1"
        Me.TXT_InnerDiameter.AcceptsReturn = True
        Me.TXT_InnerDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_InnerDiameter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_InnerDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_InnerDiameter.Location = New System.Drawing.Point(134, 113)
        Me.TXT_InnerDiameter.MaxLength = 0
        Me.TXT_InnerDiameter.Name = "TXT_InnerDiameter"
        Me.TXT_InnerDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_InnerDiameter.Size = New System.Drawing.Size(78, 20)
        Me.TXT_InnerDiameter.TabIndex = 9
        Me.CMB_InnerDiameterUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InnerDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InnerDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InnerDiameterUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InnerDiameterUnits.Location = New System.Drawing.Point(216, 113)
        Me.CMB_InnerDiameterUnits.Name = "CMB_InnerDiameterUnits"
        Me.CMB_InnerDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InnerDiameterUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_InnerDiameterUnits.TabIndex = 10
        Me.LBL_WallThickness.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_WallThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_WallThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_WallThickness.Location = New System.Drawing.Point(16, 214)
        Me.LBL_WallThickness.Name = "LBL_WallThickness"
        Me.LBL_WallThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_WallThickness.Size = New System.Drawing.Size(107, 14)
        Me.LBL_WallThickness.TabIndex = 20
        Me.LBL_WallThickness.Text = "Wall Thic&kness:"
        Me.LBL_ModulusElasticity.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ModulusElasticity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ModulusElasticity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ModulusElasticity.Location = New System.Drawing.Point(16, 238)
        Me.LBL_ModulusElasticity.Name = "LBL_ModulusElasticity"
        Me.LBL_ModulusElasticity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ModulusElasticity.Size = New System.Drawing.Size(107, 14)
        Me.LBL_ModulusElasticity.TabIndex = 23
        Me.LBL_ModulusElasticity.Text = "Modulu&s of Elasticity:"
        Me.LBL_PoissonRatio.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PoissonRatio.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PoissonRatio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PoissonRatio.Location = New System.Drawing.Point(16, 261)
        Me.LBL_PoissonRatio.Name = "LBL_PoissonRatio"
        Me.LBL_PoissonRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PoissonRatio.Size = New System.Drawing.Size(107, 14)
        Me.LBL_PoissonRatio.TabIndex = 26
        Me.LBL_PoissonRatio.Text = "Poi&sson Ratio:"
        Me.LBL_Scaling2.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Scaling2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Scaling2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Scaling2.Location = New System.Drawing.Point(220, 189)
        Me.LBL_Scaling2.Name = "LBL_Scaling2"
        Me.LBL_Scaling2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Scaling2.Size = New System.Drawing.Size(93, 14)
        Me.LBL_Scaling2.TabIndex = 19
        Me.LBL_Scaling2.Text = "%   (optional)"
        Me.LBL_Material.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Material.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Material.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Material.Location = New System.Drawing.Point(16, 23)
        Me.LBL_Material.Name = "LBL_Material"
        Me.LBL_Material.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Material.Size = New System.Drawing.Size(107, 14)
        Me.LBL_Material.TabIndex = 0
        Me.LBL_Material.Text = "Pipe Mate&rial:"
        Me.LBL_NonCylinder2.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_NonCylinder2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NonCylinder2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NonCylinder2.Location = New System.Drawing.Point(16, 163)
        Me.LBL_NonCylinder2.Name = "LBL_NonCylinder2"
        Me.LBL_NonCylinder2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NonCylinder2.Size = New System.Drawing.Size(107, 14)
        Me.LBL_NonCylinder2.TabIndex = 14
        Me.LBL_NonCylinder2.Text = "Du&ct Height:"
        Me.LBL_NonCylinder1.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_NonCylinder1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NonCylinder1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NonCylinder1.Location = New System.Drawing.Point(16, 140)
        Me.LBL_NonCylinder1.Name = "LBL_NonCylinder1"
        Me.LBL_NonCylinder1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NonCylinder1.Size = New System.Drawing.Size(107, 14)
        Me.LBL_NonCylinder1.TabIndex = 11
        Me.LBL_NonCylinder1.Text = "Duct &Width:"
        Me.LBL_Size.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Size.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Size.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Size.Location = New System.Drawing.Point(16, 68)
        Me.LBL_Size.Name = "LBL_Size"
        Me.LBL_Size.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Size.Size = New System.Drawing.Size(107, 14)
        Me.LBL_Size.TabIndex = 4
        Me.LBL_Size.Text = "Si&ze:"
        Me.LBL_Type.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Type.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Type.Location = New System.Drawing.Point(16, 91)
        Me.LBL_Type.Name = "LBL_Type"
        Me.LBL_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Type.Size = New System.Drawing.Size(107, 14)
        Me.LBL_Type.TabIndex = 6
        Me.LBL_Type.Text = "T&ype:"
        Me.LBL_Geometry.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Geometry.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Geometry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Geometry.Location = New System.Drawing.Point(16, 44)
        Me.LBL_Geometry.Name = "LBL_Geometry"
        Me.LBL_Geometry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Geometry.Size = New System.Drawing.Size(107, 14)
        Me.LBL_Geometry.TabIndex = 2
        Me.LBL_Geometry.Text = "Pipe G&eometry:"
        Me.LBL_InnerDiameter.BackColor = System.Drawing.Color.Transparent
        Me.LBL_InnerDiameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InnerDiameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InnerDiameter.Location = New System.Drawing.Point(16, 116)
        Me.LBL_InnerDiameter.Name = "LBL_InnerDiameter"
        Me.LBL_InnerDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InnerDiameter.Size = New System.Drawing.Size(107, 14)
        Me.LBL_InnerDiameter.TabIndex = 8
        Me.LBL_InnerDiameter.Text = "Inner &Diameter:"
        Me.FRM_Friction.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Friction.Controls.Add(Me.FRM_FrictionDatabase)
        Me.FRM_Friction.Controls.Add(Me.BTN_LoadDefaultFrictionDataSet)
        Me.FRM_Friction.Controls.Add(Me.CMB_FrictionUnits)
        Me.FRM_Friction.Controls.Add(Me.TXT_Friction)
        Me.FRM_Friction.Controls.Add(Me.CMB_FrictionType)
        Me.FRM_Friction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Friction.Location = New System.Drawing.Point(17, 267)
        Me.FRM_Friction.Name = "FRM_Friction"
        Me.FRM_Friction.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Friction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Friction.Size = New System.Drawing.Size(678, 89)
        Me.FRM_Friction.TabIndex = 3
        Me.FRM_Friction.TabStop = False
        Me.FRM_Friction.Text = "Fr&iction Model"
        Me.FRM_FrictionDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FrictionDatabase.Controls.Add(Me.CMB_FrictionDatabase)
        Me.FRM_FrictionDatabase.Controls.Add(Me.OPT_FrictionDatabase_Unspecified)
        Me.FRM_FrictionDatabase.Controls.Add(Me.OPT_FrictionDatabase_Database)
        Me.FRM_FrictionDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FrictionDatabase.Location = New System.Drawing.Point(14, 15)
        Me.FRM_FrictionDatabase.Name = "FRM_FrictionDatabase"
        Me.FRM_FrictionDatabase.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_FrictionDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FrictionDatabase.Size = New System.Drawing.Size(299, 67)
        Me.FRM_FrictionDatabase.TabIndex = 0
        Me.FRM_FrictionDatabase.TabStop = False
        Me.FRM_FrictionDatabase.Text = "Data Set"
        Me.CMB_FrictionDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FrictionDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FrictionDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FrictionDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FrictionDatabase.Location = New System.Drawing.Point(32, 37)
        Me.CMB_FrictionDatabase.Name = "CMB_FrictionDatabase"
        Me.CMB_FrictionDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FrictionDatabase.Size = New System.Drawing.Size(257, 21)
        Me.CMB_FrictionDatabase.TabIndex = 2
        Me.OPT_FrictionDatabase_Unspecified.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FrictionDatabase_Unspecified.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FrictionDatabase_Unspecified.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FrictionDatabase_Unspecified.Location = New System.Drawing.Point(14, 17)
        Me.OPT_FrictionDatabase_Unspecified.Name = "OPT_FrictionDatabase_Unspecified"
        Me.OPT_FrictionDatabase_Unspecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FrictionDatabase_Unspecified.Size = New System.Drawing.Size(108, 19)
        Me.OPT_FrictionDatabase_Unspecified.TabIndex = 0
        Me.OPT_FrictionDatabase_Unspecified.TabStop = True
        Me.OPT_FrictionDatabase_Unspecified.Tag = "0"
        Me.OPT_FrictionDatabase_Unspecified.Text = "User Specified"
        Me.OPT_FrictionDatabase_Unspecified.UseVisualStyleBackColor = False
        Me.OPT_FrictionDatabase_Database.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FrictionDatabase_Database.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FrictionDatabase_Database.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FrictionDatabase_Database.Location = New System.Drawing.Point(14, 37)
        Me.OPT_FrictionDatabase_Database.Name = "OPT_FrictionDatabase_Database"
        Me.OPT_FrictionDatabase_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FrictionDatabase_Database.Size = New System.Drawing.Size(20, 19)
        Me.OPT_FrictionDatabase_Database.TabIndex = 1
        Me.OPT_FrictionDatabase_Database.TabStop = True
        Me.OPT_FrictionDatabase_Database.Tag = "1"
        Me.OPT_FrictionDatabase_Database.UseVisualStyleBackColor = False
        Me.BTN_LoadDefaultFrictionDataSet.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LoadDefaultFrictionDataSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LoadDefaultFrictionDataSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LoadDefaultFrictionDataSet.Location = New System.Drawing.Point(538, 20)
        Me.BTN_LoadDefaultFrictionDataSet.Name = "BTN_LoadDefaultFrictionDataSet"
        Me.BTN_LoadDefaultFrictionDataSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LoadDefaultFrictionDataSet.Size = New System.Drawing.Size(98, 21)
        Me.BTN_LoadDefaultFrictionDataSet.TabIndex = 4
        Me.BTN_LoadDefaultFrictionDataSet.Text = "Load D&efault"
        Me.BTN_LoadDefaultFrictionDataSet.UseVisualStyleBackColor = False
        Me.CMB_FrictionUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FrictionUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FrictionUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FrictionUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FrictionUnits.Location = New System.Drawing.Point(414, 44)
        Me.CMB_FrictionUnits.Name = "CMB_FrictionUnits"
        Me.CMB_FrictionUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FrictionUnits.Size = New System.Drawing.Size(102, 21)
        Me.CMB_FrictionUnits.TabIndex = 3
        Me.TXT_Friction.AcceptsReturn = True
        Me.TXT_Friction.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Friction.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Friction.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Friction.Location = New System.Drawing.Point(323, 44)
        Me.TXT_Friction.MaxLength = 0
        Me.TXT_Friction.Name = "TXT_Friction"
        Me.TXT_Friction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Friction.Size = New System.Drawing.Size(87, 20)
        Me.TXT_Friction.TabIndex = 2
        Me.CMB_FrictionType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FrictionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FrictionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FrictionType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FrictionType.Location = New System.Drawing.Point(323, 20)
        Me.CMB_FrictionType.Name = "CMB_FrictionType"
        Me.CMB_FrictionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FrictionType.Size = New System.Drawing.Size(193, 21)
        Me.CMB_FrictionType.TabIndex = 1
        Me.FRM_Length.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Length.Controls.Add(Me.CHK_IsJctConnector)
        Me.FRM_Length.Controls.Add(Me.TXT_Length)
        Me.FRM_Length.Controls.Add(Me.CMB_Length)
        Me.FRM_Length.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Length.Location = New System.Drawing.Point(357, 12)
        Me.FRM_Length.Name = "FRM_Length"
        Me.FRM_Length.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Length.Size = New System.Drawing.Size(217, 66)
        Me.FRM_Length.TabIndex = 1
        Me.FRM_Length.TabStop = False
        Me.FRM_Length.Text = "Le&ngth"
        Me.TXT_Length.AcceptsReturn = True
        Me.TXT_Length.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Length.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Length.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Length.Location = New System.Drawing.Point(16, 20)
        Me.TXT_Length.MaxLength = 0
        Me.TXT_Length.Name = "TXT_Length"
        Me.TXT_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Length.Size = New System.Drawing.Size(75, 20)
        Me.TXT_Length.TabIndex = 0
        Me.CMB_Length.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Length.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Length.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Length.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Length.Location = New System.Drawing.Point(99, 20)
        Me.CMB_Length.Name = "CMB_Length"
        Me.CMB_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Length.Size = New System.Drawing.Size(106, 21)
        Me.CMB_Length.TabIndex = 1
        Me.TAB_FittingsAndLosses.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_FittingsAndLosses.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_FittingsAndLosses.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_FittingsAndLosses.Name = "TAB_FittingsAndLosses"
        Me.TAB_FittingsAndLosses.Size = New System.Drawing.Size(848, 397)
        Me.TAB_FittingsAndLosses.TabVisible = True
        Me.TAB_FittingsAndLosses.Text = "  Fittings && Lo&sses  "
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.TXT_EquivLength_Total)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_EquivLengthUnits)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_TotalKTitle)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_UseEquivalentLengths)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_ClearAllEquivLength)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_EquivLength_TotalAdj_Units)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_EquivLength_User_Units)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_UseKFactors)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_Losses)
        Me._FRM_TabFolder_1.Controls.Add(Me.TGL_ShowEquivLengths)
        Me._FRM_TabFolder_1.Controls.Add(Me.TXT_EquivLength_TotalAdj)
        Me._FRM_TabFolder_1.Controls.Add(Me.CMB_EquivLengthUnits)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_EquivLength_TotalAdj)
        Me._FRM_TabFolder_1.Controls.Add(Me.TXT_EquivLength_User)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_EquivLength_User)
        Me._FRM_TabFolder_1.Controls.Add(Me.GRD_Equivalent_Lengths)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_PlusDynamicLosses)
        Me._FRM_TabFolder_1.Controls.Add(Me.TXT_TotalK)
        Me._FRM_TabFolder_1.Controls.Add(Me.LST_Summary)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_TotalHeader)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_QuantityTitle)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_KTitle)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_ComponentTitle)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Abbreviations)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_EquivLength_Units)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(848, 398)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        Me.TXT_EquivLength_Total.AcceptsReturn = True
        Me.TXT_EquivLength_Total.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EquivLength_Total.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EquivLength_Total.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TXT_EquivLength_Total.Location = New System.Drawing.Point(700, 337)
        Me.TXT_EquivLength_Total.MaxLength = 0
        Me.TXT_EquivLength_Total.Name = "TXT_EquivLength_Total"
        Me.TXT_EquivLength_Total.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EquivLength_Total.Size = New System.Drawing.Size(75, 20)
        Me.TXT_EquivLength_Total.TabIndex = 25
        Me.LBL_EquivLengthUnits.AutoSize = True
        Me.LBL_EquivLengthUnits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EquivLengthUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EquivLengthUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EquivLengthUnits.Location = New System.Drawing.Point(387, 15)
        Me.LBL_EquivLengthUnits.Name = "LBL_EquivLengthUnits"
        Me.LBL_EquivLengthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EquivLengthUnits.Size = New System.Drawing.Size(123, 13)
        Me.LBL_EquivLengthUnits.TabIndex = 24
        Me.LBL_EquivLengthUnits.Text = "Equivalent Length Units:"
        Me.LBL_TotalKTitle.AutoSize = True
        Me.LBL_TotalKTitle.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TotalKTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TotalKTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TotalKTitle.Location = New System.Drawing.Point(601, 45)
        Me.LBL_TotalKTitle.Name = "LBL_TotalKTitle"
        Me.LBL_TotalKTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TotalKTitle.Size = New System.Drawing.Size(41, 13)
        Me.LBL_TotalKTitle.TabIndex = 18
        Me.LBL_TotalKTitle.Text = "Total K"
        Me.LBL_UseEquivalentLengths.AutoSize = True
        Me.LBL_UseEquivalentLengths.BackColor = System.Drawing.Color.Transparent
        Me.LBL_UseEquivalentLengths.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UseEquivalentLengths.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UseEquivalentLengths.Location = New System.Drawing.Point(160, 15)
        Me.LBL_UseEquivalentLengths.Name = "LBL_UseEquivalentLengths"
        Me.LBL_UseEquivalentLengths.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UseEquivalentLengths.Size = New System.Drawing.Size(120, 13)
        Me.LBL_UseEquivalentLengths.TabIndex = 23
        Me.LBL_UseEquivalentLengths.Text = "Use Equivalent Lengths"
        Me.BTN_ClearAllEquivLength.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearAllEquivLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearAllEquivLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearAllEquivLength.Location = New System.Drawing.Point(26, 242)
        Me.BTN_ClearAllEquivLength.Name = "BTN_ClearAllEquivLength"
        Me.BTN_ClearAllEquivLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearAllEquivLength.Size = New System.Drawing.Size(79, 23)
        Me.BTN_ClearAllEquivLength.TabIndex = 4
        Me.BTN_ClearAllEquivLength.Text = "Clear All Data"
        Me.BTN_ClearAllEquivLength.UseVisualStyleBackColor = False
        Me.LBL_EquivLength_TotalAdj_Units.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EquivLength_TotalAdj_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EquivLength_TotalAdj_Units.ForeColor = System.Drawing.Color.Black
        Me.LBL_EquivLength_TotalAdj_Units.Location = New System.Drawing.Point(598, 353)
        Me.LBL_EquivLength_TotalAdj_Units.Name = "LBL_EquivLength_TotalAdj_Units"
        Me.LBL_EquivLength_TotalAdj_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EquivLength_TotalAdj_Units.Size = New System.Drawing.Size(75, 14)
        Me.LBL_EquivLength_TotalAdj_Units.TabIndex = 16
        Me.LBL_EquivLength_TotalAdj_Units.Text = "meters"
        Me.LBL_EquivLength_User_Units.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EquivLength_User_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EquivLength_User_Units.ForeColor = System.Drawing.Color.Black
        Me.LBL_EquivLength_User_Units.Location = New System.Drawing.Point(598, 318)
        Me.LBL_EquivLength_User_Units.Name = "LBL_EquivLength_User_Units"
        Me.LBL_EquivLength_User_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EquivLength_User_Units.Size = New System.Drawing.Size(75, 14)
        Me.LBL_EquivLength_User_Units.TabIndex = 13
        Me.LBL_EquivLength_User_Units.Text = "meters"
        Me.LBL_UseKFactors.AutoSize = True
        Me.LBL_UseKFactors.BackColor = System.Drawing.Color.Transparent
        Me.LBL_UseKFactors.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UseKFactors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UseKFactors.Location = New System.Drawing.Point(26, 15)
        Me.LBL_UseKFactors.Name = "LBL_UseKFactors"
        Me.LBL_UseKFactors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UseKFactors.Size = New System.Drawing.Size(74, 13)
        Me.LBL_UseKFactors.TabIndex = 22
        Me.LBL_UseKFactors.Text = "Use K Factors"
        Me.BTN_Losses.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Losses.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Losses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Losses.Location = New System.Drawing.Point(518, 316)
        Me.BTN_Losses.Name = "BTN_Losses"
        Me.BTN_Losses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Losses.Size = New System.Drawing.Size(155, 23)
        Me.BTN_Losses.TabIndex = 11
        Me.BTN_Losses.Text = "Specify Fittings && Losses..."
        Me.BTN_Losses.UseVisualStyleBackColor = False
        Me.TGL_ShowEquivLengths.Location = New System.Drawing.Point(100, 12)
        Me.TGL_ShowEquivLengths.Name = "TGL_ShowEquivLengths"
        Me.TGL_ShowEquivLengths.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.TGL_ShowEquivLengths.Properties.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.TGL_ShowEquivLengths.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TGL_ShowEquivLengths.Properties.Appearance.Options.UseBackColor = True
        Me.TGL_ShowEquivLengths.Properties.Appearance.Options.UseForeColor = True
        Me.TGL_ShowEquivLengths.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TGL_ShowEquivLengths.Properties.LookAndFeel.SkinMaskColor = System.Drawing.SystemColors.ControlLight
        Me.TGL_ShowEquivLengths.Properties.LookAndFeel.SkinMaskColor2 = System.Drawing.Color.Black
        Me.TGL_ShowEquivLengths.Properties.LookAndFeel.SkinName = "The Bezier"
        Me.TGL_ShowEquivLengths.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TGL_ShowEquivLengths.Properties.OffText = "Hide"
        Me.TGL_ShowEquivLengths.Properties.OnText = "Show"
        Me.TGL_ShowEquivLengths.Size = New System.Drawing.Size(60, 19)
        Me.TGL_ShowEquivLengths.TabIndex = 21
        Me.TXT_EquivLength_TotalAdj.AcceptsReturn = True
        Me.TXT_EquivLength_TotalAdj.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EquivLength_TotalAdj.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EquivLength_TotalAdj.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TXT_EquivLength_TotalAdj.Location = New System.Drawing.Point(517, 349)
        Me.TXT_EquivLength_TotalAdj.MaxLength = 0
        Me.TXT_EquivLength_TotalAdj.Name = "TXT_EquivLength_TotalAdj"
        Me.TXT_EquivLength_TotalAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EquivLength_TotalAdj.Size = New System.Drawing.Size(75, 20)
        Me.TXT_EquivLength_TotalAdj.TabIndex = 15
        Me.CMB_EquivLengthUnits.FormattingEnabled = True
        Me.CMB_EquivLengthUnits.Location = New System.Drawing.Point(515, 10)
        Me.CMB_EquivLengthUnits.Name = "CMB_EquivLengthUnits"
        Me.CMB_EquivLengthUnits.Size = New System.Drawing.Size(92, 21)
        Me.CMB_EquivLengthUnits.TabIndex = 19
        Me.LBL_EquivLength_TotalAdj.AutoSize = True
        Me.LBL_EquivLength_TotalAdj.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EquivLength_TotalAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EquivLength_TotalAdj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EquivLength_TotalAdj.Location = New System.Drawing.Point(352, 353)
        Me.LBL_EquivLength_TotalAdj.Name = "LBL_EquivLength_TotalAdj"
        Me.LBL_EquivLength_TotalAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EquivLength_TotalAdj.Size = New System.Drawing.Size(157, 13)
        Me.LBL_EquivLength_TotalAdj.TabIndex = 14
        Me.LBL_EquivLength_TotalAdj.Text = "Total Added Equivalent Length:"
        Me.TXT_EquivLength_User.AcceptsReturn = True
        Me.TXT_EquivLength_User.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EquivLength_User.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EquivLength_User.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TXT_EquivLength_User.Location = New System.Drawing.Point(517, 313)
        Me.TXT_EquivLength_User.MaxLength = 0
        Me.TXT_EquivLength_User.Name = "TXT_EquivLength_User"
        Me.TXT_EquivLength_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EquivLength_User.Size = New System.Drawing.Size(75, 20)
        Me.TXT_EquivLength_User.TabIndex = 12
        Me.LBL_EquivLength_User.AutoSize = True
        Me.LBL_EquivLength_User.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EquivLength_User.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EquivLength_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EquivLength_User.Location = New System.Drawing.Point(362, 317)
        Me.LBL_EquivLength_User.Name = "LBL_EquivLength_User"
        Me.LBL_EquivLength_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EquivLength_User.Size = New System.Drawing.Size(145, 13)
        Me.LBL_EquivLength_User.TabIndex = 10
        Me.LBL_EquivLength_User.Text = "Additional Equivalent Length:"
        Me.GRD_Equivalent_Lengths.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_Equivalent_Lengths.AutoResize = True
        Me.GRD_Equivalent_Lengths.AutoSizeMode = C1.Win.C1FlexGrid.Classic.AutoSizeSettings.flexAutoSizeRowHeight
        Me.GRD_Equivalent_Lengths.Cols = 5
        Me.GRD_Equivalent_Lengths.ColumnInfo = "5,1,0,0,0,100,Columns:"
        Me.GRD_Equivalent_Lengths.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Equivalent_Lengths.ExtendLastCol = True
        Me.GRD_Equivalent_Lengths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_Equivalent_Lengths.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Equivalent_Lengths.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Equivalent_Lengths.Location = New System.Drawing.Point(26, 73)
        Me.GRD_Equivalent_Lengths.Name = "GRD_Equivalent_Lengths"
        Me.GRD_Equivalent_Lengths.NodeClosedPicture = Nothing
        Me.GRD_Equivalent_Lengths.NodeOpenPicture = Nothing
        Me.GRD_Equivalent_Lengths.OutlineCol = -1
        Me.GRD_Equivalent_Lengths.Rows = 8
        Me.GRD_Equivalent_Lengths.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Equivalent_Lengths.Size = New System.Drawing.Size(581, 167)
        Me.GRD_Equivalent_Lengths.TabIndex = 17
        Me.GRD_Equivalent_Lengths.TreeColor = System.Drawing.Color.DarkGray
        Me.LBL_PlusDynamicLosses.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PlusDynamicLosses.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PlusDynamicLosses.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PlusDynamicLosses.Location = New System.Drawing.Point(674, 294)
        Me.LBL_PlusDynamicLosses.Name = "LBL_PlusDynamicLosses"
        Me.LBL_PlusDynamicLosses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PlusDynamicLosses.Size = New System.Drawing.Size(116, 14)
        Me.LBL_PlusDynamicLosses.TabIndex = 8
        Me.LBL_PlusDynamicLosses.Text = "+ Variable Losses"
        Me.TXT_TotalK.AcceptsReturn = True
        Me.TXT_TotalK.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_TotalK.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_TotalK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TXT_TotalK.Location = New System.Drawing.Point(594, 291)
        Me.TXT_TotalK.MaxLength = 0
        Me.TXT_TotalK.Name = "TXT_TotalK"
        Me.TXT_TotalK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_TotalK.Size = New System.Drawing.Size(75, 20)
        Me.TXT_TotalK.TabIndex = 7
        Me.LST_Summary.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Summary.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Summary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Summary.Location = New System.Drawing.Point(27, 60)
        Me.LST_Summary.Name = "LST_Summary"
        Me.LST_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Summary.SelectedIndexLast = 0
        Me.LST_Summary.Size = New System.Drawing.Size(647, 212)
        Me.LST_Summary.TabIndex = 1
        Me.LBL_TotalHeader.AutoSize = True
        Me.LBL_TotalHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TotalHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TotalHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TotalHeader.Location = New System.Drawing.Point(510, 294)
        Me.LBL_TotalHeader.Name = "LBL_TotalHeader"
        Me.LBL_TotalHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TotalHeader.Size = New System.Drawing.Size(77, 13)
        Me.LBL_TotalHeader.TabIndex = 6
        Me.LBL_TotalHeader.Text = "Total &K Factor:"
        Me.LBL_QuantityTitle.AutoSize = True
        Me.LBL_QuantityTitle.BackColor = System.Drawing.Color.Transparent
        Me.LBL_QuantityTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_QuantityTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_QuantityTitle.Location = New System.Drawing.Point(529, 45)
        Me.LBL_QuantityTitle.Name = "LBL_QuantityTitle"
        Me.LBL_QuantityTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_QuantityTitle.Size = New System.Drawing.Size(46, 13)
        Me.LBL_QuantityTitle.TabIndex = 3
        Me.LBL_QuantityTitle.Text = "Quantity"
        Me.LBL_KTitle.AutoSize = True
        Me.LBL_KTitle.BackColor = System.Drawing.Color.Transparent
        Me.LBL_KTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_KTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_KTitle.Location = New System.Drawing.Point(482, 45)
        Me.LBL_KTitle.Name = "LBL_KTitle"
        Me.LBL_KTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_KTitle.Size = New System.Drawing.Size(14, 13)
        Me.LBL_KTitle.TabIndex = 2
        Me.LBL_KTitle.Text = "K"
        Me.LBL_ComponentTitle.AutoSize = True
        Me.LBL_ComponentTitle.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ComponentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ComponentTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ComponentTitle.Location = New System.Drawing.Point(27, 45)
        Me.LBL_ComponentTitle.Name = "LBL_ComponentTitle"
        Me.LBL_ComponentTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ComponentTitle.Size = New System.Drawing.Size(137, 13)
        Me.LBL_ComponentTitle.TabIndex = 0
        Me.LBL_ComponentTitle.Text = "All Fittings && Losses in Pipe:"
        Me.FRM_Abbreviations.BackColor = System.Drawing.Color.Silver
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations_D_Po)
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations_Crane_Idelchik_Miller)
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations_C_I_M)
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations_AreaRatio_Deg)
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations_AR_Deg)
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations_Dia_PctOpen)
        Me.FRM_Abbreviations.Controls.Add(Me.LBL_Abbreviations)
        Me.FRM_Abbreviations.Location = New System.Drawing.Point(27, 290)
        Me.FRM_Abbreviations.Name = "FRM_Abbreviations"
        Me.FRM_Abbreviations.Size = New System.Drawing.Size(379, 74)
        Me.FRM_Abbreviations.TabIndex = 5
        Me.LBL_Abbreviations_D_Po.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations_D_Po.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations_D_Po.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations_D_Po.Location = New System.Drawing.Point(27, 32)
        Me.LBL_Abbreviations_D_Po.Name = "LBL_Abbreviations_D_Po"
        Me.LBL_Abbreviations_D_Po.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations_D_Po.Size = New System.Drawing.Size(36, 26)
        Me.LBL_Abbreviations_D_Po.TabIndex = 1
        Me.LBL_Abbreviations_D_Po.Text = "D=  PO="
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.Location = New System.Drawing.Point(313, 12)
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.Name = "LBL_Abbreviations_Crane_Idelchik_Miller"
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.Size = New System.Drawing.Size(47, 55)
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.TabIndex = 6
        Me.LBL_Abbreviations_Crane_Idelchik_Miller.Text = "Crane  Idelchik  Miller  Darby"
        Me.LBL_Abbreviations_C_I_M.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations_C_I_M.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations_C_I_M.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations_C_I_M.Location = New System.Drawing.Point(269, 12)
        Me.LBL_Abbreviations_C_I_M.Name = "LBL_Abbreviations_C_I_M"
        Me.LBL_Abbreviations_C_I_M.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations_C_I_M.Size = New System.Drawing.Size(41, 55)
        Me.LBL_Abbreviations_C_I_M.TabIndex = 5
        Me.LBL_Abbreviations_C_I_M.Text = "(C)=  (I)=  (M)=  (D)="
        Me.LBL_Abbreviations_AreaRatio_Deg.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations_AreaRatio_Deg.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations_AreaRatio_Deg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations_AreaRatio_Deg.Location = New System.Drawing.Point(195, 32)
        Me.LBL_Abbreviations_AreaRatio_Deg.Name = "LBL_Abbreviations_AreaRatio_Deg"
        Me.LBL_Abbreviations_AreaRatio_Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations_AreaRatio_Deg.Size = New System.Drawing.Size(62, 28)
        Me.LBL_Abbreviations_AreaRatio_Deg.TabIndex = 4
        Me.LBL_Abbreviations_AreaRatio_Deg.Text = "Area Ratio  degrees"
        Me.LBL_Abbreviations_AR_Deg.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations_AR_Deg.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations_AR_Deg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations_AR_Deg.Location = New System.Drawing.Point(155, 32)
        Me.LBL_Abbreviations_AR_Deg.Name = "LBL_Abbreviations_AR_Deg"
        Me.LBL_Abbreviations_AR_Deg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations_AR_Deg.Size = New System.Drawing.Size(35, 28)
        Me.LBL_Abbreviations_AR_Deg.TabIndex = 3
        Me.LBL_Abbreviations_AR_Deg.Text = "AR=  deg.="
        Me.LBL_Abbreviations_Dia_PctOpen.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations_Dia_PctOpen.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations_Dia_PctOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations_Dia_PctOpen.Location = New System.Drawing.Point(68, 32)
        Me.LBL_Abbreviations_Dia_PctOpen.Name = "LBL_Abbreviations_Dia_PctOpen"
        Me.LBL_Abbreviations_Dia_PctOpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations_Dia_PctOpen.Size = New System.Drawing.Size(74, 28)
        Me.LBL_Abbreviations_Dia_PctOpen.TabIndex = 2
        Me.LBL_Abbreviations_Dia_PctOpen.Text = "Diameter  Percent Open"
        Me.LBL_Abbreviations.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Abbreviations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Abbreviations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Abbreviations.Location = New System.Drawing.Point(19, 15)
        Me.LBL_Abbreviations.Name = "LBL_Abbreviations"
        Me.LBL_Abbreviations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Abbreviations.Size = New System.Drawing.Size(123, 14)
        Me.LBL_Abbreviations.TabIndex = 0
        Me.LBL_Abbreviations.Text = "Abbreviations:"
        Me.LBL_EquivLength_Units.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EquivLength_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EquivLength_Units.ForeColor = System.Drawing.Color.Black
        Me.LBL_EquivLength_Units.Location = New System.Drawing.Point(598, 294)
        Me.LBL_EquivLength_Units.Name = "LBL_EquivLength_Units"
        Me.LBL_EquivLength_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EquivLength_Units.Size = New System.Drawing.Size(75, 14)
        Me.LBL_EquivLength_Units.TabIndex = 9
        Me.LBL_EquivLength_Units.Text = "meters"
        Me.TAB_HeatTransfer.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_HeatTransfer.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_HeatTransfer.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_HeatTransfer.Name = "TAB_HeatTransfer"
        Me.TAB_HeatTransfer.Size = New System.Drawing.Size(848, 397)
        Me.TAB_HeatTransfer.TabVisible = True
        Me.TAB_HeatTransfer.Text = "  Heat Trans&fer  "
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.TXT_HTAreaRatio)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_HTAreaRatio)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_HeatTransfer)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(848, 398)
        Me._FRM_TabFolder_2.TabIndex = 48
        Me._FRM_TabFolder_2.Text = "Frame1"
        Me.TXT_HTAreaRatio.AcceptsReturn = True
        Me.TXT_HTAreaRatio.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_HTAreaRatio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_HTAreaRatio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_HTAreaRatio.Location = New System.Drawing.Point(300, 116)
        Me.TXT_HTAreaRatio.MaxLength = 0
        Me.TXT_HTAreaRatio.Name = "TXT_HTAreaRatio"
        Me.TXT_HTAreaRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_HTAreaRatio.Size = New System.Drawing.Size(54, 20)
        Me.TXT_HTAreaRatio.TabIndex = 2
        Me.LBL_HTAreaRatio.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_HTAreaRatio.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HTAreaRatio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HTAreaRatio.Location = New System.Drawing.Point(35, 120)
        Me.LBL_HTAreaRatio.Name = "LBL_HTAreaRatio"
        Me.LBL_HTAreaRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HTAreaRatio.Size = New System.Drawing.Size(269, 14)
        Me.LBL_HTAreaRatio.TabIndex = 1
        Me.LBL_HTAreaRatio.Text = "&Ratio of Heat Transfer Perimeter to Wetted Perimeter:"
        Me.FRM_HeatTransfer.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_ConstHeatFluxMsg)
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_XTS_NoHT)
        Me.FRM_HeatTransfer.Controls.Add(Me.FRM_Tracing)
        Me.FRM_HeatTransfer.Controls.Add(Me.FRM_Insulation)
        Me.FRM_HeatTransfer.Controls.Add(Me.GRD_HeatTransfer)
        Me.FRM_HeatTransfer.Controls.Add(Me.FRM_AmbientConditions)
        Me.FRM_HeatTransfer.Controls.Add(Me.TXT_HeatFlux)
        Me.FRM_HeatTransfer.Controls.Add(Me.CMB_HeatFluxUnits)
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_HeatFlux)
        Me.FRM_HeatTransfer.Controls.Add(Me.CMB_HeatTransferModel)
        Me.FRM_HeatTransfer.Controls.Add(Me.CMB_ResistanceGeometry)
        Me.FRM_HeatTransfer.Controls.Add(Me.CMB_NumInsulations)
        Me.FRM_HeatTransfer.Controls.Add(Me.BTN_LoadDefaultheatTransferData)
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_InternalInsulation)
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_HeatTransferModel)
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_Resistance)
        Me.FRM_HeatTransfer.Controls.Add(Me.LBL_NumInsulations)
        Me.FRM_HeatTransfer.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_HeatTransfer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_HeatTransfer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_HeatTransfer.Location = New System.Drawing.Point(0, 0)
        Me.FRM_HeatTransfer.Name = "FRM_HeatTransfer"
        Me.FRM_HeatTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_HeatTransfer.Size = New System.Drawing.Size(678, 318)
        Me.FRM_HeatTransfer.TabIndex = 0
        Me.LBL_ConstHeatFluxMsg.AutoSize = True
        Me.LBL_ConstHeatFluxMsg.ForeColor = System.Drawing.Color.Blue
        Me.LBL_ConstHeatFluxMsg.Location = New System.Drawing.Point(759, 10)
        Me.LBL_ConstHeatFluxMsg.Name = "LBL_ConstHeatFluxMsg"
        Me.LBL_ConstHeatFluxMsg.Size = New System.Drawing.Size(334, 13)
        Me.LBL_ConstHeatFluxMsg.TabIndex = 85
        Me.LBL_ConstHeatFluxMsg.Text = "Constant Heat Flux is applied based on the internal pipe surface area."
        Me.LBL_ConstHeatFluxMsg.Visible = False
        Me.LBL_XTS_NoHT.AutoSize = True
        Me.LBL_XTS_NoHT.ForeColor = System.Drawing.Color.Blue
        Me.LBL_XTS_NoHT.Location = New System.Drawing.Point(799, 85)
        Me.LBL_XTS_NoHT.Name = "LBL_XTS_NoHT"
        Me.LBL_XTS_NoHT.Size = New System.Drawing.Size(364, 13)
        Me.LBL_XTS_NoHT.TabIndex = 84
        Me.LBL_XTS_NoHT.Text = "XTS does not allow non-adiabatic Heat Transfer models applied to the Pipe."
        Me.LBL_XTS_NoHT.Visible = False
        Me.FRM_Tracing.Controls.Add(Me.CMB_TracingPower)
        Me.FRM_Tracing.Controls.Add(Me.LBL_TracingTurnsPer)
        Me.FRM_Tracing.Controls.Add(Me.CMB_TracingFluxTurns)
        Me.FRM_Tracing.Controls.Add(Me.TXT_TracingPower)
        Me.FRM_Tracing.Controls.Add(Me.TXT_TracingFluxTurns)
        Me.FRM_Tracing.Controls.Add(Me.LBL_TracingPower)
        Me.FRM_Tracing.Controls.Add(Me.LBL_TracingFluxTurns)
        Me.FRM_Tracing.Controls.Add(Me.OPT_TracingPowerTurns)
        Me.FRM_Tracing.Controls.Add(Me.OPT_TracingFlux)
        Me.FRM_Tracing.Location = New System.Drawing.Point(19, 93)
        Me.FRM_Tracing.Name = "FRM_Tracing"
        Me.FRM_Tracing.Size = New System.Drawing.Size(360, 69)
        Me.FRM_Tracing.TabIndex = 83
        Me.FRM_Tracing.TabStop = False
        Me.FRM_Tracing.Text = "Tracing"
        Me.FRM_Tracing.Visible = False
        Me.CMB_TracingPower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TracingPower.FormattingEnabled = True
        Me.CMB_TracingPower.Location = New System.Drawing.Point(273, 41)
        Me.CMB_TracingPower.Name = "CMB_TracingPower"
        Me.CMB_TracingPower.Size = New System.Drawing.Size(78, 21)
        Me.CMB_TracingPower.TabIndex = 88
        Me.LBL_TracingTurnsPer.AutoSize = True
        Me.LBL_TracingTurnsPer.Location = New System.Drawing.Point(244, 21)
        Me.LBL_TracingTurnsPer.Name = "LBL_TracingTurnsPer"
        Me.LBL_TracingTurnsPer.Size = New System.Drawing.Size(22, 13)
        Me.LBL_TracingTurnsPer.TabIndex = 87
        Me.LBL_TracingTurnsPer.Text = "per"
        Me.CMB_TracingFluxTurns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TracingFluxTurns.FormattingEnabled = True
        Me.CMB_TracingFluxTurns.Location = New System.Drawing.Point(273, 18)
        Me.CMB_TracingFluxTurns.Name = "CMB_TracingFluxTurns"
        Me.CMB_TracingFluxTurns.Size = New System.Drawing.Size(78, 21)
        Me.CMB_TracingFluxTurns.TabIndex = 86
        Me.TXT_TracingPower.AcceptsReturn = True
        Me.TXT_TracingPower.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_TracingPower.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_TracingPower.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_TracingPower.Location = New System.Drawing.Point(173, 41)
        Me.TXT_TracingPower.MaxLength = 0
        Me.TXT_TracingPower.Name = "TXT_TracingPower"
        Me.TXT_TracingPower.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_TracingPower.Size = New System.Drawing.Size(65, 20)
        Me.TXT_TracingPower.TabIndex = 85
        Me.TXT_TracingFluxTurns.AcceptsReturn = True
        Me.TXT_TracingFluxTurns.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_TracingFluxTurns.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_TracingFluxTurns.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_TracingFluxTurns.Location = New System.Drawing.Point(173, 18)
        Me.TXT_TracingFluxTurns.MaxLength = 0
        Me.TXT_TracingFluxTurns.Name = "TXT_TracingFluxTurns"
        Me.TXT_TracingFluxTurns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_TracingFluxTurns.Size = New System.Drawing.Size(65, 20)
        Me.TXT_TracingFluxTurns.TabIndex = 84
        Me.LBL_TracingPower.AutoSize = True
        Me.LBL_TracingPower.Location = New System.Drawing.Point(127, 44)
        Me.LBL_TracingPower.Name = "LBL_TracingPower"
        Me.LBL_TracingPower.Size = New System.Drawing.Size(40, 13)
        Me.LBL_TracingPower.TabIndex = 3
        Me.LBL_TracingPower.Text = "Power:"
        Me.LBL_TracingFluxTurns.AutoSize = True
        Me.LBL_TracingFluxTurns.Location = New System.Drawing.Point(138, 21)
    End Sub
#End Region 
End Class
