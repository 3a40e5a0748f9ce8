Partial Class Pipe_Form
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        '
        'BTN_SetPipeCost
        '
        Me.BTN_SetPipeCost.Size = New System.Drawing.Size(141, 21)
		Me.BTN_SetPipeCost.TabIndex = 4
        Me.BTN_SetPipeCost.Text = "Cost Application..."

		Me.BTN_SetPipeCost.UseVisualStyleBackColor = False
		'
		'FRM_Linking
		'
		Me.FRM_Linking.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Linking.Controls.Add(Me.CMB_LinkDependentToPipe)
		Me.FRM_Linking.Controls.Add(Me.OPT_Linking_DependentDesignCase)
		Me.FRM_Linking.Controls.Add(Me.OPT_Linking_LinkToPipe)
		Me.FRM_Linking.Controls.Add(Me.OPT_Linking_LinkBasis)
		Me.FRM_Linking.Controls.Add(Me.OPT_Linking_NoLink)
		Me.FRM_Linking.Controls.Add(Me.CMB_LinkToPipe)
		Me.FRM_Linking.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Linking.Location = New System.Drawing.Point(20, 194)
		Me.FRM_Linking.Name = "FRM_Linking"
		Me.FRM_Linking.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Linking.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Linking.Size = New System.Drawing.Size(278, 147)
		Me.FRM_Linking.TabIndex = 1
		Me.FRM_Linking.TabStop = False
		Me.FRM_Linking.Text = "Linking"
		'
		'CMB_LinkDependentToPipe
		'
		Me.CMB_LinkDependentToPipe.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_LinkDependentToPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_LinkDependentToPipe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_LinkDependentToPipe.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_LinkDependentToPipe.Location = New System.Drawing.Point(39, 120)
		Me.CMB_LinkDependentToPipe.Name = "CMB_LinkDependentToPipe"
		Me.CMB_LinkDependentToPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_LinkDependentToPipe.Size = New System.Drawing.Size(228, 21)
		Me.CMB_LinkDependentToPipe.TabIndex = 5
		'
		'OPT_Linking_DependentDesignCase
		'
		Me.OPT_Linking_DependentDesignCase.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Linking_DependentDesignCase.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Linking_DependentDesignCase.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Linking_DependentDesignCase.Location = New System.Drawing.Point(14, 103)
		Me.OPT_Linking_DependentDesignCase.Name = "OPT_Linking_DependentDesignCase"
		Me.OPT_Linking_DependentDesignCase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Linking_DependentDesignCase.Size = New System.Drawing.Size(231, 17)
		Me.OPT_Linking_DependentDesignCase.TabIndex = 4
		Me.OPT_Linking_DependentDesignCase.TabStop = True
		Me.OPT_Linking_DependentDesignCase.Tag = "3"
		Me.OPT_Linking_DependentDesignCase.Text = "Link to Pipe as Dependent Design Case:"
		Me.OPT_Linking_DependentDesignCase.UseVisualStyleBackColor = False
		'
		'OPT_Linking_LinkToPipe
		'
		Me.OPT_Linking_LinkToPipe.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Linking_LinkToPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Linking_LinkToPipe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Linking_LinkToPipe.Location = New System.Drawing.Point(14, 59)
		Me.OPT_Linking_LinkToPipe.Name = "OPT_Linking_LinkToPipe"
		Me.OPT_Linking_LinkToPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Linking_LinkToPipe.Size = New System.Drawing.Size(110, 17)
		Me.OPT_Linking_LinkToPipe.TabIndex = 2
		Me.OPT_Linking_LinkToPipe.TabStop = True
		Me.OPT_Linking_LinkToPipe.Tag = "2"
		Me.OPT_Linking_LinkToPipe.Text = "Lin&k to Pipe:"
		Me.OPT_Linking_LinkToPipe.UseVisualStyleBackColor = False
		'
		'OPT_Linking_LinkBasis
		'
		Me.OPT_Linking_LinkBasis.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Linking_LinkBasis.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Linking_LinkBasis.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Linking_LinkBasis.Location = New System.Drawing.Point(14, 39)
		Me.OPT_Linking_LinkBasis.Name = "OPT_Linking_LinkBasis"
		Me.OPT_Linking_LinkBasis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Linking_LinkBasis.Size = New System.Drawing.Size(198, 17)
		Me.OPT_Linking_LinkBasis.TabIndex = 1
		Me.OPT_Linking_LinkBasis.TabStop = True
		Me.OPT_Linking_LinkBasis.Tag = "1"
		Me.OPT_Linking_LinkBasis.Text = "&Use as a Link Basis Pipe"
		Me.OPT_Linking_LinkBasis.UseVisualStyleBackColor = False
		'
		'OPT_Linking_NoLink
		'
		Me.OPT_Linking_NoLink.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Linking_NoLink.Checked = True
		Me.OPT_Linking_NoLink.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Linking_NoLink.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Linking_NoLink.Location = New System.Drawing.Point(14, 19)
		Me.OPT_Linking_NoLink.Name = "OPT_Linking_NoLink"
		Me.OPT_Linking_NoLink.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Linking_NoLink.Size = New System.Drawing.Size(198, 17)
		Me.OPT_Linking_NoLink.TabIndex = 0
		Me.OPT_Linking_NoLink.TabStop = True
		Me.OPT_Linking_NoLink.Tag = "0"
		Me.OPT_Linking_NoLink.Text = "&No Link"
		Me.OPT_Linking_NoLink.UseVisualStyleBackColor = False
		'
		'CMB_LinkToPipe
		'
		Me.CMB_LinkToPipe.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_LinkToPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_LinkToPipe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_LinkToPipe.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_LinkToPipe.Location = New System.Drawing.Point(39, 77)
		Me.CMB_LinkToPipe.Name = "CMB_LinkToPipe"
		Me.CMB_LinkToPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_LinkToPipe.Size = New System.Drawing.Size(228, 21)
		Me.CMB_LinkToPipe.TabIndex = 3
		'
		'BTN_SizingSummary
		'
		Me.BTN_SizingSummary.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SizingSummary.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SizingSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SizingSummary.Location = New System.Drawing.Point(518, 330)
		Me.BTN_SizingSummary.Name = "BTN_SizingSummary"
		Me.BTN_SizingSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SizingSummary.Size = New System.Drawing.Size(116, 21)
		Me.BTN_SizingSummary.TabIndex = 12
        Me.BTN_SizingSummary.Text = "Sizing Summar&y..."

		Me.BTN_SizingSummary.UseVisualStyleBackColor = False
		'
		'BTN_Constraints
		'
		Me.BTN_Constraints.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Constraints.Location = New System.Drawing.Point(640, 330)
		Me.BTN_Constraints.Name = "BTN_Constraints"
		Me.BTN_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Constraints.Size = New System.Drawing.Size(118, 21)
		Me.BTN_Constraints.TabIndex = 13
		Me.BTN_Constraints.Text = "Sizing &Parameters..."
		Me.BTN_Constraints.UseVisualStyleBackColor = False
		'
		'FRM_Sizing
		'
		Me.FRM_Sizing.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Sizing.Controls.Add(Me.CHK_ZeroInitialCost)
		Me.FRM_Sizing.Controls.Add(Me.BTN_ZeroCostInfo)
		Me.FRM_Sizing.Controls.Add(Me.FRM_Cost)
		Me.FRM_Sizing.Controls.Add(Me.OPT_Optimize_Optimize)
		Me.FRM_Sizing.Controls.Add(Me.OPT_Optimize_DoNotOptimize)
		Me.FRM_Sizing.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Sizing.Location = New System.Drawing.Point(20, 18)
		Me.FRM_Sizing.Name = "FRM_Sizing"
		Me.FRM_Sizing.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Sizing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Sizing.Size = New System.Drawing.Size(278, 174)
		Me.FRM_Sizing.TabIndex = 0
		Me.FRM_Sizing.TabStop = False
		Me.FRM_Sizing.Text = "Sizing and Cost"
		'
		'CHK_ZeroInitialCost
		'
		Me.CHK_ZeroInitialCost.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_ZeroInitialCost.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_ZeroInitialCost.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_ZeroInitialCost.Location = New System.Drawing.Point(23, 135)
		Me.CHK_ZeroInitialCost.Name = "CHK_ZeroInitialCost"
		Me.CHK_ZeroInitialCost.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_ZeroInitialCost.Size = New System.Drawing.Size(189, 30)
		Me.CHK_ZeroInitialCost.TabIndex = 3
		Me.CHK_ZeroInitialCost.Text = "This is an existing pipe, zero first costs for specified size and type"
		Me.CHK_ZeroInitialCost.UseVisualStyleBackColor = False
		'
		'BTN_ZeroCostInfo
		'
		Me.BTN_ZeroCostInfo.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ZeroCostInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ZeroCostInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BTN_ZeroCostInfo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ZeroCostInfo.Location = New System.Drawing.Point(215, 141)
		Me.BTN_ZeroCostInfo.Name = "BTN_ZeroCostInfo"
		Me.BTN_ZeroCostInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ZeroCostInfo.Size = New System.Drawing.Size(20, 20)
		Me.BTN_ZeroCostInfo.TabIndex = 4
		Me.BTN_ZeroCostInfo.Text = "?"
		Me.BTN_ZeroCostInfo.UseVisualStyleBackColor = False
		'
		'FRM_Cost
		'
		Me.FRM_Cost.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Cost.Controls.Add(Me.PNL_SizeLineGraphic)
		Me.FRM_Cost.Controls.Add(Me.OPT_IncludeCost_All)
		Me.FRM_Cost.Controls.Add(Me.OPT_IncludeCost_ReportOnly)
		Me.FRM_Cost.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
		Me.FRM_Cost.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_Cost.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Cost.Location = New System.Drawing.Point(1, 57)
		Me.FRM_Cost.Name = "FRM_Cost"
		Me.FRM_Cost.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Cost.Size = New System.Drawing.Size(272, 77)
		Me.FRM_Cost.TabIndex = 2
		'
		'PNL_SizeLineGraphic
		'
		Me.PNL_SizeLineGraphic.BorderColorDark = System.Drawing.Color.Empty
		Me.PNL_SizeLineGraphic.BorderColorLight = System.Drawing.SystemColors.Window
		Me.PNL_SizeLineGraphic.BorderShowBottom = False
		Me.PNL_SizeLineGraphic.BorderShowLeft = False
		Me.PNL_SizeLineGraphic.BorderShowRight = False
		Me.PNL_SizeLineGraphic.Caption = ""
		Me.PNL_SizeLineGraphic.GradientAngle = 90.0!
		Me.PNL_SizeLineGraphic.GradientButtonHoverDark = System.Drawing.SystemColors.Control
		Me.PNL_SizeLineGraphic.GradientButtonHoverLight = System.Drawing.SystemColors.Control
		Me.PNL_SizeLineGraphic.GradientButtonNormalDark = System.Drawing.SystemColors.Control
		Me.PNL_SizeLineGraphic.GradientButtonNormalLight = System.Drawing.SystemColors.Control
		Me.PNL_SizeLineGraphic.Location = New System.Drawing.Point(3, 3)
		Me.PNL_SizeLineGraphic.Name = "PNL_SizeLineGraphic"
		Me.PNL_SizeLineGraphic.Size = New System.Drawing.Size(266, 7)
		Me.PNL_SizeLineGraphic.TabIndex = 0
		Me.PNL_SizeLineGraphic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'OPT_IncludeCost_All
		'
		Me.OPT_IncludeCost_All.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(14, 52)
		Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
		Me.OPT_IncludeCost_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(250, 17)
		Me.OPT_IncludeCost_All.TabIndex = 3
		Me.OPT_IncludeCost_All.TabStop = True
		Me.OPT_IncludeCost_All.Tag = "2"
		Me.OPT_IncludeCost_All.Text = "&Include in Cost Report and Sizing Calculations"
		Me.OPT_IncludeCost_All.UseVisualStyleBackColor = False
		'
		'OPT_IncludeCost_ReportOnly
		'
		Me.OPT_IncludeCost_ReportOnly.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_ReportOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_ReportOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_ReportOnly.Location = New System.Drawing.Point(14, 32)
		Me.OPT_IncludeCost_ReportOnly.Name = "OPT_IncludeCost_ReportOnly"
		Me.OPT_IncludeCost_ReportOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_ReportOnly.Size = New System.Drawing.Size(250, 17)
		Me.OPT_IncludeCost_ReportOnly.TabIndex = 2
		Me.OPT_IncludeCost_ReportOnly.TabStop = True
		Me.OPT_IncludeCost_ReportOnly.Tag = "1"
		Me.OPT_IncludeCost_ReportOnly.Text = "Include Cost in Cost &Report Only"
		Me.OPT_IncludeCost_ReportOnly.UseVisualStyleBackColor = False
		'
		'OPT_IncludeCost_DoNotInclude
		'
		Me.OPT_IncludeCost_DoNotInclude.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_DoNotInclude.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_DoNotInclude.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(14, 11)
		Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
		Me.OPT_IncludeCost_DoNotInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(250, 17)
		Me.OPT_IncludeCost_DoNotInclude.TabIndex = 1
		Me.OPT_IncludeCost_DoNotInclude.TabStop = True
		Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
		Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost"
		Me.OPT_IncludeCost_DoNotInclude.UseVisualStyleBackColor = False
		'
		'OPT_Optimize_Optimize
		'
		Me.OPT_Optimize_Optimize.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Optimize_Optimize.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Optimize_Optimize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Optimize_Optimize.Location = New System.Drawing.Point(16, 39)
		Me.OPT_Optimize_Optimize.Name = "OPT_Optimize_Optimize"
		Me.OPT_Optimize_Optimize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Optimize_Optimize.Size = New System.Drawing.Size(110, 17)
		Me.OPT_Optimize_Optimize.TabIndex = 1
		Me.OPT_Optimize_Optimize.TabStop = True
		Me.OPT_Optimize_Optimize.Tag = "1"
		Me.OPT_Optimize_Optimize.Text = "&Automated Size"
        Me.OPT_Optimize_Optimize.UseVisualStyleBackColor = False
		'
		'OPT_Optimize_DoNotOptimize
		'
		Me.OPT_Optimize_DoNotOptimize.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Optimize_DoNotOptimize.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Optimize_DoNotOptimize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Optimize_DoNotOptimize.Location = New System.Drawing.Point(16, 19)
		Me.OPT_Optimize_DoNotOptimize.Name = "OPT_Optimize_DoNotOptimize"
		Me.OPT_Optimize_DoNotOptimize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Optimize_DoNotOptimize.Size = New System.Drawing.Size(110, 17)
		Me.OPT_Optimize_DoNotOptimize.TabIndex = 0
		Me.OPT_Optimize_DoNotOptimize.TabStop = True
		Me.OPT_Optimize_DoNotOptimize.Tag = "0"
		Me.OPT_Optimize_DoNotOptimize.Text = "Do N&ot Size"
        Me.OPT_Optimize_DoNotOptimize.UseVisualStyleBackColor = False
		'
		'LST_Constraints
		'
		Me.LST_Constraints.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Constraints.CheckOnClick = True
		Me.LST_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Constraints.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Constraints.Location = New System.Drawing.Point(319, 235)
		Me.LST_Constraints.Name = "LST_Constraints"
		Me.LST_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Constraints.SelectedIndexLast = 0
		Me.LST_Constraints.Size = New System.Drawing.Size(439, 34)
		Me.LST_Constraints.Sorted = True
		Me.LST_Constraints.TabIndex = 8
		'
		'LST_SizeRanges
		'
		Me.LST_SizeRanges.BackColor = System.Drawing.SystemColors.Window
		Me.LST_SizeRanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_SizeRanges.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_SizeRanges.Location = New System.Drawing.Point(319, 174)
		Me.LST_SizeRanges.Name = "LST_SizeRanges"
		Me.LST_SizeRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_SizeRanges.SelectedIndexLast = 0
		Me.LST_SizeRanges.Size = New System.Drawing.Size(439, 43)
		Me.LST_SizeRanges.Sorted = True
		Me.LST_SizeRanges.TabIndex = 6
		'
		'LBL_Constraints
		'
		Me.LBL_Constraints.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Constraints.Location = New System.Drawing.Point(319, 220)
		Me.LBL_Constraints.Name = "LBL_Constraints"
		Me.LBL_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Constraints.Size = New System.Drawing.Size(166, 14)
		Me.LBL_Constraints.TabIndex = 7
		Me.LBL_Constraints.Text = "Design Requirements:"
		'
		'LBL_CostDBDesc
		'
		Me.LBL_CostDBDesc.BackColor = System.Drawing.Color.Transparent
		Me.LBL_CostDBDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_CostDBDesc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_CostDBDesc.Location = New System.Drawing.Point(319, 11)
		Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
		Me.LBL_CostDBDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_CostDBDesc.Size = New System.Drawing.Size(178, 14)
		Me.LBL_CostDBDesc.TabIndex = 2
		Me.LBL_CostDBDesc.Text = "Cost Information:"
		'
		'LBL_SizeRange
		'
		Me.LBL_SizeRange.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SizeRange.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SizeRange.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SizeRange.Location = New System.Drawing.Point(319, 158)
		Me.LBL_SizeRange.Name = "LBL_SizeRange"
		Me.LBL_SizeRange.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SizeRange.Size = New System.Drawing.Size(116, 14)
		Me.LBL_SizeRange.TabIndex = 5
		Me.LBL_SizeRange.Text = "Candidate Pipe Set:"
		'
		'TAB_Notes
		'
        Me.TAB_Notes.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Notes.Appearance.PageClient.Options.UseBackColor = True

        Me.TAB_Notes.Controls.Add(Me._FRM_TabFolder_7)
		Me.TAB_Notes.Name = "TAB_Notes"
		Me.TAB_Notes.Size = New System.Drawing.Size(848, 397)
		Me.TAB_Notes.TabVisible = True
		Me.TAB_Notes.Text = "  No&tes  "
		'
		'_FRM_TabFolder_7
		'
		Me._FRM_TabFolder_7.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_7.Controls.Add(Me.BTN_ClearText)
		Me._FRM_TabFolder_7.Controls.Add(Me.TXT_Notes)
		Me._FRM_TabFolder_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_7.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_7.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_7.Name = "_FRM_TabFolder_7"
		Me._FRM_TabFolder_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_7.Size = New System.Drawing.Size(848, 398)
		Me._FRM_TabFolder_7.TabIndex = 0
		Me._FRM_TabFolder_7.Text = "Frame1"
		'
		'BTN_ClearText
		'
		Me.BTN_ClearText.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ClearText.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ClearText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ClearText.Location = New System.Drawing.Point(344, 315)
		Me.BTN_ClearText.Name = "BTN_ClearText"
		Me.BTN_ClearText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ClearText.Size = New System.Drawing.Size(105, 21)
		Me.BTN_ClearText.TabIndex = 1
		Me.BTN_ClearText.Text = "Clear Te&xt"
		Me.BTN_ClearText.UseVisualStyleBackColor = False
		'
		'TXT_Notes
		'
		Me.TXT_Notes.AcceptsReturn = True
		Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Notes.Location = New System.Drawing.Point(20, 36)
		Me.TXT_Notes.MaxLength = 0
		Me.TXT_Notes.Multiline = True
		Me.TXT_Notes.Name = "TXT_Notes"
		Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TXT_Notes.Size = New System.Drawing.Size(784, 264)
		Me.TXT_Notes.TabIndex = 0
		'
		'TAB_Status
		'
        Me.TAB_Status.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Status.Appearance.PageClient.Options.UseBackColor = True

        Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_8)
		Me.TAB_Status.Name = "TAB_Status"
		Me.TAB_Status.Size = New System.Drawing.Size(848, 397)
		Me.TAB_Status.TabVisible = True
		Me.TAB_Status.Text = "  Status  "
		'
		'_FRM_TabFolder_8
		'
		Me._FRM_TabFolder_8.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_8.Controls.Add(Me.LST_Undefined)
		Me._FRM_TabFolder_8.Controls.Add(Me.LBL_Undefined)
		Me._FRM_TabFolder_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_8.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_8.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_8.Name = "_FRM_TabFolder_8"
		Me._FRM_TabFolder_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_8.Size = New System.Drawing.Size(848, 398)
		Me._FRM_TabFolder_8.TabIndex = 0
		Me._FRM_TabFolder_8.Text = "Frame1"
		'
		'LST_Undefined
		'
		Me.LST_Undefined.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Undefined.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Undefined.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Undefined.Location = New System.Drawing.Point(20, 36)
		Me.LST_Undefined.Name = "LST_Undefined"
		Me.LST_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Undefined.SelectedIndexLast = 0
		Me.LST_Undefined.Size = New System.Drawing.Size(783, 264)
		Me.LST_Undefined.TabIndex = 1
		'
		'LBL_Undefined
		'
		Me.LBL_Undefined.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Undefined.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Undefined.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Undefined.Location = New System.Drawing.Point(17, 17)
		Me.LBL_Undefined.Name = "LBL_Undefined"
		Me.LBL_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Undefined.Size = New System.Drawing.Size(208, 14)
		Me.LBL_Undefined.TabIndex = 0
		Me.LBL_Undefined.Text = "Undefined Items:"
		'
		'FRM_Display
		'
		Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Display.Controls.Add(Me.CHK_DisplaySize)
		Me.FRM_Display.Controls.Add(Me.CHK_DisplaySchedule)
		Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
		Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
		Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Display.Location = New System.Drawing.Point(995, 240)
		Me.FRM_Display.Name = "FRM_Display"
		Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Display.Size = New System.Drawing.Size(149, 121)
		Me.FRM_Display.TabIndex = 3
		Me.FRM_Display.TabStop = False
		Me.FRM_Display.Text = "Display on Workspace"
		Me.FRM_Display.Visible = False
		'
		'CHK_DisplaySize
		'
		Me.CHK_DisplaySize.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplaySize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplaySize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplaySize.Location = New System.Drawing.Point(11, 63)
		Me.CHK_DisplaySize.Name = "CHK_DisplaySize"
		Me.CHK_DisplaySize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplaySize.Size = New System.Drawing.Size(95, 19)
		Me.CHK_DisplaySize.TabIndex = 2
        Me.CHK_DisplaySize.Text = "Nominal Size"
        Me.CHK_DisplaySize.UseVisualStyleBackColor = False
		'
		'CHK_DisplaySchedule
		'
		Me.CHK_DisplaySchedule.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplaySchedule.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplaySchedule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplaySchedule.Location = New System.Drawing.Point(11, 84)
		Me.CHK_DisplaySchedule.Name = "CHK_DisplaySchedule"
		Me.CHK_DisplaySchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplaySchedule.Size = New System.Drawing.Size(106, 20)
		Me.CHK_DisplaySchedule.TabIndex = 3
        Me.CHK_DisplaySchedule.Text = "Type/Schedule"
        Me.CHK_DisplaySchedule.UseVisualStyleBackColor = False
		'
		'CHK_DisplayNumber
		'
		Me.CHK_DisplayNumber.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayNumber.Location = New System.Drawing.Point(11, 19)
		Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
		Me.CHK_DisplayNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayNumber.Size = New System.Drawing.Size(95, 19)
		Me.CHK_DisplayNumber.TabIndex = 0
		Me.CHK_DisplayNumber.Text = "Pipe N&umber"
		Me.CHK_DisplayNumber.UseVisualStyleBackColor = False
		'
		'CHK_DisplayName
		'
		Me.CHK_DisplayName.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayName.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayName.Location = New System.Drawing.Point(11, 41)
		Me.CHK_DisplayName.Name = "CHK_DisplayName"
		Me.CHK_DisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayName.Size = New System.Drawing.Size(79, 19)
		Me.CHK_DisplayName.TabIndex = 1
		Me.CHK_DisplayName.Text = "Pip&e Name"
		Me.CHK_DisplayName.UseVisualStyleBackColor = False
		'
		'BTN_Jump
		'
		Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
		Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Jump.Location = New System.Drawing.Point(773, 61)
		Me.BTN_Jump.Name = "BTN_Jump"
		Me.BTN_Jump.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Jump.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Jump.TabIndex = 2
		Me.BTN_Jump.Text = "     &Jump..."
		Me.BTN_Jump.UseVisualStyleBackColor = False
		'
		'FRM_Junctions
		'
		Me.FRM_Junctions.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Junctions.Controls.Add(Me.LBL_ConnectedJct_Upstream)
		Me.FRM_Junctions.Controls.Add(Me.LBL_ConnectedJct_Downstream)
		Me.FRM_Junctions.Controls.Add(Me.LBL_Downstream)
		Me.FRM_Junctions.Controls.Add(Me.LBL_Upstream)
		Me.FRM_Junctions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Junctions.Location = New System.Drawing.Point(388, 2)
		Me.FRM_Junctions.Name = "FRM_Junctions"
		Me.FRM_Junctions.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Junctions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Junctions.Size = New System.Drawing.Size(187, 50)
		Me.FRM_Junctions.TabIndex = 11
		Me.FRM_Junctions.TabStop = False
		'
		'LBL_ConnectedJct_Upstream
		'
		Me.LBL_ConnectedJct_Upstream.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ConnectedJct_Upstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConnectedJct_Upstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConnectedJct_Upstream.Location = New System.Drawing.Point(141, 12)
		Me.LBL_ConnectedJct_Upstream.Name = "LBL_ConnectedJct_Upstream"
		Me.LBL_ConnectedJct_Upstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConnectedJct_Upstream.Size = New System.Drawing.Size(39, 14)
		Me.LBL_ConnectedJct_Upstream.TabIndex = 1
		Me.LBL_ConnectedJct_Upstream.Text = "1"
		Me.LBL_ConnectedJct_Upstream.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LBL_ConnectedJct_Downstream
		'
		Me.LBL_ConnectedJct_Downstream.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ConnectedJct_Downstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConnectedJct_Downstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConnectedJct_Downstream.Location = New System.Drawing.Point(141, 30)
		Me.LBL_ConnectedJct_Downstream.Name = "LBL_ConnectedJct_Downstream"
		Me.LBL_ConnectedJct_Downstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConnectedJct_Downstream.Size = New System.Drawing.Size(39, 14)
		Me.LBL_ConnectedJct_Downstream.TabIndex = 3
		Me.LBL_ConnectedJct_Downstream.Text = "0"
		Me.LBL_ConnectedJct_Downstream.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LBL_Downstream
		'
		Me.LBL_Downstream.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Downstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Downstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Downstream.Location = New System.Drawing.Point(6, 30)
		Me.LBL_Downstream.Name = "LBL_Downstream"
		Me.LBL_Downstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Downstream.Size = New System.Drawing.Size(129, 14)
		Me.LBL_Downstream.TabIndex = 2
		Me.LBL_Downstream.Text = "Downstream Junction:"
		'
		'LBL_Upstream
		'
		Me.LBL_Upstream.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Upstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Upstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Upstream.Location = New System.Drawing.Point(6, 12)
		Me.LBL_Upstream.Name = "LBL_Upstream"
		Me.LBL_Upstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Upstream.Size = New System.Drawing.Size(123, 14)
		Me.LBL_Upstream.TabIndex = 0
		Me.LBL_Upstream.Text = "Upstream Junction:"
		'
		'BTN_Help
		'
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(773, 89)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Help.TabIndex = 3
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		'
		'TXT_PipeNumber
		'
		Me.TXT_PipeNumber.AcceptsReturn = True
		Me.TXT_PipeNumber.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_PipeNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_PipeNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_PipeNumber.Location = New System.Drawing.Point(136, 12)
		Me.TXT_PipeNumber.MaxLength = 0
		Me.TXT_PipeNumber.Name = "TXT_PipeNumber"
		Me.TXT_PipeNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_PipeNumber.Size = New System.Drawing.Size(65, 20)
		Me.TXT_PipeNumber.TabIndex = 5
		'
		'BTN_Cancel
		'
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(773, 33)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Cancel.TabIndex = 1
		Me.BTN_Cancel.Text = "     Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		'
		'BTN_OK
		'
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(773, 5)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
		Me.BTN_OK.TabIndex = 0
		Me.BTN_OK.Text = "&OK"
		Me.BTN_OK.UseVisualStyleBackColor = False
		'
		'LBL_ReadOnly
		'
		Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
		Me.LBL_ReadOnly.Location = New System.Drawing.Point(255, 8)
		Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
		Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ReadOnly.Size = New System.Drawing.Size(91, 27)
		Me.LBL_ReadOnly.TabIndex = 6
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"

		Me.LBL_ReadOnly.Visible = False
		'
		'LBL_SameAs
		'
		Me.LBL_SameAs.AutoSize = True
		Me.LBL_SameAs.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SameAs.Location = New System.Drawing.Point(19, 62)
		Me.LBL_SameAs.Name = "LBL_SameAs"
		Me.LBL_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SameAs.Size = New System.Drawing.Size(116, 13)
		Me.LBL_SameAs.TabIndex = 9
		Me.LBL_SameAs.Text = "Copy D&ata From Pipe..."
		'
		'LBL_Name
		'
		Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Name.Location = New System.Drawing.Point(19, 39)
		Me.LBL_Name.Name = "LBL_Name"
		Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Name.Size = New System.Drawing.Size(38, 13)
		Me.LBL_Name.TabIndex = 7
		Me.LBL_Name.Text = "Na&me:"
		'
		'LBL_PipeNumber
		'
		Me.LBL_PipeNumber.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PipeNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PipeNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PipeNumber.Location = New System.Drawing.Point(19, 16)
		Me.LBL_PipeNumber.Name = "LBL_PipeNumber"
		Me.LBL_PipeNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PipeNumber.Size = New System.Drawing.Size(56, 14)
		Me.LBL_PipeNumber.TabIndex = 4
		Me.LBL_PipeNumber.Text = "Num&ber:"
		'
		'CMB_SameAs
		'
		Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SameAs.Location = New System.Drawing.Point(136, 59)
		Me.CMB_SameAs.Name = "CMB_SameAs"
		Me.CMB_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SameAs.Size = New System.Drawing.Size(246, 21)
		Me.CMB_SameAs.TabIndex = 10
		'
		'CMB_Name
		'
		Me.CMB_Name.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_Name.Location = New System.Drawing.Point(136, 35)
		Me.CMB_Name.Name = "CMB_Name"
		Me.CMB_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_Name.Size = New System.Drawing.Size(246, 21)
		Me.CMB_Name.Sorted = True
		Me.CMB_Name.TabIndex = 8
		'
		'TXT_WavespeedIncrease
		'
		Me.TXT_WavespeedIncrease.AcceptsReturn = True
		Me.TXT_WavespeedIncrease.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_WavespeedIncrease.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_WavespeedIncrease.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_WavespeedIncrease.Location = New System.Drawing.Point(995, 426)
		Me.TXT_WavespeedIncrease.MaxLength = 0
		Me.TXT_WavespeedIncrease.Name = "TXT_WavespeedIncrease"
		Me.TXT_WavespeedIncrease.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_WavespeedIncrease.Size = New System.Drawing.Size(78, 20)
		Me.TXT_WavespeedIncrease.TabIndex = 33
		Me.TXT_WavespeedIncrease.Visible = False
		'
		'LBL_WavespeedIncrease
		'
		Me.LBL_WavespeedIncrease.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_WavespeedIncrease.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_WavespeedIncrease.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_WavespeedIncrease.Location = New System.Drawing.Point(909, 422)
		Me.LBL_WavespeedIncrease.Name = "LBL_WavespeedIncrease"
		Me.LBL_WavespeedIncrease.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_WavespeedIncrease.Size = New System.Drawing.Size(80, 27)
		Me.LBL_WavespeedIncrease.TabIndex = 32
		Me.LBL_WavespeedIncrease.Text = "Wavespeed Increase:"
		Me.LBL_WavespeedIncrease.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.LBL_WavespeedIncrease.Visible = False
		'
		'LBL_WavespeedIncreaseUnits
		'
		Me.LBL_WavespeedIncreaseUnits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_WavespeedIncreaseUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_WavespeedIncreaseUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_WavespeedIncreaseUnits.Location = New System.Drawing.Point(1079, 429)
		Me.LBL_WavespeedIncreaseUnits.Name = "LBL_WavespeedIncreaseUnits"
		Me.LBL_WavespeedIncreaseUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_WavespeedIncreaseUnits.Size = New System.Drawing.Size(22, 20)
		Me.LBL_WavespeedIncreaseUnits.TabIndex = 34
		Me.LBL_WavespeedIncreaseUnits.Text = "%"
		Me.LBL_WavespeedIncreaseUnits.Visible = False
		'
		'LBL_WavespeedIncreaseRecommendation
		'
		Me.LBL_WavespeedIncreaseRecommendation.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_WavespeedIncreaseRecommendation.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_WavespeedIncreaseRecommendation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_WavespeedIncreaseRecommendation.Location = New System.Drawing.Point(1097, 428)
		Me.LBL_WavespeedIncreaseRecommendation.Name = "LBL_WavespeedIncreaseRecommendation"
		Me.LBL_WavespeedIncreaseRecommendation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_WavespeedIncreaseRecommendation.Size = New System.Drawing.Size(124, 20)
		Me.LBL_WavespeedIncreaseRecommendation.TabIndex = 35
		Me.LBL_WavespeedIncreaseRecommendation.Text = "(Recommended 7%)"
		Me.LBL_WavespeedIncreaseRecommendation.Visible = False
		'
		'FRM_FillingDraining_InitialGasPressure
		'
		Me.FRM_FillingDraining_InitialGasPressure.Controls.Add(Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits)
		Me.FRM_FillingDraining_InitialGasPressure.Controls.Add(Me.OPT_FillingDraining_InitialGasPressure_UserSpecified)
		Me.FRM_FillingDraining_InitialGasPressure.Controls.Add(Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure)
		Me.FRM_FillingDraining_InitialGasPressure.Controls.Add(Me.TXT_FillingDraining_InitialGasPressure_UserSpecified)
		Me.FRM_FillingDraining_InitialGasPressure.Location = New System.Drawing.Point(9, 19)
		Me.FRM_FillingDraining_InitialGasPressure.Name = "FRM_FillingDraining_InitialGasPressure"
		Me.FRM_FillingDraining_InitialGasPressure.Size = New System.Drawing.Size(280, 65)
		Me.FRM_FillingDraining_InitialGasPressure.TabIndex = 15
		Me.FRM_FillingDraining_InitialGasPressure.TabStop = False
		Me.FRM_FillingDraining_InitialGasPressure.Text = "Pressure"
		'
		'FRM_FillingDraining_InitialGasTemperature
		'
		Me.FRM_FillingDraining_InitialGasTemperature.Controls.Add(Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits)
		Me.FRM_FillingDraining_InitialGasTemperature.Controls.Add(Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified)
		Me.FRM_FillingDraining_InitialGasTemperature.Controls.Add(Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature)
		Me.FRM_FillingDraining_InitialGasTemperature.Controls.Add(Me.TXT_FillingDraining_InitialGasTemperature_UserSpecified)
		Me.FRM_FillingDraining_InitialGasTemperature.Location = New System.Drawing.Point(9, 84)
		Me.FRM_FillingDraining_InitialGasTemperature.Name = "FRM_FillingDraining_InitialGasTemperature"
		Me.FRM_FillingDraining_InitialGasTemperature.Size = New System.Drawing.Size(280, 65)
		Me.FRM_FillingDraining_InitialGasTemperature.TabIndex = 16
		Me.FRM_FillingDraining_InitialGasTemperature.TabStop = False
		Me.FRM_FillingDraining_InitialGasTemperature.Text = "Temperature"
		'
		'CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits
		'
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Location = New System.Drawing.Point(184, 39)
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Name = "CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits"
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.Size = New System.Drawing.Size(90, 21)
		Me.CMB_FillingDraining_InitialGasTemperature_UserSpecifiedUnits.TabIndex = 11
		'
		'OPT_FillingDraining_InitialGasTemperature_UserSpecified
		'
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.AutoSize = True
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.Location = New System.Drawing.Point(7, 39)
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.Name = "OPT_FillingDraining_InitialGasTemperature_UserSpecified"
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.Size = New System.Drawing.Size(97, 17)
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.TabIndex = 7
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.TabStop = True
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.Text = "User Specified:"
		Me.OPT_FillingDraining_InitialGasTemperature_UserSpecified.UseVisualStyleBackColor = True
		'
		'OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature
		'
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.AutoSize = True
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Location = New System.Drawing.Point(7, 17)
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Name = "OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature"
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Size = New System.Drawing.Size(138, 17)
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.TabIndex = 10
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.TabStop = True
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.Text = "Use Liquid Temperature"
		Me.OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature.UseVisualStyleBackColor = True
		'
		'TXT_FillingDraining_InitialGasTemperature_UserSpecified
		'
		Me.TXT_FillingDraining_InitialGasTemperature_UserSpecified.Location = New System.Drawing.Point(115, 39)
		Me.TXT_FillingDraining_InitialGasTemperature_UserSpecified.Name = "TXT_FillingDraining_InitialGasTemperature_UserSpecified"
		Me.TXT_FillingDraining_InitialGasTemperature_UserSpecified.Size = New System.Drawing.Size(63, 20)
		Me.TXT_FillingDraining_InitialGasTemperature_UserSpecified.TabIndex = 8
		'
		'Pipe_Form
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(1520, 702)
		Me.Controls.Add(Me.LBL_WavespeedIncreaseRecommendation)
		Me.Controls.Add(Me.LBL_WavespeedIncreaseUnits)
		Me.Controls.Add(Me.TXT_WavespeedIncrease)
		Me.Controls.Add(Me.LBL_WavespeedIncrease)
		Me.Controls.Add(Me.BTN_SameAsPrev)
		Me.Controls.Add(Me.TAB_Specs)
		Me.Controls.Add(Me.CMB_SameAs)
		Me.Controls.Add(Me.BTN_Jump)
		Me.Controls.Add(Me.CMB_Name)
		Me.Controls.Add(Me.FRM_Junctions)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.TXT_PipeNumber)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.FRM_Display)
		Me.Controls.Add(Me.LBL_SameAs)
		Me.Controls.Add(Me.LBL_ReadOnly)
		Me.Controls.Add(Me.LBL_Name)
		Me.Controls.Add(Me.LBL_PipeNumber)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(78, 156)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Pipe_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Pipe Properties"
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Specs.ResumeLayout(False)
		Me.TAB_PipeModel.ResumeLayout(False)
		Me._FRM_TabFolder_0.ResumeLayout(False)
		Me._FRM_TabFolder_0.PerformLayout()
		Me.FRM_Wavespeed.ResumeLayout(False)
		Me.FRM_Wavespeed.PerformLayout()
		Me.FRM_Size.ResumeLayout(False)
		Me.FRM_Size.PerformLayout()
		Me.FRM_Friction.ResumeLayout(False)
		Me.FRM_Friction.PerformLayout()
		Me.FRM_FrictionDatabase.ResumeLayout(False)
		Me.FRM_Length.ResumeLayout(False)
		Me.FRM_Length.PerformLayout()
		Me.TAB_FittingsAndLosses.ResumeLayout(False)
		Me._FRM_TabFolder_1.ResumeLayout(False)
		Me._FRM_TabFolder_1.PerformLayout()
		CType(Me.TGL_ShowEquivLengths.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GRD_Equivalent_Lengths, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Abbreviations.ResumeLayout(False)
		Me.TAB_HeatTransfer.ResumeLayout(False)
		Me._FRM_TabFolder_2.ResumeLayout(False)
		Me._FRM_TabFolder_2.PerformLayout()
		Me.FRM_HeatTransfer.ResumeLayout(False)
		Me.FRM_HeatTransfer.PerformLayout()
		Me.FRM_Tracing.ResumeLayout(False)
		Me.FRM_Tracing.PerformLayout()
		Me.FRM_Insulation.ResumeLayout(False)
		Me.FRM_Insulation.PerformLayout()
		CType(Me.GRD_HeatTransfer, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_AmbientConditions.ResumeLayout(False)
		Me.FRM_AmbientConditions.PerformLayout()
		Me.FRM_AmbientFluid.ResumeLayout(False)
		Me.FRM_AmbientFluid.PerformLayout()
		Me.TAB_FluidProperties.ResumeLayout(False)
		Me._FRM_TabFolder_3.ResumeLayout(False)
		Me._FRM_TabFolder_3.PerformLayout()
		CType(Me.GRD_Fluid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_FillingDraining.ResumeLayout(False)
		Me._FRM_TabFolder_9.ResumeLayout(False)
		Me._FRM_TabFolder_9.PerformLayout()
		Me.FRM_FillingDraining_InitialGasConditions.ResumeLayout(False)
		Me.FRM_PipeFilling_PipeType.ResumeLayout(False)
		Me.FRM_PipeFilling_PipeType.PerformLayout()
		Me.FRM_FillingDraining_InterfaceSettings.ResumeLayout(False)
		Me.FRM_FillingDraining_InterfaceSettings.PerformLayout()
		CType(Me.PIC_FillingPipe, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_DesignAlerts.ResumeLayout(False)
		Me._FRM_TabFolder_4.ResumeLayout(False)
		Me.TAB_Optional.ResumeLayout(False)
		Me._FRM_TabFolder_5.ResumeLayout(False)
		Me.GRP_IgnoreVariance.ResumeLayout(False)
		Me.GRP_IgnoreVariance.PerformLayout()
		Me.FRM_RefPressure.ResumeLayout(False)
		Me.FRM_RefPressure.PerformLayout()
		Me.FRM_TemperatureOverride.ResumeLayout(False)
		Me.FRM_TemperatureOverride.PerformLayout()
		Me.FRM_PartiallyFull.ResumeLayout(False)
		Me.FRM_PartiallyFull.PerformLayout()
		Me.FRM_PipeElev.ResumeLayout(False)
		Me.FRM_PipeElev.PerformLayout()
		Me.mEditGrid.ResumeLayout(False)
		CType(Me.GRD_PipeElev, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_ParallelPipes.ResumeLayout(False)
		Me.FRM_ParallelPipes.PerformLayout()
		Me.FRM_SizeColor.ResumeLayout(False)
		Me.FRM_PipeLineSize.ResumeLayout(False)
		Me.FRM_Color.ResumeLayout(False)
		Me.FRM_PipeLineColor.ResumeLayout(False)
		Me.FRM_InitialFlow.ResumeLayout(False)
		Me.FRM_InitialFlow.PerformLayout()
		Me.FRM_SpecialCondition.ResumeLayout(False)
		Me.FRM_Design.ResumeLayout(False)
		Me.FRM_Design.PerformLayout()
		Me.FRM_SpecialLoss.ResumeLayout(False)
		Me.FRM_SpecialLoss.PerformLayout()
		Me.TAB_Sizing.ResumeLayout(False)
		Me._FRM_TabFolder_6.ResumeLayout(False)
		Me.FRM_Linking.ResumeLayout(False)
		Me.FRM_Sizing.ResumeLayout(False)
		Me.FRM_Cost.ResumeLayout(False)
		Me.TAB_Notes.ResumeLayout(False)
		Me._FRM_TabFolder_7.ResumeLayout(False)
		Me._FRM_TabFolder_7.PerformLayout()
		Me.TAB_Status.ResumeLayout(False)
		Me._FRM_TabFolder_8.ResumeLayout(False)
		Me.FRM_Display.ResumeLayout(False)
		Me.FRM_Junctions.ResumeLayout(False)
		Me.FRM_FillingDraining_InitialGasPressure.ResumeLayout(False)
		Me.FRM_FillingDraining_InitialGasPressure.PerformLayout()
		Me.FRM_FillingDraining_InitialGasTemperature.ResumeLayout(False)
		Me.FRM_FillingDraining_InitialGasTemperature.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
