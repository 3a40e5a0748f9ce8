Partial Class HeatExchanger_Form
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Me.GRA_Curve.Location = New System.Drawing.Point(7, 33)
		Me.GRA_Curve.Name = "GRA_Curve"
		Me.GRA_Curve.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
		Me.GRA_Curve.Size = New System.Drawing.Size(340, 181)
		Me.GRA_Curve.TabIndex = 65
		Me.GRA_Curve.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 0}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 1}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 2}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 3}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 4}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 5}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 6}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 7}, DevExpress.XtraCharts.ChartTitle), CType(New DevExpress.XtraCharts.ChartTitle() With {.Text = "", .TitleID = 8}, DevExpress.XtraCharts.ChartTitle)})
		Me.TXT_MaxAxisValue.AcceptsReturn = True
		Me.TXT_MaxAxisValue.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_MaxAxisValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_MaxAxisValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_MaxAxisValue.Location = New System.Drawing.Point(129, 7)
		Me.TXT_MaxAxisValue.MaxLength = 0
		Me.TXT_MaxAxisValue.Name = "TXT_MaxAxisValue"
		Me.TXT_MaxAxisValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_MaxAxisValue.Size = New System.Drawing.Size(61, 20)
		Me.TXT_MaxAxisValue.TabIndex = 63
		Me.FRM_BaseAreaType.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_BaseAreaType.Controls.Add(CMB_BaseAreaType)
		Me.FRM_BaseAreaType.Controls.Add(TXT_UserBaseArea)
		Me.FRM_BaseAreaType.Controls.Add(CMB_UserBaseAreaUnits)
		Me.FRM_BaseAreaType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_BaseAreaType.Location = New System.Drawing.Point(17, 135)
		Me.FRM_BaseAreaType.Name = "FRM_BaseAreaType"
		Me.FRM_BaseAreaType.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_BaseAreaType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_BaseAreaType.Size = New System.Drawing.Size(169, 69)
		Me.FRM_BaseAreaType.TabIndex = 2
		Me.FRM_BaseAreaType.TabStop = False
		Me.FRM_BaseAreaType.Text = "Basis Area for Loss Model"
		Me.CMB_BaseAreaType.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_BaseAreaType.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_BaseAreaType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_BaseAreaType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_BaseAreaType.Location = New System.Drawing.Point(13, 19)
		Me.CMB_BaseAreaType.Name = "CMB_BaseAreaType"
		Me.CMB_BaseAreaType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_BaseAreaType.Size = New System.Drawing.Size(145, 21)
		Me.CMB_BaseAreaType.TabIndex = 0
		Me.TXT_UserBaseArea.AcceptsReturn = True
		Me.TXT_UserBaseArea.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_UserBaseArea.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_UserBaseArea.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_UserBaseArea.Location = New System.Drawing.Point(13, 43)
		Me.TXT_UserBaseArea.MaxLength = 0
		Me.TXT_UserBaseArea.Name = "TXT_UserBaseArea"
		Me.TXT_UserBaseArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_UserBaseArea.Size = New System.Drawing.Size(54, 20)
		Me.TXT_UserBaseArea.TabIndex = 1
		Me.CMB_UserBaseAreaUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_UserBaseAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_UserBaseAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_UserBaseAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_UserBaseAreaUnits.Location = New System.Drawing.Point(71, 43)
		Me.CMB_UserBaseAreaUnits.Name = "CMB_UserBaseAreaUnits"
		Me.CMB_UserBaseAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_UserBaseAreaUnits.Size = New System.Drawing.Size(87, 21)
		Me.CMB_UserBaseAreaUnits.TabIndex = 2
		Me.FRM_TubeMaterial.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_TubeMaterial.Controls.Add(LBL_NumPasses)
		Me.FRM_TubeMaterial.Controls.Add(CMB_Material)
		Me.FRM_TubeMaterial.Controls.Add(CMB_Size)
		Me.FRM_TubeMaterial.Controls.Add(CMB_Type)
		Me.FRM_TubeMaterial.Controls.Add(TXT_InnerDiameter)
		Me.FRM_TubeMaterial.Controls.Add(CMB_InnerDiameterUnits)
		Me.FRM_TubeMaterial.Controls.Add(TXT_Length)
		Me.FRM_TubeMaterial.Controls.Add(CMB_LengthUnits)
		Me.FRM_TubeMaterial.Controls.Add(TXT_NumTubes)
		Me.FRM_TubeMaterial.Controls.Add(TXT_NumPasses)
		Me.FRM_TubeMaterial.Controls.Add(TXT_PctBlocked)
		Me.FRM_TubeMaterial.Controls.Add(TXT_ScaleFactor)
		Me.FRM_TubeMaterial.Controls.Add(TXT_AddLoss)
		Me.FRM_TubeMaterial.Controls.Add(LBL_Size)
		Me.FRM_TubeMaterial.Controls.Add(LBL_Type)
		Me.FRM_TubeMaterial.Controls.Add(LBL_InnerDiameter)
		Me.FRM_TubeMaterial.Controls.Add(LBL_Material)
		Me.FRM_TubeMaterial.Controls.Add(LBL_Length)
		Me.FRM_TubeMaterial.Controls.Add(LBL_NumTubes)
		Me.FRM_TubeMaterial.Controls.Add(LBL_NumBlocked)
		Me.FRM_TubeMaterial.Controls.Add(LBL_ScaleFactor)
		Me.FRM_TubeMaterial.Controls.Add(LBL_ScalePercent)
		Me.FRM_TubeMaterial.Controls.Add(LBL_AddLoss)
		Me.FRM_TubeMaterial.Controls.Add(LBL_PerPass)
		Me.FRM_TubeMaterial.Controls.Add(LBL_Percent)
		Me.FRM_TubeMaterial.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_TubeMaterial.Location = New System.Drawing.Point(248, 47)
		Me.FRM_TubeMaterial.Name = "FRM_TubeMaterial"
		Me.FRM_TubeMaterial.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_TubeMaterial.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_TubeMaterial.Size = New System.Drawing.Size(558, 157)
		Me.FRM_TubeMaterial.TabIndex = 3
		Me.FRM_TubeMaterial.TabStop = False
		Me.FRM_TubeMaterial.Text = "Exchanger Tubes"
		Me.LBL_NumPasses.BackColor = System.Drawing.Color.Transparent
		Me.LBL_NumPasses.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_NumPasses.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_NumPasses.Location = New System.Drawing.Point(268, 73)
		Me.LBL_NumPasses.Name = "LBL_NumPasses"
		Me.LBL_NumPasses.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_NumPasses.Size = New System.Drawing.Size(97, 15)
		Me.LBL_NumPasses.TabIndex = 10
		Me.LBL_NumPasses.Text = "Number of Passes:"
		Me.CMB_Material.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_Material.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_Material.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_Material.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_Material.Location = New System.Drawing.Point(76, 21)
		Me.CMB_Material.Name = "CMB_Material"
		Me.CMB_Material.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_Material.Size = New System.Drawing.Size(177, 21)
		Me.CMB_Material.Sorted = True
		Me.CMB_Material.TabIndex = 1
		Me.CMB_Size.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_Size.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_Size.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_Size.Enabled = False
		Me.CMB_Size.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_Size.Location = New System.Drawing.Point(76, 46)
		Me.CMB_Size.Name = "CMB_Size"
		Me.CMB_Size.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_Size.Size = New System.Drawing.Size(177, 21)
		Me.CMB_Size.TabIndex = 6
		Me.CMB_Type.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_Type.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_Type.Enabled = False
		Me.CMB_Type.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_Type.Location = New System.Drawing.Point(76, 71)
		Me.CMB_Type.Name = "CMB_Type"
		Me.CMB_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_Type.Size = New System.Drawing.Size(177, 21)
		Me.CMB_Type.TabIndex = 9
		Me.TXT_InnerDiameter.AcceptsReturn = True
		Me.TXT_InnerDiameter.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InnerDiameter.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InnerDiameter.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InnerDiameter.Location = New System.Drawing.Point(76, 95)
		Me.TXT_InnerDiameter.MaxLength = 0
		Me.TXT_InnerDiameter.Name = "TXT_InnerDiameter"
		Me.TXT_InnerDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InnerDiameter.Size = New System.Drawing.Size(78, 20)
		Me.TXT_InnerDiameter.TabIndex = 13
		Me.CMB_InnerDiameterUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InnerDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InnerDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InnerDiameterUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InnerDiameterUnits.Location = New System.Drawing.Point(158, 95)
		Me.CMB_InnerDiameterUnits.Name = "CMB_InnerDiameterUnits"
		Me.CMB_InnerDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InnerDiameterUnits.Size = New System.Drawing.Size(95, 21)
		Me.CMB_InnerDiameterUnits.TabIndex = 14
		Me.TXT_Length.AcceptsReturn = True
		Me.TXT_Length.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Length.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Length.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Length.Location = New System.Drawing.Point(368, 21)
		Me.TXT_Length.MaxLength = 0
		Me.TXT_Length.Name = "TXT_Length"
		Me.TXT_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Length.Size = New System.Drawing.Size(78, 20)
		Me.TXT_Length.TabIndex = 3
		Me.CMB_LengthUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_LengthUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_LengthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_LengthUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_LengthUnits.Location = New System.Drawing.Point(450, 21)
		Me.CMB_LengthUnits.Name = "CMB_LengthUnits"
		Me.CMB_LengthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_LengthUnits.Size = New System.Drawing.Size(95, 21)
		Me.CMB_LengthUnits.TabIndex = 4
		Me.TXT_NumTubes.AcceptsReturn = True
		Me.TXT_NumTubes.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_NumTubes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_NumTubes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_NumTubes.Location = New System.Drawing.Point(368, 46)
		Me.TXT_NumTubes.MaxLength = 0
		Me.TXT_NumTubes.Name = "TXT_NumTubes"
		Me.TXT_NumTubes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_NumTubes.Size = New System.Drawing.Size(78, 20)
		Me.TXT_NumTubes.TabIndex = 8
		Me.TXT_NumPasses.AcceptsReturn = True
		Me.TXT_NumPasses.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_NumPasses.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_NumPasses.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_NumPasses.Location = New System.Drawing.Point(368, 71)
		Me.TXT_NumPasses.MaxLength = 0
		Me.TXT_NumPasses.Name = "TXT_NumPasses"
		Me.TXT_NumPasses.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_NumPasses.Size = New System.Drawing.Size(78, 20)
		Me.TXT_NumPasses.TabIndex = 11
		Me.TXT_PctBlocked.AcceptsReturn = True
		Me.TXT_PctBlocked.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_PctBlocked.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_PctBlocked.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_PctBlocked.Location = New System.Drawing.Point(368, 95)
		Me.TXT_PctBlocked.MaxLength = 0
		Me.TXT_PctBlocked.Name = "TXT_PctBlocked"
		Me.TXT_PctBlocked.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_PctBlocked.Size = New System.Drawing.Size(78, 20)
		Me.TXT_PctBlocked.TabIndex = 16
		Me.TXT_ScaleFactor.AcceptsReturn = True
		Me.TXT_ScaleFactor.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ScaleFactor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ScaleFactor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ScaleFactor.Location = New System.Drawing.Point(76, 121)
		Me.TXT_ScaleFactor.MaxLength = 0
		Me.TXT_ScaleFactor.Name = "TXT_ScaleFactor"
		Me.TXT_ScaleFactor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ScaleFactor.Size = New System.Drawing.Size(78, 20)
		Me.TXT_ScaleFactor.TabIndex = 18
		Me.TXT_AddLoss.AcceptsReturn = True
		Me.TXT_AddLoss.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_AddLoss.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_AddLoss.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_AddLoss.Location = New System.Drawing.Point(368, 121)
		Me.TXT_AddLoss.MaxLength = 0
		Me.TXT_AddLoss.Name = "TXT_AddLoss"
		Me.TXT_AddLoss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_AddLoss.Size = New System.Drawing.Size(78, 20)
		Me.TXT_AddLoss.TabIndex = 21
		Me.LBL_Size.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Size.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Size.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Size.Location = New System.Drawing.Point(16, 50)
		Me.LBL_Size.Name = "LBL_Size"
		Me.LBL_Size.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Size.Size = New System.Drawing.Size(79, 13)
		Me.LBL_Size.TabIndex = 5
		Me.LBL_Size.Text = "Si&ze:"
		Me.LBL_Type.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Type.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Type.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Type.Location = New System.Drawing.Point(16, 74)
		Me.LBL_Type.Name = "LBL_Type"
		Me.LBL_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Type.Size = New System.Drawing.Size(79, 13)
		Me.LBL_Type.TabIndex = 9
		Me.LBL_Type.Text = "T&ype:"
		Me.LBL_InnerDiameter.BackColor = System.Drawing.Color.Transparent
		Me.LBL_InnerDiameter.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InnerDiameter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InnerDiameter.Location = New System.Drawing.Point(16, 98)
		Me.LBL_InnerDiameter.Name = "LBL_InnerDiameter"
		Me.LBL_InnerDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InnerDiameter.Size = New System.Drawing.Size(79, 13)
		Me.LBL_InnerDiameter.TabIndex = 12
		Me.LBL_InnerDiameter.Text = "Inner &Dia.:"
		Me.LBL_Material.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Material.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Material.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Material.Location = New System.Drawing.Point(16, 25)
		Me.LBL_Material.Name = "LBL_Material"
		Me.LBL_Material.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Material.Size = New System.Drawing.Size(79, 13)
		Me.LBL_Material.TabIndex = 0
		Me.LBL_Material.Text = "Mate&rial:"
		Me.LBL_Length.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Length.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Length.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Length.Location = New System.Drawing.Point(268, 25)
		Me.LBL_Length.Name = "LBL_Length"
		Me.LBL_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Length.Size = New System.Drawing.Size(83, 13)
		Me.LBL_Length.TabIndex = 2
		Me.LBL_Length.Text = "Tube Length:"
		Me.LBL_NumTubes.BackColor = System.Drawing.Color.Transparent
		Me.LBL_NumTubes.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_NumTubes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_NumTubes.Location = New System.Drawing.Point(268, 50)
		Me.LBL_NumTubes.Name = "LBL_NumTubes"
		Me.LBL_NumTubes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_NumTubes.Size = New System.Drawing.Size(83, 13)
		Me.LBL_NumTubes.TabIndex = 7
		Me.LBL_NumTubes.Text = "Total # Tubes:"
		Me.LBL_NumBlocked.BackColor = System.Drawing.Color.Transparent
		Me.LBL_NumBlocked.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_NumBlocked.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_NumBlocked.Location = New System.Drawing.Point(268, 98)
		Me.LBL_NumBlocked.Name = "LBL_NumBlocked"
		Me.LBL_NumBlocked.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_NumBlocked.Size = New System.Drawing.Size(89, 14)
		Me.LBL_NumBlocked.TabIndex = 15
		Me.LBL_NumBlocked.Text = "Blocked Tubes:"
		Me.LBL_ScaleFactor.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ScaleFactor.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ScaleFactor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ScaleFactor.Location = New System.Drawing.Point(16, 119)
		Me.LBL_ScaleFactor.Name = "LBL_ScaleFactor"
		Me.LBL_ScaleFactor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ScaleFactor.Size = New System.Drawing.Size(55, 25)
		Me.LBL_ScaleFactor.TabIndex = 17
		Me.LBL_ScaleFactor.Text = "Scale Factor:"
		Me.LBL_ScalePercent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ScalePercent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ScalePercent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ScalePercent.Location = New System.Drawing.Point(160, 124)
		Me.LBL_ScalePercent.Name = "LBL_ScalePercent"
		Me.LBL_ScalePercent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ScalePercent.Size = New System.Drawing.Size(14, 13)
		Me.LBL_ScalePercent.TabIndex = 19
		Me.LBL_ScalePercent.Text = "%"
		Me.LBL_AddLoss.BackColor = System.Drawing.Color.Transparent
		Me.LBL_AddLoss.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_AddLoss.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_AddLoss.Location = New System.Drawing.Point(268, 124)
		Me.LBL_AddLoss.Name = "LBL_AddLoss"
		Me.LBL_AddLoss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_AddLoss.Size = New System.Drawing.Size(97, 13)
		Me.LBL_AddLoss.TabIndex = 20
		Me.LBL_AddLoss.Text = "Additional Loss (K):"
		Me.LBL_PerPass.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_PerPass.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PerPass.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PerPass.Location = New System.Drawing.Point(452, 123)
		Me.LBL_PerPass.Name = "LBL_PerPass"
		Me.LBL_PerPass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PerPass.Size = New System.Drawing.Size(60, 14)
		Me.LBL_PerPass.TabIndex = 24
		Me.LBL_PerPass.Text = "per pass"
		Me.LBL_Percent.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Percent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Percent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Percent.Location = New System.Drawing.Point(452, 99)
		Me.LBL_Percent.Name = "LBL_Percent"
		Me.LBL_Percent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Percent.Size = New System.Drawing.Size(60, 18)
		Me.LBL_Percent.TabIndex = 23
		Me.LBL_Percent.Text = "%"
		Me.FRM_LossModel.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_LossModel.Controls.Add(BTN_Constants)
		Me.FRM_LossModel.Controls.Add(OPT_Loss_KConstant)
		Me.FRM_LossModel.Controls.Add(OPT_Loss_ResistanceCurve)
		Me.FRM_LossModel.Controls.Add(OPT_Loss_TubeConfiguration)
		Me.FRM_LossModel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_LossModel.Location = New System.Drawing.Point(17, 14)
		Me.FRM_LossModel.Name = "FRM_LossModel"
		Me.FRM_LossModel.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_LossModel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_LossModel.Size = New System.Drawing.Size(168, 115)
		Me.FRM_LossModel.TabIndex = 0
		Me.FRM_LossModel.TabStop = False
		Me.FRM_LossModel.Text = "Loss Model"
		Me.BTN_Constants.AutoSize = True
		Me.BTN_Constants.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Constants.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Constants.Enabled = False
		Me.BTN_Constants.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.BTN_Constants.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Constants.Location = New System.Drawing.Point(15, 85)
		Me.BTN_Constants.Name = "BTN_Constants"
		Me.BTN_Constants.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Constants.Size = New System.Drawing.Size(108, 23)
		Me.BTN_Constants.TabIndex = 3
		Me.BTN_Constants.Text = "Enter Cur&ve Data..."
		Me.BTN_Constants.UseVisualStyleBackColor = False
		Me.OPT_Loss_KConstant.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Loss_KConstant.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Loss_KConstant.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Loss_KConstant.Location = New System.Drawing.Point(15, 18)
		Me.OPT_Loss_KConstant.Name = "OPT_Loss_KConstant"
		Me.OPT_Loss_KConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Loss_KConstant.Size = New System.Drawing.Size(139, 19)
		Me.OPT_Loss_KConstant.TabIndex = 0
		Me.OPT_Loss_KConstant.TabStop = True
		Me.OPT_Loss_KConstant.Tag = "1"
		Me.OPT_Loss_KConstant.Text = "K &Factor"
		Me.OPT_Loss_KConstant.UseVisualStyleBackColor = False
		Me.OPT_Loss_ResistanceCurve.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Loss_ResistanceCurve.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Loss_ResistanceCurve.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Loss_ResistanceCurve.Location = New System.Drawing.Point(15, 60)
		Me.OPT_Loss_ResistanceCurve.Name = "OPT_Loss_ResistanceCurve"
		Me.OPT_Loss_ResistanceCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Loss_ResistanceCurve.Size = New System.Drawing.Size(137, 19)
		Me.OPT_Loss_ResistanceCurve.TabIndex = 2
		Me.OPT_Loss_ResistanceCurve.TabStop = True
		Me.OPT_Loss_ResistanceCurve.Tag = "3"
		Me.OPT_Loss_ResistanceCurve.Text = "Resistance Cur&ve"
		Me.OPT_Loss_ResistanceCurve.UseVisualStyleBackColor = False
		Me.OPT_Loss_TubeConfiguration.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Loss_TubeConfiguration.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Loss_TubeConfiguration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Loss_TubeConfiguration.Location = New System.Drawing.Point(15, 39)
		Me.OPT_Loss_TubeConfiguration.Name = "OPT_Loss_TubeConfiguration"
		Me.OPT_Loss_TubeConfiguration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Loss_TubeConfiguration.Size = New System.Drawing.Size(137, 19)
		Me.OPT_Loss_TubeConfiguration.TabIndex = 1
		Me.OPT_Loss_TubeConfiguration.TabStop = True
		Me.OPT_Loss_TubeConfiguration.Tag = "4"
		Me.OPT_Loss_TubeConfiguration.Text = "Tube Configuration"
		Me.OPT_Loss_TubeConfiguration.UseVisualStyleBackColor = False
		Me.TXT_Loss.AcceptsReturn = True
		Me.TXT_Loss.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Loss.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Loss.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Loss.Location = New System.Drawing.Point(224, 21)
		Me.TXT_Loss.MaxLength = 0
		Me.TXT_Loss.Name = "TXT_Loss"
		Me.TXT_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Loss.Size = New System.Drawing.Size(67, 20)
		Me.TXT_Loss.TabIndex = 2
		Me.LBL_Loss.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Loss.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Loss.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Loss.Location = New System.Drawing.Point(194, 23)
		Me.LBL_Loss.Name = "LBL_Loss"
		Me.LBL_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Loss.Size = New System.Drawing.Size(24, 18)
		Me.LBL_Loss.TabIndex = 1
		Me.LBL_Loss.Text = "&K:"
		Me.FRM_Friction.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Friction.Controls.Add(FRM_FrictionDatabase)
		Me.FRM_Friction.Controls.Add(CMB_FrictionType)
		Me.FRM_Friction.Controls.Add(TXT_Friction)
		Me.FRM_Friction.Controls.Add(CMB_FrictionUnits)
		Me.FRM_Friction.Controls.Add(BTN_LoadDefaultFrictionDataSet)
		Me.FRM_Friction.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Friction.Location = New System.Drawing.Point(18, 178)
		Me.FRM_Friction.Name = "FRM_Friction"
		Me.FRM_Friction.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Friction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Friction.Size = New System.Drawing.Size(558, 98)
		Me.FRM_Friction.TabIndex = 4
		Me.FRM_Friction.TabStop = False
		Me.FRM_Friction.Text = "Fr&iction Model"
		Me.FRM_FrictionDatabase.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_FrictionDatabase.Controls.Add(OPT_FrictionDatabase_Unspecified)
		Me.FRM_FrictionDatabase.Controls.Add(CMB_FrictionDatabase)
		Me.FRM_FrictionDatabase.Controls.Add(OPT_FrictionDatabase_Database)
		Me.FRM_FrictionDatabase.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_FrictionDatabase.Location = New System.Drawing.Point(14, 15)
		Me.FRM_FrictionDatabase.Name = "FRM_FrictionDatabase"
		Me.FRM_FrictionDatabase.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_FrictionDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_FrictionDatabase.Size = New System.Drawing.Size(299, 67)
		Me.FRM_FrictionDatabase.TabIndex = 0
		Me.FRM_FrictionDatabase.TabStop = False
		Me.FRM_FrictionDatabase.Text = "Data Set"
		Me.OPT_FrictionDatabase_Unspecified.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_FrictionDatabase_Unspecified.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_FrictionDatabase_Unspecified.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_FrictionDatabase_Unspecified.Location = New System.Drawing.Point(14, 17)
		Me.OPT_FrictionDatabase_Unspecified.Name = "OPT_FrictionDatabase_Unspecified"
		Me.OPT_FrictionDatabase_Unspecified.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_FrictionDatabase_Unspecified.Size = New System.Drawing.Size(108, 17)
		Me.OPT_FrictionDatabase_Unspecified.TabIndex = 0
		Me.OPT_FrictionDatabase_Unspecified.TabStop = True
		Me.OPT_FrictionDatabase_Unspecified.Tag = "2"
		Me.OPT_FrictionDatabase_Unspecified.Text = "User Specified"
		Me.OPT_FrictionDatabase_Unspecified.UseVisualStyleBackColor = False
		Me.CMB_FrictionDatabase.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FrictionDatabase.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FrictionDatabase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FrictionDatabase.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FrictionDatabase.Location = New System.Drawing.Point(32, 37)
		Me.CMB_FrictionDatabase.Name = "CMB_FrictionDatabase"
		Me.CMB_FrictionDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FrictionDatabase.Size = New System.Drawing.Size(257, 21)
		Me.CMB_FrictionDatabase.Sorted = True
		Me.CMB_FrictionDatabase.TabIndex = 2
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
		Me.CMB_FrictionType.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FrictionType.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FrictionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FrictionType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FrictionType.Location = New System.Drawing.Point(337, 19)
		Me.CMB_FrictionType.Name = "CMB_FrictionType"
		Me.CMB_FrictionType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FrictionType.Size = New System.Drawing.Size(193, 21)
		Me.CMB_FrictionType.Sorted = True
		Me.CMB_FrictionType.TabIndex = 1
		Me.TXT_Friction.AcceptsReturn = True
		Me.TXT_Friction.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Friction.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Friction.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Friction.Location = New System.Drawing.Point(337, 42)
		Me.TXT_Friction.MaxLength = 0
		Me.TXT_Friction.Name = "TXT_Friction"
		Me.TXT_Friction.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Friction.Size = New System.Drawing.Size(87, 20)
		Me.TXT_Friction.TabIndex = 2
		Me.CMB_FrictionUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FrictionUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FrictionUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FrictionUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FrictionUnits.Location = New System.Drawing.Point(428, 42)
		Me.CMB_FrictionUnits.Name = "CMB_FrictionUnits"
		Me.CMB_FrictionUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FrictionUnits.Size = New System.Drawing.Size(102, 21)
		Me.CMB_FrictionUnits.TabIndex = 3
		Me.BTN_LoadDefaultFrictionDataSet.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_LoadDefaultFrictionDataSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_LoadDefaultFrictionDataSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_LoadDefaultFrictionDataSet.Location = New System.Drawing.Point(392, 69)
		Me.BTN_LoadDefaultFrictionDataSet.Name = "BTN_LoadDefaultFrictionDataSet"
		Me.BTN_LoadDefaultFrictionDataSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_LoadDefaultFrictionDataSet.Size = New System.Drawing.Size(98, 21)
		Me.BTN_LoadDefaultFrictionDataSet.TabIndex = 4
		Me.BTN_LoadDefaultFrictionDataSet.Text = "Load D&efault"
		Me.BTN_LoadDefaultFrictionDataSet.UseVisualStyleBackColor = False
		Me.TAB_ThermalData.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_ThermalData.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_ThermalData.Controls.Add(_FRM_TabFolder_1)
		Me.TAB_ThermalData.Name = "TAB_ThermalData"
		Me.TAB_ThermalData.Size = New System.Drawing.Size(773, 414)
		Me.TAB_ThermalData.TabVisible = True
		Me.TAB_ThermalData.Text = "Thermal &Data"

		Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_1.Controls.Add(FRM_HeatTransfer)
		Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
		Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_1.Size = New System.Drawing.Size(773, 414)
		Me._FRM_TabFolder_1.TabIndex = 67
		Me._FRM_TabFolder_1.Text = "Frame1"
		Me.FRM_HeatTransfer.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_HeatTransfer.Controls.Add(PNL_ThermalInputsNonxStream)
		Me.FRM_HeatTransfer.Controls.Add(FRM_ReferenceConvectionCoefficient)
		Me.FRM_HeatTransfer.Controls.Add(FRM_SecondaryFluidData)
		Me.FRM_HeatTransfer.Controls.Add(CHK_HeatTransferSecondary)
		Me.FRM_HeatTransfer.Controls.Add(TAB_HeatRateCurve)
		Me.FRM_HeatTransfer.Controls.Add(BTN_HeatRateConstants)
		Me.FRM_HeatTransfer.Controls.Add(CMB_HeatTransferSecondary)
		Me.FRM_HeatTransfer.Controls.Add(CMB_ThermalUnits_HeatFlowIn)
		Me.FRM_HeatTransfer.Controls.Add(TXT_Thermal_HeatFlowIn)
		Me.FRM_HeatTransfer.Controls.Add(CMB_HeatExchangerType)
		Me.FRM_HeatTransfer.Controls.Add(LBL_HeatRate)
		Me.FRM_HeatTransfer.Controls.Add(LBL_ThermalModel)
		Me.FRM_HeatTransfer.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_HeatTransfer.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FRM_HeatTransfer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_HeatTransfer.Location = New System.Drawing.Point(0, 0)
		Me.FRM_HeatTransfer.Name = "FRM_HeatTransfer"
		Me.FRM_HeatTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_HeatTransfer.Size = New System.Drawing.Size(773, 414)
		Me.FRM_HeatTransfer.TabIndex = 0
		Me.PNL_ThermalInputsNonxStream.Controls.Add(FRM_OverallU)
		Me.PNL_ThermalInputsNonxStream.Controls.Add(CMB_ThermalUnits_ControlledOutletTemperature)
		Me.PNL_ThermalInputsNonxStream.Controls.Add(LBL_ControlTemp)
		Me.PNL_ThermalInputsNonxStream.Controls.Add(LBL_SecondArea)
		Me.PNL_ThermalInputsNonxStream.Controls.Add(TXT_Thermal_HeatTransferArea)
		Me.PNL_ThermalInputsNonxStream.Controls.Add(CMB_ThermalUnits_HeatTransferArea)
		Me.PNL_ThermalInputsNonxStream.Controls.Add(TXT_Thermal_ControlledOutletTemperature)
		Me.PNL_ThermalInputsNonxStream.Location = New System.Drawing.Point(11, 108)
		Me.PNL_ThermalInputsNonxStream.Name = "PNL_ThermalInputsNonxStream"
		Me.PNL_ThermalInputsNonxStream.Size = New System.Drawing.Size(394, 172)
		Me.PNL_ThermalInputsNonxStream.TabIndex = 16
		Me.FRM_OverallU.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_OverallU.Controls.Add(PIC_WallConductionHelp)
		Me.FRM_OverallU.Controls.Add(PIC_EffecectiveLengthHelp)
		Me.FRM_OverallU.Controls.Add(PIC_EstimatedUHelp)
		Me.FRM_OverallU.Controls.Add(LBL_ConstantOverallU)
		Me.FRM_OverallU.Controls.Add(TXT_ConstantOverallU)
		Me.FRM_OverallU.Controls.Add(CMB_ConstantOverallUUnits)
		Me.FRM_OverallU.Controls.Add(CMB_MetalThicknessUnits)
		Me.FRM_OverallU.Controls.Add(LBL_MetalThickness)
		Me.FRM_OverallU.Controls.Add(TXT_MetalThickness)
		Me.FRM_OverallU.Controls.Add(CMB_ConductionCoefficientUnits)
		Me.FRM_OverallU.Controls.Add(LBL_ConductionCoefficient)
		Me.FRM_OverallU.Controls.Add(TXT_ConductionCoefficient)
		Me.FRM_OverallU.Controls.Add(OPT_EstimatedOverallU)
		Me.FRM_OverallU.Controls.Add(OPT_ConstantOverallU)
		Me.FRM_OverallU.Controls.Add(OPT_VariableWithFlowOverallU)
		Me.FRM_OverallU.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_OverallU.Location = New System.Drawing.Point(1, 52)
		Me.FRM_OverallU.Name = "FRM_OverallU"
		Me.FRM_OverallU.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_OverallU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_OverallU.Size = New System.Drawing.Size(378, 118)
		Me.FRM_OverallU.TabIndex = 28
		Me.FRM_OverallU.TabStop = False
		Me.FRM_OverallU.Text = "Overall Heat Transfer Coefficient"
		Me.PIC_WallConductionHelp.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.PIC_WallConductionHelp.BackColor = System.Drawing.SystemColors.Control
		Me.PIC_WallConductionHelp.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Help_OptAssistant
		Me.PIC_WallConductionHelp.Location = New System.Drawing.Point(358, 65)
		Me.PIC_WallConductionHelp.Name = "PIC_WallConductionHelp"
		Me.PIC_WallConductionHelp.Size = New System.Drawing.Size(16, 16)
		Me.PIC_WallConductionHelp.TabIndex = 162
		Me.PIC_WallConductionHelp.TabStop = False
		Me.PIC_EffecectiveLengthHelp.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.PIC_EffecectiveLengthHelp.BackColor = System.Drawing.SystemColors.Control
		Me.PIC_EffecectiveLengthHelp.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Help_OptAssistant
		Me.PIC_EffecectiveLengthHelp.Location = New System.Drawing.Point(358, 90)
		Me.PIC_EffecectiveLengthHelp.Name = "PIC_EffecectiveLengthHelp"
		Me.PIC_EffecectiveLengthHelp.Size = New System.Drawing.Size(16, 16)
		Me.PIC_EffecectiveLengthHelp.TabIndex = 161
		Me.PIC_EffecectiveLengthHelp.TabStop = False
		Me.PIC_EstimatedUHelp.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.PIC_EstimatedUHelp.BackColor = System.Drawing.SystemColors.Control
		Me.PIC_EstimatedUHelp.Image = Global.CodeBase.My.Resources.Resources.ti_tb_Help_OptAssistant
		Me.PIC_EstimatedUHelp.Location = New System.Drawing.Point(155, 17)
		Me.PIC_EstimatedUHelp.Name = "PIC_EstimatedUHelp"
		Me.PIC_EstimatedUHelp.Size = New System.Drawing.Size(16, 16)
		Me.PIC_EstimatedUHelp.TabIndex = 160
		Me.PIC_EstimatedUHelp.TabStop = False
		Me.LBL_ConstantOverallU.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ConstantOverallU.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConstantOverallU.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConstantOverallU.Location = New System.Drawing.Point(6, 44)
		Me.LBL_ConstantOverallU.Name = "LBL_ConstantOverallU"
		Me.LBL_ConstantOverallU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConstantOverallU.Size = New System.Drawing.Size(165, 14)
		Me.LBL_ConstantOverallU.TabIndex = 37
		Me.LBL_ConstantOverallU.Text = "Overall Heat Tra&nsfer Coefficient:"
		Me.TXT_ConstantOverallU.AcceptsReturn = True
		Me.TXT_ConstantOverallU.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ConstantOverallU.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ConstantOverallU.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ConstantOverallU.Location = New System.Drawing.Point(179, 39)
		Me.TXT_ConstantOverallU.MaxLength = 0
		Me.TXT_ConstantOverallU.Name = "TXT_ConstantOverallU"
		Me.TXT_ConstantOverallU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ConstantOverallU.Size = New System.Drawing.Size(74, 20)
		Me.TXT_ConstantOverallU.TabIndex = 38
		Me.CMB_ConstantOverallUUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ConstantOverallUUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ConstantOverallUUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ConstantOverallUUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ConstantOverallUUnits.Location = New System.Drawing.Point(258, 39)
		Me.CMB_ConstantOverallUUnits.Name = "CMB_ConstantOverallUUnits"
		Me.CMB_ConstantOverallUUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ConstantOverallUUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_ConstantOverallUUnits.TabIndex = 39
		Me.CMB_MetalThicknessUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_MetalThicknessUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_MetalThicknessUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_MetalThicknessUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_MetalThicknessUnits.Location = New System.Drawing.Point(258, 89)
		Me.CMB_MetalThicknessUnits.Name = "CMB_MetalThicknessUnits"
		Me.CMB_MetalThicknessUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_MetalThicknessUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_MetalThicknessUnits.TabIndex = 36
		Me.LBL_MetalThickness.BackColor = System.Drawing.Color.Transparent
		Me.LBL_MetalThickness.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_MetalThickness.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_MetalThickness.Location = New System.Drawing.Point(7, 92)
		Me.LBL_MetalThickness.Name = "LBL_MetalThickness"
		Me.LBL_MetalThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_MetalThickness.Size = New System.Drawing.Size(167, 14)
		Me.LBL_MetalThickness.TabIndex = 34
		Me.LBL_MetalThickness.Text = "Effective Conductive Length (x):"
		Me.TXT_MetalThickness.AcceptsReturn = True
		Me.TXT_MetalThickness.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_MetalThickness.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_MetalThickness.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_MetalThickness.Location = New System.Drawing.Point(180, 89)
		Me.TXT_MetalThickness.MaxLength = 0
		Me.TXT_MetalThickness.Name = "TXT_MetalThickness"
		Me.TXT_MetalThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_MetalThickness.Size = New System.Drawing.Size(74, 20)
		Me.TXT_MetalThickness.TabIndex = 35
		Me.CMB_ConductionCoefficientUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ConductionCoefficientUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ConductionCoefficientUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ConductionCoefficientUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ConductionCoefficientUnits.Location = New System.Drawing.Point(258, 63)
		Me.CMB_ConductionCoefficientUnits.Name = "CMB_ConductionCoefficientUnits"
		Me.CMB_ConductionCoefficientUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ConductionCoefficientUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_ConductionCoefficientUnits.TabIndex = 33
		Me.LBL_ConductionCoefficient.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ConductionCoefficient.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConductionCoefficient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConductionCoefficient.Location = New System.Drawing.Point(7, 67)
		Me.LBL_ConductionCoefficient.Name = "LBL_ConductionCoefficient"
		Me.LBL_ConductionCoefficient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConductionCoefficient.Size = New System.Drawing.Size(164, 14)
		Me.LBL_ConductionCoefficient.TabIndex = 31
		Me.LBL_ConductionCoefficient.Text = "Wall Conduction Coefficient (k):"
		Me.TXT_ConductionCoefficient.AcceptsReturn = True
		Me.TXT_ConductionCoefficient.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ConductionCoefficient.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ConductionCoefficient.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ConductionCoefficient.Location = New System.Drawing.Point(180, 63)
		Me.TXT_ConductionCoefficient.MaxLength = 0
		Me.TXT_ConductionCoefficient.Name = "TXT_ConductionCoefficient"
		Me.TXT_ConductionCoefficient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ConductionCoefficient.Size = New System.Drawing.Size(74, 20)
		Me.TXT_ConductionCoefficient.TabIndex = 32
		Me.OPT_EstimatedOverallU.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_EstimatedOverallU.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_EstimatedOverallU.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_EstimatedOverallU.Location = New System.Drawing.Point(84, 16)
		Me.OPT_EstimatedOverallU.Name = "OPT_EstimatedOverallU"
		Me.OPT_EstimatedOverallU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_EstimatedOverallU.Size = New System.Drawing.Size(79, 19)
		Me.OPT_EstimatedOverallU.TabIndex = 30
		Me.OPT_EstimatedOverallU.Tag = "4"
		Me.OPT_EstimatedOverallU.Text = "Estimated"
		Me.OPT_EstimatedOverallU.UseVisualStyleBackColor = False
		Me.OPT_ConstantOverallU.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_ConstantOverallU.Checked = True
		Me.OPT_ConstantOverallU.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_ConstantOverallU.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_ConstantOverallU.Location = New System.Drawing.Point(9, 16)
		Me.OPT_ConstantOverallU.Name = "OPT_ConstantOverallU"
		Me.OPT_ConstantOverallU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_ConstantOverallU.Size = New System.Drawing.Size(69, 19)
		Me.OPT_ConstantOverallU.TabIndex = 28
		Me.OPT_ConstantOverallU.TabStop = True
		Me.OPT_ConstantOverallU.Tag = "1"
		Me.OPT_ConstantOverallU.Text = "Constant"
		Me.OPT_ConstantOverallU.UseVisualStyleBackColor = False
		Me.OPT_VariableWithFlowOverallU.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_VariableWithFlowOverallU.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_VariableWithFlowOverallU.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_VariableWithFlowOverallU.Location = New System.Drawing.Point(180, 16)
		Me.OPT_VariableWithFlowOverallU.Name = "OPT_VariableWithFlowOverallU"
		Me.OPT_VariableWithFlowOverallU.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_VariableWithFlowOverallU.Size = New System.Drawing.Size(117, 19)
		Me.OPT_VariableWithFlowOverallU.TabIndex = 29
		Me.OPT_VariableWithFlowOverallU.Tag = "4"
		Me.OPT_VariableWithFlowOverallU.Text = "Vary With Flow"
		Me.OPT_VariableWithFlowOverallU.UseVisualStyleBackColor = False
		Me.CMB_ThermalUnits_ControlledOutletTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ThermalUnits_ControlledOutletTemperature.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ThermalUnits_ControlledOutletTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ThermalUnits_ControlledOutletTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ThermalUnits_ControlledOutletTemperature.Location = New System.Drawing.Point(264, 2)
		Me.CMB_ThermalUnits_ControlledOutletTemperature.Name = "CMB_ThermalUnits_ControlledOutletTemperature"
		Me.CMB_ThermalUnits_ControlledOutletTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ThermalUnits_ControlledOutletTemperature.Size = New System.Drawing.Size(96, 21)
		Me.CMB_ThermalUnits_ControlledOutletTemperature.TabIndex = 9
		Me.LBL_ControlTemp.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ControlTemp.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ControlTemp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ControlTemp.Location = New System.Drawing.Point(13, 9)
		Me.LBL_ControlTemp.Name = "LBL_ControlTemp"
		Me.LBL_ControlTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ControlTemp.Size = New System.Drawing.Size(157, 14)
		Me.LBL_ControlTemp.TabIndex = 7
		Me.LBL_ControlTemp.Text = "Controll&ed Outlet Temperature:"
		Me.LBL_SecondArea.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SecondArea.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SecondArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SecondArea.Location = New System.Drawing.Point(13, 32)
		Me.LBL_SecondArea.Name = "LBL_SecondArea"
		Me.LBL_SecondArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SecondArea.Size = New System.Drawing.Size(131, 14)
		Me.LBL_SecondArea.TabIndex = 10
		Me.LBL_SecondArea.Text = "Heat T&ransfer Area:"
		Me.TXT_Thermal_HeatTransferArea.AcceptsReturn = True
		Me.TXT_Thermal_HeatTransferArea.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Thermal_HeatTransferArea.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Thermal_HeatTransferArea.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Thermal_HeatTransferArea.Location = New System.Drawing.Point(186, 27)
		Me.TXT_Thermal_HeatTransferArea.MaxLength = 0
		Me.TXT_Thermal_HeatTransferArea.Name = "TXT_Thermal_HeatTransferArea"
		Me.TXT_Thermal_HeatTransferArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Thermal_HeatTransferArea.Size = New System.Drawing.Size(74, 20)
		Me.TXT_Thermal_HeatTransferArea.TabIndex = 11
		Me.CMB_ThermalUnits_HeatTransferArea.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ThermalUnits_HeatTransferArea.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ThermalUnits_HeatTransferArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ThermalUnits_HeatTransferArea.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ThermalUnits_HeatTransferArea.Location = New System.Drawing.Point(264, 27)
		Me.CMB_ThermalUnits_HeatTransferArea.Name = "CMB_ThermalUnits_HeatTransferArea"
		Me.CMB_ThermalUnits_HeatTransferArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ThermalUnits_HeatTransferArea.Size = New System.Drawing.Size(96, 21)
		Me.CMB_ThermalUnits_HeatTransferArea.TabIndex = 12
		Me.TXT_Thermal_ControlledOutletTemperature.AcceptsReturn = True
		Me.TXT_Thermal_ControlledOutletTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Thermal_ControlledOutletTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Thermal_ControlledOutletTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Thermal_ControlledOutletTemperature.Location = New System.Drawing.Point(186, 2)
		Me.TXT_Thermal_ControlledOutletTemperature.MaxLength = 0
		Me.TXT_Thermal_ControlledOutletTemperature.Name = "TXT_Thermal_ControlledOutletTemperature"
		Me.TXT_Thermal_ControlledOutletTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Thermal_ControlledOutletTemperature.Size = New System.Drawing.Size(74, 20)
		Me.TXT_Thermal_ControlledOutletTemperature.TabIndex = 8
		Me.FRM_ReferenceConvectionCoefficient.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(PIC_ReRatioExponentHelp)
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(CMB_RefDynamicViscosityUnits)
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(CMB_RefMassFlowUnits)
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(LBL_RefDynamicViscosity)
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(TXT_RefDynamicViscosity)
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(LBL_ReynoldsRatioExponent)
		Me.FRM_ReferenceConvectionCoefficient.Controls.Add(TXT_ReynoldsRatioExponent)
	End Sub
#End Region 
End Class
