Partial Class PipeFittingLoss_Form
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PipeFittingLoss_Form))
		Me.LBL_TotalKTitle_Summary.Location = New System.Drawing.Point(596, 123)
		Me.LBL_TotalKTitle_Summary.Name = "LBL_TotalKTitle_Summary"
		Me.LBL_TotalKTitle_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalKTitle_Summary.Size = New System.Drawing.Size(41, 13)
		Me.LBL_TotalKTitle_Summary.TabIndex = 13
		Me.LBL_TotalKTitle_Summary.Text = "Total K"
		Me.LBL_PlusDynamicLosses.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PlusDynamicLosses.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PlusDynamicLosses.ForeColor = System.Drawing.Color.Blue
		Me.LBL_PlusDynamicLosses.Location = New System.Drawing.Point(595, 392)
		Me.LBL_PlusDynamicLosses.Name = "LBL_PlusDynamicLosses"
		Me.LBL_PlusDynamicLosses.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PlusDynamicLosses.Size = New System.Drawing.Size(96, 15)
		Me.LBL_PlusDynamicLosses.TabIndex = 12
		Me.LBL_PlusDynamicLosses.Text = "+ Variable Losses"
		Me.BTN_Editor.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Editor.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Editor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Editor.Location = New System.Drawing.Point(22, 383)
		Me.BTN_Editor.Name = "BTN_Editor"
		Me.BTN_Editor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Editor.Size = New System.Drawing.Size(109, 21)
		Me.BTN_Editor.TabIndex = 7
		Me.BTN_Editor.Text = "&Loss Editor..."
		Me.BTN_Editor.UseVisualStyleBackColor = False
		Me.BTN_Editor.Visible = False
		Me.BTN_DeleteSummary.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DeleteSummary.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DeleteSummary.Enabled = False
		Me.BTN_DeleteSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DeleteSummary.Location = New System.Drawing.Point(139, 356)
		Me.BTN_DeleteSummary.Name = "BTN_DeleteSummary"
		Me.BTN_DeleteSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DeleteSummary.Size = New System.Drawing.Size(109, 21)
		Me.BTN_DeleteSummary.TabIndex = 6
		Me.BTN_DeleteSummary.Text = "&Delete"
		Me.BTN_DeleteSummary.UseVisualStyleBackColor = False
		Me.BTN_Clear.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Clear.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Clear.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Clear.Location = New System.Drawing.Point(22, 356)
		Me.BTN_Clear.Name = "BTN_Clear"
		Me.BTN_Clear.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Clear.Size = New System.Drawing.Size(109, 21)
		Me.BTN_Clear.TabIndex = 5
		Me.BTN_Clear.Text = "Clear &All Losses"
		Me.BTN_Clear.UseVisualStyleBackColor = False
		Me.LST_Summary.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Summary.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Summary.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Summary.Location = New System.Drawing.Point(22, 138)
		Me.LST_Summary.Name = "LST_Summary"
		Me.LST_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Summary.SelectedIndexLast = 0
		Me.LST_Summary.Size = New System.Drawing.Size(647, 199)
		Me.LST_Summary.TabIndex = 4
		Me.FRA_PipeInfo.BackColor = System.Drawing.SystemColors.Control
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_Diameter_Feet)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeSpec)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeName)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeNumber)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeSpecHeader)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeNameHeader)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeNumberHeader)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_BaseArea)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeDiameter)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_PipeDiameterHeader)
		Me.FRA_PipeInfo.Controls.Add(Me.LBL_BaseAreaCaption)
		Me.FRA_PipeInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRA_PipeInfo.Location = New System.Drawing.Point(22, 8)
		Me.FRA_PipeInfo.Name = "FRA_PipeInfo"
		Me.FRA_PipeInfo.Padding = New System.Windows.Forms.Padding(0)
		Me.FRA_PipeInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRA_PipeInfo.Size = New System.Drawing.Size(647, 109)
		Me.FRA_PipeInfo.TabIndex = 0
		Me.FRA_PipeInfo.TabStop = False
		Me.FRA_PipeInfo.Text = "Pipe Information"
		Me.LBL_Diameter_Feet.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Diameter_Feet.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Diameter_Feet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Diameter_Feet.Location = New System.Drawing.Point(330, 20)
		Me.LBL_Diameter_Feet.Name = "LBL_Diameter_Feet"
		Me.LBL_Diameter_Feet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Diameter_Feet.Size = New System.Drawing.Size(113, 18)
		Me.LBL_Diameter_Feet.TabIndex = 2
		Me.LBL_Diameter_Feet.Text = "Label1"
		Me.LBL_Diameter_Feet.Visible = False
		Me.LBL_PipeSpec.AutoSize = True
		Me.LBL_PipeSpec.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeSpec.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeSpec.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeSpec.Location = New System.Drawing.Point(90, 54)
		Me.LBL_PipeSpec.Name = "LBL_PipeSpec"
		Me.LBL_PipeSpec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeSpec.Size = New System.Drawing.Size(39, 13)
		Me.LBL_PipeSpec.TabIndex = 6
		Me.LBL_PipeSpec.Text = "Label6"
		Me.LBL_PipeName.AutoSize = True
		Me.LBL_PipeName.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeName.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeName.Location = New System.Drawing.Point(90, 37)
		Me.LBL_PipeName.Name = "LBL_PipeName"
		Me.LBL_PipeName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeName.Size = New System.Drawing.Size(39, 13)
		Me.LBL_PipeName.TabIndex = 4
		Me.LBL_PipeName.Text = "Label5"
		Me.LBL_PipeNumber.AutoSize = True
		Me.LBL_PipeNumber.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeNumber.Location = New System.Drawing.Point(90, 20)
		Me.LBL_PipeNumber.Name = "LBL_PipeNumber"
		Me.LBL_PipeNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeNumber.Size = New System.Drawing.Size(39, 13)
		Me.LBL_PipeNumber.TabIndex = 1
		Me.LBL_PipeNumber.Text = "Label4"
		Me.LBL_PipeSpecHeader.AutoSize = True
		Me.LBL_PipeSpecHeader.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeSpecHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeSpecHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeSpecHeader.Location = New System.Drawing.Point(8, 54)
		Me.LBL_PipeSpecHeader.Name = "LBL_PipeSpecHeader"
		Me.LBL_PipeSpecHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeSpecHeader.Size = New System.Drawing.Size(40, 13)
		Me.LBL_PipeSpecHeader.TabIndex = 5
		Me.LBL_PipeSpecHeader.Text = "Specs:"
		Me.LBL_PipeNameHeader.AutoSize = True
		Me.LBL_PipeNameHeader.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeNameHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeNameHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeNameHeader.Location = New System.Drawing.Point(8, 37)
		Me.LBL_PipeNameHeader.Name = "LBL_PipeNameHeader"
		Me.LBL_PipeNameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeNameHeader.Size = New System.Drawing.Size(38, 13)
		Me.LBL_PipeNameHeader.TabIndex = 3
		Me.LBL_PipeNameHeader.Text = "Name:"
		Me.LBL_PipeNumberHeader.AutoSize = True
		Me.LBL_PipeNumberHeader.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeNumberHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeNumberHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeNumberHeader.Location = New System.Drawing.Point(8, 20)
		Me.LBL_PipeNumberHeader.Name = "LBL_PipeNumberHeader"
		Me.LBL_PipeNumberHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeNumberHeader.Size = New System.Drawing.Size(47, 13)
		Me.LBL_PipeNumberHeader.TabIndex = 0
		Me.LBL_PipeNumberHeader.Text = "Number:"
		Me.LBL_BaseArea.AutoSize = True
		Me.LBL_BaseArea.BackColor = System.Drawing.Color.Transparent
		Me.LBL_BaseArea.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_BaseArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_BaseArea.Location = New System.Drawing.Point(90, 87)
		Me.LBL_BaseArea.Name = "LBL_BaseArea"
		Me.LBL_BaseArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_BaseArea.Size = New System.Drawing.Size(115, 13)
		Me.LBL_BaseArea.TabIndex = 10
		Me.LBL_BaseArea.Text = "Pipe area not specified"
		Me.LBL_PipeDiameter.AutoSize = True
		Me.LBL_PipeDiameter.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeDiameter.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeDiameter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeDiameter.Location = New System.Drawing.Point(90, 71)
		Me.LBL_PipeDiameter.Name = "LBL_PipeDiameter"
		Me.LBL_PipeDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeDiameter.Size = New System.Drawing.Size(136, 13)
		Me.LBL_PipeDiameter.TabIndex = 8
		Me.LBL_PipeDiameter.Text = "Pipe Diameter not specified"
		Me.LBL_PipeDiameterHeader.AutoSize = True
		Me.LBL_PipeDiameterHeader.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeDiameterHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeDiameterHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeDiameterHeader.Location = New System.Drawing.Point(8, 71)
		Me.LBL_PipeDiameterHeader.Name = "LBL_PipeDiameterHeader"
		Me.LBL_PipeDiameterHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeDiameterHeader.Size = New System.Drawing.Size(52, 13)
		Me.LBL_PipeDiameterHeader.TabIndex = 7
		Me.LBL_PipeDiameterHeader.Text = "Diameter:"
		Me.LBL_BaseAreaCaption.AutoSize = True
		Me.LBL_BaseAreaCaption.BackColor = System.Drawing.Color.Transparent
		Me.LBL_BaseAreaCaption.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_BaseAreaCaption.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_BaseAreaCaption.Location = New System.Drawing.Point(8, 87)
		Me.LBL_BaseAreaCaption.Name = "LBL_BaseAreaCaption"
		Me.LBL_BaseAreaCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_BaseAreaCaption.Size = New System.Drawing.Size(59, 13)
		Me.LBL_BaseAreaCaption.TabIndex = 9
		Me.LBL_BaseAreaCaption.Text = "Base Area:"
		Me.TXT_AdditionalLoss.AcceptsReturn = True
		Me.TXT_AdditionalLoss.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_AdditionalLoss.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_AdditionalLoss.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_AdditionalLoss.Location = New System.Drawing.Point(599, 351)
		Me.TXT_AdditionalLoss.MaxLength = 0
		Me.TXT_AdditionalLoss.Name = "TXT_AdditionalLoss"
		Me.TXT_AdditionalLoss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_AdditionalLoss.Size = New System.Drawing.Size(70, 20)
		Me.TXT_AdditionalLoss.TabIndex = 9
		Me.LBL_ComponentTitle_Summary.AutoSize = True
		Me.LBL_ComponentTitle_Summary.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ComponentTitle_Summary.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ComponentTitle_Summary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ComponentTitle_Summary.Location = New System.Drawing.Point(22, 123)
		Me.LBL_ComponentTitle_Summary.Name = "LBL_ComponentTitle_Summary"
		Me.LBL_ComponentTitle_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ComponentTitle_Summary.Size = New System.Drawing.Size(137, 13)
		Me.LBL_ComponentTitle_Summary.TabIndex = 1
		Me.LBL_ComponentTitle_Summary.Text = "All Fittings && Losses in Pipe:"
		Me.LBL_KTitle_Summary.AutoSize = True
		Me.LBL_KTitle_Summary.BackColor = System.Drawing.Color.Transparent
		Me.LBL_KTitle_Summary.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_KTitle_Summary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_KTitle_Summary.Location = New System.Drawing.Point(477, 123)
		Me.LBL_KTitle_Summary.Name = "LBL_KTitle_Summary"
		Me.LBL_KTitle_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_KTitle_Summary.Size = New System.Drawing.Size(14, 13)
		Me.LBL_KTitle_Summary.TabIndex = 2
		Me.LBL_KTitle_Summary.Text = "K"
		Me.LBL_QuantityTitle_Summary.AutoSize = True
		Me.LBL_QuantityTitle_Summary.BackColor = System.Drawing.Color.Transparent
		Me.LBL_QuantityTitle_Summary.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_QuantityTitle_Summary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_QuantityTitle_Summary.Location = New System.Drawing.Point(524, 123)
		Me.LBL_QuantityTitle_Summary.Name = "LBL_QuantityTitle_Summary"
		Me.LBL_QuantityTitle_Summary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_QuantityTitle_Summary.Size = New System.Drawing.Size(46, 13)
		Me.LBL_QuantityTitle_Summary.TabIndex = 3
		Me.LBL_QuantityTitle_Summary.Text = "Quantity"
		Me.LBL_TotalLossFactor.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_TotalLossFactor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_TotalLossFactor.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalLossFactor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalLossFactor.Location = New System.Drawing.Point(599, 374)
		Me.LBL_TotalLossFactor.Name = "LBL_TotalLossFactor"
		Me.LBL_TotalLossFactor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalLossFactor.Size = New System.Drawing.Size(70, 18)
		Me.LBL_TotalLossFactor.TabIndex = 11
		Me.LBL_TotalLossFactor.Text = "0.00"
		Me.LBL_LossHeader.BackColor = System.Drawing.Color.Transparent
		Me.LBL_LossHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossHeader.Location = New System.Drawing.Point(489, 355)
		Me.LBL_LossHeader.Name = "LBL_LossHeader"
		Me.LBL_LossHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossHeader.Size = New System.Drawing.Size(107, 15)
		Me.LBL_LossHeader.TabIndex = 8
		Me.LBL_LossHeader.Text = "Additional &K Factor:"
		Me.LBL_TotalHeader.BackColor = System.Drawing.Color.Transparent
		Me.LBL_TotalHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalHeader.Location = New System.Drawing.Point(489, 376)
		Me.LBL_TotalHeader.Name = "LBL_TotalHeader"
		Me.LBL_TotalHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalHeader.Size = New System.Drawing.Size(107, 15)
		Me.LBL_TotalHeader.TabIndex = 10
		Me.LBL_TotalHeader.Text = "Total K Factor:"
		Me.TAB_Bends.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Bends.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Bends.Controls.Add(Me._FRM_TabFolder_1)
		Me.TAB_Bends.Name = "TAB_Bends"
		Me.TAB_Bends.Size = New System.Drawing.Size(704, 417)
		Me.TAB_Bends.TabVisible = True
		Me.TAB_Bends.Text = "  &Bends  "
		Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_TotalBends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_LossKd_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_Kd_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_LossKi_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_Ki_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_LossK1_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_K1_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.CHK_ShowFavorites_Bend)
		Me._FRM_TabFolder_1.Controls.Add(Me.OPT_GridCollapseAll_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.OPT_GridShowAll_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.OPT_GridCollapseToUsed_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Source_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.GRD_AddLoss_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_LossK_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_ItemLoss_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_ItemLossHeader_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_ItemInfo_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.IMG_Component_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_TitleTotalK_Bends)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_TotalK_Bends)
		Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
		Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_1.Size = New System.Drawing.Size(704, 417)
		Me._FRM_TabFolder_1.TabIndex = 0
		Me._FRM_TabFolder_1.Text = "Frame1"
		Me.LBL_TotalBends.AutoSize = True
		Me.LBL_TotalBends.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_TotalBends.Location = New System.Drawing.Point(260, 374)
		Me.LBL_TotalBends.Name = "LBL_TotalBends"
		Me.LBL_TotalBends.Size = New System.Drawing.Size(75, 13)
		Me.LBL_TotalBends.TabIndex = 164
		Me.LBL_TotalBends.Text = "Total Applied: "
		Me.LBL_LossKd_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossKd_Bends.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossKd_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossKd_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossKd_Bends.Location = New System.Drawing.Point(90, 336)
		Me.LBL_LossKd_Bends.Name = "LBL_LossKd_Bends"
		Me.LBL_LossKd_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossKd_Bends.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossKd_Bends.TabIndex = 11
		Me.LBL_Kd_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Kd_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Kd_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Kd_Bends.Location = New System.Drawing.Point(16, 338)
		Me.LBL_Kd_Bends.Name = "LBL_Kd_Bends"
		Me.LBL_Kd_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Kd_Bends.Size = New System.Drawing.Size(69, 14)
		Me.LBL_Kd_Bends.TabIndex = 10
		Me.LBL_Kd_Bends.Text = "Kd:"
		Me.LBL_Kd_Bends.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_LossKi_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossKi_Bends.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossKi_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossKi_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossKi_Bends.Location = New System.Drawing.Point(90, 312)
		Me.LBL_LossKi_Bends.Name = "LBL_LossKi_Bends"
		Me.LBL_LossKi_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossKi_Bends.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossKi_Bends.TabIndex = 9
		Me.LBL_Ki_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Ki_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Ki_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Ki_Bends.Location = New System.Drawing.Point(16, 314)
		Me.LBL_Ki_Bends.Name = "LBL_Ki_Bends"
		Me.LBL_Ki_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Ki_Bends.Size = New System.Drawing.Size(69, 14)
		Me.LBL_Ki_Bends.TabIndex = 8
		Me.LBL_Ki_Bends.Text = "Ki:"
		Me.LBL_Ki_Bends.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_LossK1_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK1_Bends.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK1_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK1_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK1_Bends.Location = New System.Drawing.Point(90, 289)
		Me.LBL_LossK1_Bends.Name = "LBL_LossK1_Bends"
		Me.LBL_LossK1_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK1_Bends.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK1_Bends.TabIndex = 7
		Me.LBL_K1_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_K1_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_K1_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_K1_Bends.Location = New System.Drawing.Point(16, 291)
		Me.LBL_K1_Bends.Name = "LBL_K1_Bends"
		Me.LBL_K1_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_K1_Bends.Size = New System.Drawing.Size(69, 14)
		Me.LBL_K1_Bends.TabIndex = 6
		Me.LBL_K1_Bends.Text = "K1:"
		Me.LBL_K1_Bends.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.CHK_ShowFavorites_Bend.AutoSize = True
		Me.CHK_ShowFavorites_Bend.Location = New System.Drawing.Point(22, 98)
		Me.CHK_ShowFavorites_Bend.Name = "CHK_ShowFavorites_Bend"
		Me.CHK_ShowFavorites_Bend.Size = New System.Drawing.Size(123, 17)
		Me.CHK_ShowFavorites_Bend.TabIndex = 1
		Me.CHK_ShowFavorites_Bend.Text = "Show Favorites Only"
		Me.CHK_ShowFavorites_Bend.UseVisualStyleBackColor = True
		Me.FRM_Source_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Source_Bends.Controls.Add(Me.CHK_Bend_Darby3K)
		Me.FRM_Source_Bends.Controls.Add(Me.CHK_Bend_Crane)
		Me.FRM_Source_Bends.Controls.Add(Me.CHK_Bend_User)
		Me.FRM_Source_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Source_Bends.Location = New System.Drawing.Point(22, 11)
		Me.FRM_Source_Bends.Name = "FRM_Source_Bends"
		Me.FRM_Source_Bends.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Source_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Source_Bends.Size = New System.Drawing.Size(155, 81)
		Me.FRM_Source_Bends.TabIndex = 0
		Me.FRM_Source_Bends.TabStop = False
		Me.FRM_Source_Bends.Text = "Loss Source"
		Me.CHK_Bend_Darby3K.AutoSize = True
		Me.CHK_Bend_Darby3K.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Bend_Darby3K.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Bend_Darby3K.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Bend_Darby3K.Location = New System.Drawing.Point(16, 60)
		Me.CHK_Bend_Darby3K.Name = "CHK_Bend_Darby3K"
		Me.CHK_Bend_Darby3K.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Bend_Darby3K.Size = New System.Drawing.Size(79, 17)
		Me.CHK_Bend_Darby3K.TabIndex = 2
		Me.CHK_Bend_Darby3K.Text = "&3-K (Darby)"
		Me.CHK_Bend_Darby3K.UseVisualStyleBackColor = False
		Me.CHK_Bend_Crane.AutoSize = True
		Me.CHK_Bend_Crane.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Bend_Crane.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Bend_Crane.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Bend_Crane.Location = New System.Drawing.Point(16, 22)
		Me.CHK_Bend_Crane.Name = "CHK_Bend_Crane"
		Me.CHK_Bend_Crane.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Bend_Crane.Size = New System.Drawing.Size(54, 17)
		Me.CHK_Bend_Crane.TabIndex = 0
		Me.CHK_Bend_Crane.Text = "C&rane"
		Me.CHK_Bend_Crane.UseVisualStyleBackColor = False
		Me.CHK_Bend_User.AutoSize = True
		Me.CHK_Bend_User.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Bend_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Bend_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Bend_User.Location = New System.Drawing.Point(16, 41)
		Me.CHK_Bend_User.Name = "CHK_Bend_User"
		Me.CHK_Bend_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Bend_User.Size = New System.Drawing.Size(48, 17)
		Me.CHK_Bend_User.TabIndex = 1
		Me.CHK_Bend_User.Text = "&User"
		Me.CHK_Bend_User.UseVisualStyleBackColor = False
		Me.GRD_AddLoss_Bends.AllowDelete = True
		Me.GRD_AddLoss_Bends.Cols = 3
		Me.GRD_AddLoss_Bends.ColumnInfo = "3,0,0,0,0,100,Columns:"
		Me.GRD_AddLoss_Bends.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_AddLoss_Bends.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_AddLoss_Bends.EditOptions = CType(42, C1.Win.C1FlexGrid.EditFlags)
		Me.GRD_AddLoss_Bends.FixedCols = 0
		Me.GRD_AddLoss_Bends.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_AddLoss_Bends.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_AddLoss_Bends.Location = New System.Drawing.Point(188, 17)
		Me.GRD_AddLoss_Bends.Name = "GRD_AddLoss_Bends"
		Me.GRD_AddLoss_Bends.NodeClosedPicture = Nothing
		Me.GRD_AddLoss_Bends.NodeOpenPicture = Nothing
		Me.GRD_AddLoss_Bends.OutlineCol = -1
		Me.GRD_AddLoss_Bends.Size = New System.Drawing.Size(460, 352)
		Me.GRD_AddLoss_Bends.StyleInfo = resources.GetString("GRD_AddLoss_Bends.StyleInfo")
		Me.GRD_AddLoss_Bends.TabIndex = 16
		Me.GRD_AddLoss_Bends.TreeColor = System.Drawing.Color.DarkGray
		Me.LBL_LossK_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK_Bends.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK_Bends.Location = New System.Drawing.Point(90, 260)
		Me.LBL_LossK_Bends.Name = "LBL_LossK_Bends"
		Me.LBL_LossK_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK_Bends.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK_Bends.TabIndex = 5
		Me.LBL_ItemLoss_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLoss_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLoss_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLoss_Bends.Location = New System.Drawing.Point(16, 262)
		Me.LBL_ItemLoss_Bends.Name = "LBL_ItemLoss_Bends"
		Me.LBL_ItemLoss_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLoss_Bends.Size = New System.Drawing.Size(69, 14)
		Me.LBL_ItemLoss_Bends.TabIndex = 4
		Me.LBL_ItemLoss_Bends.Text = "K:"
		Me.LBL_ItemLoss_Bends.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_ItemLossHeader_Bends.AutoSize = True
		Me.LBL_ItemLossHeader_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLossHeader_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLossHeader_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLossHeader_Bends.Location = New System.Drawing.Point(62, 241)
		Me.LBL_ItemLossHeader_Bends.Name = "LBL_ItemLossHeader_Bends"
		Me.LBL_ItemLossHeader_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLossHeader_Bends.Size = New System.Drawing.Size(123, 13)
		Me.LBL_ItemLossHeader_Bends.TabIndex = 3
		Me.LBL_ItemLossHeader_Bends.Text = "Loss (at current pipe ID):"
		Me.LBL_ItemInfo_Bends.AutoSize = True
		Me.LBL_ItemInfo_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemInfo_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemInfo_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemInfo_Bends.Location = New System.Drawing.Point(50, 227)
		Me.LBL_ItemInfo_Bends.Name = "LBL_ItemInfo_Bends"
		Me.LBL_ItemInfo_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemInfo_Bends.Size = New System.Drawing.Size(130, 13)
		Me.LBL_ItemInfo_Bends.TabIndex = 2
		Me.LBL_ItemInfo_Bends.Text = "Selected Item Information:"
		Me.IMG_Component_Bends.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Component_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Component_Bends.Location = New System.Drawing.Point(90, 299)
		Me.IMG_Component_Bends.Name = "IMG_Component_Bends"
		Me.IMG_Component_Bends.Size = New System.Drawing.Size(90, 70)
		Me.IMG_Component_Bends.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.IMG_Component_Bends.TabIndex = 163
		Me.IMG_Component_Bends.TabStop = False
		Me.IMG_Component_Bends.Visible = False
		Me.LBL_TitleTotalK_Bends.BackColor = System.Drawing.Color.Transparent
		Me.LBL_TitleTotalK_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TitleTotalK_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TitleTotalK_Bends.Location = New System.Drawing.Point(336, 382)
		Me.LBL_TitleTotalK_Bends.Name = "LBL_TitleTotalK_Bends"
		Me.LBL_TitleTotalK_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TitleTotalK_Bends.Size = New System.Drawing.Size(233, 14)
		Me.LBL_TitleTotalK_Bends.TabIndex = 14
		Me.LBL_TitleTotalK_Bends.Text = "Total K for Bends:"
		Me.LBL_TitleTotalK_Bends.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LBL_TotalK_Bends.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_TotalK_Bends.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_TotalK_Bends.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalK_Bends.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalK_Bends.Location = New System.Drawing.Point(577, 382)
		Me.LBL_TotalK_Bends.Name = "LBL_TotalK_Bends"
		Me.LBL_TotalK_Bends.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalK_Bends.Size = New System.Drawing.Size(71, 18)
		Me.LBL_TotalK_Bends.TabIndex = 0
		Me.LBL_TotalK_Bends.Text = "0.0"
		Me.TAB_Valves.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Valves.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Valves.Controls.Add(Me._FRM_TabFolder_2)
		Me.TAB_Valves.Name = "TAB_Valves"
		Me.TAB_Valves.Size = New System.Drawing.Size(704, 417)
		Me.TAB_Valves.TabVisible = True
		Me.TAB_Valves.Text = "  &Valves  "
		Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_TotalValves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_ItemLoss_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LossK_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.CHK_ShowFavorites_Valve)
		Me._FRM_TabFolder_2.Controls.Add(Me.OPT_GridCollapseAll_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.OPT_GridShowAll_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.OPT_GridCollapseToUsed_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Source_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.GRD_AddLoss_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_ItemInfo_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_ItemLossHeader_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.IMG_Butterfly)
		Me._FRM_TabFolder_2.Controls.Add(Me.IMG_Component_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_TitleTotalK_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_TotalK_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LossKd_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_Kd_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LossKi_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_Ki_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LossK1_Valves)
		Me._FRM_TabFolder_2.Controls.Add(Me.LBL_K1_Valves)
		Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
		Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_2.Size = New System.Drawing.Size(704, 417)
		Me._FRM_TabFolder_2.TabIndex = 0
		Me._FRM_TabFolder_2.Text = "Frame1"
		Me.LBL_TotalValves.AutoSize = True
		Me.LBL_TotalValves.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.LBL_TotalValves.Location = New System.Drawing.Point(260, 374)
		Me.LBL_TotalValves.Name = "LBL_TotalValves"
		Me.LBL_TotalValves.Size = New System.Drawing.Size(75, 13)
		Me.LBL_TotalValves.TabIndex = 166
		Me.LBL_TotalValves.Text = "Total Applied: "
		Me.LBL_ItemLoss_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLoss_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLoss_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLoss_Valves.Location = New System.Drawing.Point(16, 262)
		Me.LBL_ItemLoss_Valves.Name = "LBL_ItemLoss_Valves"
		Me.LBL_ItemLoss_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLoss_Valves.Size = New System.Drawing.Size(69, 14)
		Me.LBL_ItemLoss_Valves.TabIndex = 4
		Me.LBL_ItemLoss_Valves.Text = "K:"
		Me.LBL_ItemLoss_Valves.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_LossK_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK_Valves.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK_Valves.Location = New System.Drawing.Point(90, 260)
		Me.LBL_LossK_Valves.Name = "LBL_LossK_Valves"
		Me.LBL_LossK_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK_Valves.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK_Valves.TabIndex = 5
		Me.CHK_ShowFavorites_Valve.AutoSize = True
		Me.CHK_ShowFavorites_Valve.Location = New System.Drawing.Point(22, 183)
		Me.CHK_ShowFavorites_Valve.Name = "CHK_ShowFavorites_Valve"
		Me.CHK_ShowFavorites_Valve.Size = New System.Drawing.Size(123, 17)
		Me.CHK_ShowFavorites_Valve.TabIndex = 1
		Me.CHK_ShowFavorites_Valve.Text = "Show Favorites Only"
		Me.CHK_ShowFavorites_Valve.UseVisualStyleBackColor = True
		Me.FRM_Source_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Source_Valves.Controls.Add(Me.CHK_Valve_Darby3K)
		Me.FRM_Source_Valves.Controls.Add(Me.CHK_Valve_User)
		Me.FRM_Source_Valves.Controls.Add(Me.CMB_ValveTypes)
		Me.FRM_Source_Valves.Controls.Add(Me.CHK_Valve_Miller)
		Me.FRM_Source_Valves.Controls.Add(Me.CHK_Valve_Idelchik)
		Me.FRM_Source_Valves.Controls.Add(Me.CHK_Valve_Crane)
		Me.FRM_Source_Valves.Controls.Add(Me.LBL_ValveTypeTitle)
		Me.FRM_Source_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Source_Valves.Location = New System.Drawing.Point(22, 11)
		Me.FRM_Source_Valves.Name = "FRM_Source_Valves"
		Me.FRM_Source_Valves.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Source_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Source_Valves.Size = New System.Drawing.Size(155, 166)
		Me.FRM_Source_Valves.TabIndex = 0
		Me.FRM_Source_Valves.TabStop = False
		Me.FRM_Source_Valves.Text = "Loss Source"
		Me.CHK_Valve_Darby3K.AutoSize = True
		Me.CHK_Valve_Darby3K.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Valve_Darby3K.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Valve_Darby3K.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Valve_Darby3K.Location = New System.Drawing.Point(16, 77)
		Me.CHK_Valve_Darby3K.Name = "CHK_Valve_Darby3K"
		Me.CHK_Valve_Darby3K.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Valve_Darby3K.Size = New System.Drawing.Size(79, 17)
		Me.CHK_Valve_Darby3K.TabIndex = 3
		Me.CHK_Valve_Darby3K.Text = "&3-K (Darby)"
		Me.CHK_Valve_Darby3K.UseVisualStyleBackColor = False
		Me.CHK_Valve_User.AutoSize = True
		Me.CHK_Valve_User.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Valve_User.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Valve_User.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Valve_User.Location = New System.Drawing.Point(16, 95)
		Me.CHK_Valve_User.Name = "CHK_Valve_User"
		Me.CHK_Valve_User.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Valve_User.Size = New System.Drawing.Size(48, 17)
		Me.CHK_Valve_User.TabIndex = 4
		Me.CHK_Valve_User.Text = "&User"
		Me.CHK_Valve_User.UseVisualStyleBackColor = False
		Me.CMB_ValveTypes.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ValveTypes.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ValveTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ValveTypes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ValveTypes.Location = New System.Drawing.Point(14, 134)
		Me.CMB_ValveTypes.Name = "CMB_ValveTypes"
		Me.CMB_ValveTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ValveTypes.Size = New System.Drawing.Size(131, 21)
		Me.CMB_ValveTypes.TabIndex = 6
		Me.CHK_Valve_Miller.AutoSize = True
		Me.CHK_Valve_Miller.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Valve_Miller.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Valve_Miller.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Valve_Miller.Location = New System.Drawing.Point(16, 59)
		Me.CHK_Valve_Miller.Name = "CHK_Valve_Miller"
		Me.CHK_Valve_Miller.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Valve_Miller.Size = New System.Drawing.Size(50, 17)
		Me.CHK_Valve_Miller.TabIndex = 2
		Me.CHK_Valve_Miller.Text = "&Miller"
		Me.CHK_Valve_Miller.UseVisualStyleBackColor = False
		Me.CHK_Valve_Idelchik.AutoSize = True
		Me.CHK_Valve_Idelchik.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Valve_Idelchik.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Valve_Idelchik.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Valve_Idelchik.Location = New System.Drawing.Point(16, 41)
		Me.CHK_Valve_Idelchik.Name = "CHK_Valve_Idelchik"
		Me.CHK_Valve_Idelchik.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Valve_Idelchik.Size = New System.Drawing.Size(63, 17)
		Me.CHK_Valve_Idelchik.TabIndex = 1
		Me.CHK_Valve_Idelchik.Text = "&Idelchik"
		Me.CHK_Valve_Idelchik.UseVisualStyleBackColor = False
		Me.CHK_Valve_Crane.AutoSize = True
		Me.CHK_Valve_Crane.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_Valve_Crane.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_Valve_Crane.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_Valve_Crane.Location = New System.Drawing.Point(16, 22)
		Me.CHK_Valve_Crane.Name = "CHK_Valve_Crane"
		Me.CHK_Valve_Crane.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_Valve_Crane.Size = New System.Drawing.Size(54, 17)
		Me.CHK_Valve_Crane.TabIndex = 0
		Me.CHK_Valve_Crane.Text = "C&rane"
		Me.CHK_Valve_Crane.UseVisualStyleBackColor = False
		Me.LBL_ValveTypeTitle.AutoSize = True
		Me.LBL_ValveTypeTitle.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ValveTypeTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ValveTypeTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ValveTypeTitle.Location = New System.Drawing.Point(14, 118)
		Me.LBL_ValveTypeTitle.Name = "LBL_ValveTypeTitle"
		Me.LBL_ValveTypeTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ValveTypeTitle.Size = New System.Drawing.Size(69, 13)
		Me.LBL_ValveTypeTitle.TabIndex = 5
		Me.LBL_ValveTypeTitle.Text = "Valve Ty&pes:"
		Me.GRD_AddLoss_Valves.Cols = 3
		Me.GRD_AddLoss_Valves.ColumnInfo = "3,0,0,0,0,100,Columns:"
		Me.GRD_AddLoss_Valves.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_AddLoss_Valves.EditOptions = CType(42, C1.Win.C1FlexGrid.EditFlags)
		Me.GRD_AddLoss_Valves.FixedCols = 0
		Me.GRD_AddLoss_Valves.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_AddLoss_Valves.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_AddLoss_Valves.Location = New System.Drawing.Point(188, 17)
		Me.GRD_AddLoss_Valves.Name = "GRD_AddLoss_Valves"
		Me.GRD_AddLoss_Valves.NodeClosedPicture = Nothing
		Me.GRD_AddLoss_Valves.NodeOpenPicture = Nothing
		Me.GRD_AddLoss_Valves.OutlineCol = -1
		Me.GRD_AddLoss_Valves.Size = New System.Drawing.Size(460, 352)
		Me.GRD_AddLoss_Valves.StyleInfo = resources.GetString("GRD_AddLoss_Valves.StyleInfo")
		Me.GRD_AddLoss_Valves.TabIndex = 16
		Me.GRD_AddLoss_Valves.TreeColor = System.Drawing.Color.DarkGray
		Me.LBL_ItemInfo_Valves.AutoSize = True
		Me.LBL_ItemInfo_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemInfo_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemInfo_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemInfo_Valves.Location = New System.Drawing.Point(50, 227)
		Me.LBL_ItemInfo_Valves.Name = "LBL_ItemInfo_Valves"
		Me.LBL_ItemInfo_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemInfo_Valves.Size = New System.Drawing.Size(130, 13)
		Me.LBL_ItemInfo_Valves.TabIndex = 2
		Me.LBL_ItemInfo_Valves.Text = "Selected Item Information:"
		Me.LBL_ItemLossHeader_Valves.AutoSize = True
		Me.LBL_ItemLossHeader_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ItemLossHeader_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ItemLossHeader_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ItemLossHeader_Valves.Location = New System.Drawing.Point(62, 241)
		Me.LBL_ItemLossHeader_Valves.Name = "LBL_ItemLossHeader_Valves"
		Me.LBL_ItemLossHeader_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ItemLossHeader_Valves.Size = New System.Drawing.Size(123, 13)
		Me.LBL_ItemLossHeader_Valves.TabIndex = 3
		Me.LBL_ItemLossHeader_Valves.Text = "Loss (at current pipe ID):"
		Me.IMG_Butterfly.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Butterfly.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Butterfly.Image = CType(resources.GetObject("IMG_Butterfly.Image"), System.Drawing.Image)
		Me.IMG_Butterfly.Location = New System.Drawing.Point(26, 299)
		Me.IMG_Butterfly.Name = "IMG_Butterfly"
		Me.IMG_Butterfly.Size = New System.Drawing.Size(54, 39)
		Me.IMG_Butterfly.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.IMG_Butterfly.TabIndex = 164
		Me.IMG_Butterfly.TabStop = False
		Me.IMG_Butterfly.Visible = False
		Me.IMG_Component_Valves.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Component_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Component_Valves.Location = New System.Drawing.Point(90, 299)
		Me.IMG_Component_Valves.Name = "IMG_Component_Valves"
		Me.IMG_Component_Valves.Size = New System.Drawing.Size(90, 70)
		Me.IMG_Component_Valves.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.IMG_Component_Valves.TabIndex = 165
		Me.IMG_Component_Valves.TabStop = False
		Me.IMG_Component_Valves.Visible = False
		Me.LBL_TitleTotalK_Valves.BackColor = System.Drawing.Color.Transparent
		Me.LBL_TitleTotalK_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TitleTotalK_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TitleTotalK_Valves.Location = New System.Drawing.Point(336, 382)
		Me.LBL_TitleTotalK_Valves.Name = "LBL_TitleTotalK_Valves"
		Me.LBL_TitleTotalK_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TitleTotalK_Valves.Size = New System.Drawing.Size(233, 14)
		Me.LBL_TitleTotalK_Valves.TabIndex = 14
		Me.LBL_TitleTotalK_Valves.Text = "Total K for Valves:"
		Me.LBL_TitleTotalK_Valves.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LBL_TotalK_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_TotalK_Valves.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_TotalK_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_TotalK_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_TotalK_Valves.Location = New System.Drawing.Point(577, 382)
		Me.LBL_TotalK_Valves.Name = "LBL_TotalK_Valves"
		Me.LBL_TotalK_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_TotalK_Valves.Size = New System.Drawing.Size(71, 18)
		Me.LBL_TotalK_Valves.TabIndex = 15
		Me.LBL_TotalK_Valves.Text = "0.0"
		Me.LBL_LossKd_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossKd_Valves.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossKd_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossKd_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossKd_Valves.Location = New System.Drawing.Point(90, 337)
		Me.LBL_LossKd_Valves.Name = "LBL_LossKd_Valves"
		Me.LBL_LossKd_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossKd_Valves.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossKd_Valves.TabIndex = 11
		Me.LBL_Kd_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Kd_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Kd_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Kd_Valves.Location = New System.Drawing.Point(16, 339)
		Me.LBL_Kd_Valves.Name = "LBL_Kd_Valves"
		Me.LBL_Kd_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Kd_Valves.Size = New System.Drawing.Size(69, 14)
		Me.LBL_Kd_Valves.TabIndex = 10
		Me.LBL_Kd_Valves.Text = "Kd:"
		Me.LBL_Kd_Valves.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_LossKi_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossKi_Valves.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossKi_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossKi_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossKi_Valves.Location = New System.Drawing.Point(90, 313)
		Me.LBL_LossKi_Valves.Name = "LBL_LossKi_Valves"
		Me.LBL_LossKi_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossKi_Valves.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossKi_Valves.TabIndex = 9
		Me.LBL_Ki_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Ki_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Ki_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Ki_Valves.Location = New System.Drawing.Point(16, 315)
		Me.LBL_Ki_Valves.Name = "LBL_Ki_Valves"
		Me.LBL_Ki_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Ki_Valves.Size = New System.Drawing.Size(69, 14)
		Me.LBL_Ki_Valves.TabIndex = 8
		Me.LBL_Ki_Valves.Text = "Ki:"
		Me.LBL_Ki_Valves.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.LBL_LossK1_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LossK1_Valves.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_LossK1_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LossK1_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LossK1_Valves.Location = New System.Drawing.Point(90, 290)
		Me.LBL_LossK1_Valves.Name = "LBL_LossK1_Valves"
		Me.LBL_LossK1_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LossK1_Valves.Size = New System.Drawing.Size(90, 18)
		Me.LBL_LossK1_Valves.TabIndex = 7
		Me.LBL_K1_Valves.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_K1_Valves.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_K1_Valves.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_K1_Valves.Location = New System.Drawing.Point(16, 292)
		Me.LBL_K1_Valves.Name = "LBL_K1_Valves"
		Me.LBL_K1_Valves.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_K1_Valves.Size = New System.Drawing.Size(69, 14)
		Me.LBL_K1_Valves.TabIndex = 6
		Me.LBL_K1_Valves.Text = "K1:"
		Me.LBL_K1_Valves.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.TAB_CheckValves.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_CheckValves.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_CheckValves.Controls.Add(Me._FRM_TabFolder_3)
		Me.TAB_CheckValves.Name = "TAB_CheckValves"
		Me.TAB_CheckValves.Size = New System.Drawing.Size(704, 417)
		Me.TAB_CheckValves.TabVisible = True
		Me.TAB_CheckValves.Text = "  Ch&eck Valves  "
		Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_TotalCheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_LossKd_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Kd_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_LossKi_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Ki_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_LossK1_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_K1_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.CHK_ShowFavorites_CheckValve)
		Me._FRM_TabFolder_3.Controls.Add(Me.OPT_GridCollapseAll_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.OPT_GridShowAll_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.OPT_GridCollapseToUsed_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Source_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.GRD_AddLoss_CheckValves)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_ItemInfo_CheckValves)
	End Sub
End Class
