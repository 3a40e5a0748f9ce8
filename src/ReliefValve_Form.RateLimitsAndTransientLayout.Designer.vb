Partial Class ReliefValve_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        'NOTE: The following procedure is required by the Windows Form Designer
        'DO NOT MODIFY IT USING THE CODE EDITOR.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReliefValve_Form))
        '
        'TXT_OrificeCd
        '
        Me.TXT_OrificeCd.Location = New System.Drawing.Point(139, 127)
        Me.TXT_OrificeCd.MaxLength = 0
        Me.TXT_OrificeCd.Name = "TXT_OrificeCd"
        Me.TXT_OrificeCd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_OrificeCd.Size = New System.Drawing.Size(58, 23)
        Me.TXT_OrificeCd.TabIndex = 6
        '
        'LBL_OrificeCd
        '
        Me.LBL_OrificeCd.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_OrificeCd.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OrificeCd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_OrificeCd.Location = New System.Drawing.Point(4, 131)
        Me.LBL_OrificeCd.Name = "LBL_OrificeCd"
        Me.LBL_OrificeCd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OrificeCd.Size = New System.Drawing.Size(135, 15)
        Me.LBL_OrificeCd.TabIndex = 5
        Me.LBL_OrificeCd.Text = "Discharge Coefficient (Cd):"
        '
        'CMB_OrificeEffArea_Units
        '
        Me.CMB_OrificeEffArea_Units.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_OrificeEffArea_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_OrificeEffArea_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_OrificeEffArea_Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_OrificeEffArea_Units.Location = New System.Drawing.Point(201, 100)
        Me.CMB_OrificeEffArea_Units.Name = "CMB_OrificeEffArea_Units"
        Me.CMB_OrificeEffArea_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_OrificeEffArea_Units.Size = New System.Drawing.Size(87, 25)
        Me.CMB_OrificeEffArea_Units.TabIndex = 4
        '
        'TXT_OrificeEffArea
        '
        Me.TXT_OrificeEffArea.AcceptsReturn = True
        Me.TXT_OrificeEffArea.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_OrificeEffArea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_OrificeEffArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_OrificeEffArea.Location = New System.Drawing.Point(139, 101)
        Me.TXT_OrificeEffArea.MaxLength = 0
        Me.TXT_OrificeEffArea.Name = "TXT_OrificeEffArea"
        Me.TXT_OrificeEffArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_OrificeEffArea.Size = New System.Drawing.Size(58, 23)
        Me.TXT_OrificeEffArea.TabIndex = 3
        '
        'LBL_OrificeEffArea
        '
        Me.LBL_OrificeEffArea.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_OrificeEffArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OrificeEffArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_OrificeEffArea.Location = New System.Drawing.Point(4, 105)
        Me.LBL_OrificeEffArea.Name = "LBL_OrificeEffArea"
        Me.LBL_OrificeEffArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OrificeEffArea.Size = New System.Drawing.Size(129, 15)
        Me.LBL_OrificeEffArea.TabIndex = 2
        Me.LBL_OrificeEffArea.Text = "Orifice Effective Area (A):"
        '
        'FRM_RateLimits
        '
        Me.FRM_RateLimits.Controls.Add(Me.BTN_ClearRateLimitTable)
        Me.FRM_RateLimits.Controls.Add(Me.FRM_ApplyLimits)
        Me.FRM_RateLimits.Controls.Add(Me.CMB_NumRatePoints)
        Me.FRM_RateLimits.Controls.Add(Me.Label3)
        Me.FRM_RateLimits.Controls.Add(Me.GRD_RateLimits)
        Me.FRM_RateLimits.Location = New System.Drawing.Point(195, 284)
        Me.FRM_RateLimits.Name = "FRM_RateLimits"
        Me.FRM_RateLimits.Size = New System.Drawing.Size(475, 188)
        Me.FRM_RateLimits.TabIndex = 6
        Me.FRM_RateLimits.TabStop = False
        Me.FRM_RateLimits.Text = "Opening/Closing Rate Limits"
        '
        'BTN_ClearRateLimitTable
        '
        Me.BTN_ClearRateLimitTable.AutoSize = True
        Me.BTN_ClearRateLimitTable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearRateLimitTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearRateLimitTable.Enabled = False
        Me.BTN_ClearRateLimitTable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearRateLimitTable.Location = New System.Drawing.Point(355, 13)
        Me.BTN_ClearRateLimitTable.Name = "BTN_ClearRateLimitTable"
        Me.BTN_ClearRateLimitTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearRateLimitTable.Size = New System.Drawing.Size(104, 27)
        Me.BTN_ClearRateLimitTable.TabIndex = 2
        Me.BTN_ClearRateLimitTable.Text = "Clear All Data"
        Me.BTN_ClearRateLimitTable.UseVisualStyleBackColor = False
        '
        'FRM_ApplyLimits
        '
        Me.FRM_ApplyLimits.Controls.Add(Me.CHK_ApplyClosingRate)
        Me.FRM_ApplyLimits.Controls.Add(Me.CHK_ApplyOpeningRate)
        Me.FRM_ApplyLimits.Location = New System.Drawing.Point(6, 36)
        Me.FRM_ApplyLimits.Name = "FRM_ApplyLimits"
        Me.FRM_ApplyLimits.Size = New System.Drawing.Size(143, 111)
        Me.FRM_ApplyLimits.TabIndex = 3
        Me.FRM_ApplyLimits.TabStop = False
        '
        'CHK_ApplyClosingRate
        '
        Me.CHK_ApplyClosingRate.AutoSize = True
        Me.CHK_ApplyClosingRate.Location = New System.Drawing.Point(13, 16)
        Me.CHK_ApplyClosingRate.Name = "CHK_ApplyClosingRate"
        Me.CHK_ApplyClosingRate.Size = New System.Drawing.Size(148, 21)
        Me.CHK_ApplyClosingRate.TabIndex = 0
        Me.CHK_ApplyClosingRate.Text = "Apply Closing Limit"
        Me.CHK_ApplyClosingRate.UseVisualStyleBackColor = True
        '
        'CHK_ApplyOpeningRate
        '
        Me.CHK_ApplyOpeningRate.AutoSize = True
        Me.CHK_ApplyOpeningRate.Location = New System.Drawing.Point(13, 36)
        Me.CHK_ApplyOpeningRate.Name = "CHK_ApplyOpeningRate"
        Me.CHK_ApplyOpeningRate.Size = New System.Drawing.Size(156, 21)
        Me.CHK_ApplyOpeningRate.TabIndex = 2
        Me.CHK_ApplyOpeningRate.Text = "Apply Opening Limit"
        Me.CHK_ApplyOpeningRate.UseVisualStyleBackColor = True
        '
        'CMB_NumRatePoints
        '
        Me.CMB_NumRatePoints.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_NumRatePoints.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_NumRatePoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NumRatePoints.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_NumRatePoints.Location = New System.Drawing.Point(270, 16)
        Me.CMB_NumRatePoints.Name = "CMB_NumRatePoints"
        Me.CMB_NumRatePoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_NumRatePoints.Size = New System.Drawing.Size(42, 25)
        Me.CMB_NumRatePoints.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(151, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(118, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Number of Data Points:"
        '
        'GRD_RateLimits
        '
        Me.GRD_RateLimits.Cols = 4
        Me.GRD_RateLimits.ColumnInfo = "4,0,0,0,0,100,Columns:"
        Me.GRD_RateLimits.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_RateLimits.ExtendLastCol = True
        Me.GRD_RateLimits.FixedCols = 0
        Me.GRD_RateLimits.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_RateLimits.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_RateLimits.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_RateLimits.Location = New System.Drawing.Point(154, 41)
        Me.GRD_RateLimits.Name = "GRD_RateLimits"
        Me.GRD_RateLimits.NodeClosedPicture = Nothing
        Me.GRD_RateLimits.NodeOpenPicture = Nothing
        Me.GRD_RateLimits.OutlineCol = -1
        Me.GRD_RateLimits.Rows = 5
        Me.GRD_RateLimits.Size = New System.Drawing.Size(315, 116)
        Me.GRD_RateLimits.StyleInfo = resources.GetString("GRD_RateLimits.StyleInfo")
        Me.GRD_RateLimits.TabIndex = 4
        Me.GRD_RateLimits.TreeColor = System.Drawing.Color.DarkGray
        '
        'FRM_Loss
        '
        Me.FRM_Loss.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Loss.Controls.Add(Me.TXT_Loss)
        Me.FRM_Loss.Controls.Add(Me.TXT_xt)
        Me.FRM_Loss.Controls.Add(Me.TXT_FL)
        Me.FRM_Loss.Controls.Add(Me.TXT_FD)
        Me.FRM_Loss.Controls.Add(Me.TXT_ID)
        Me.FRM_Loss.Controls.Add(Me.CMB_IDUnits)
        Me.FRM_Loss.Controls.Add(Me.BTN_FLInfo)
        Me.FRM_Loss.Controls.Add(Me.BTN_FDInfo)
        Me.FRM_Loss.Controls.Add(Me.BTN_IDInfo)
        Me.FRM_Loss.Controls.Add(Me.BTN_CVGuide)
        Me.FRM_Loss.Controls.Add(Me.LBL_Loss)
        Me.FRM_Loss.Controls.Add(Me.LBL_xt)
        Me.FRM_Loss.Controls.Add(Me.LBL_FL)
        Me.FRM_Loss.Controls.Add(Me.LBL_FD)
        Me.FRM_Loss.Controls.Add(Me.LBL_ID)
        Me.FRM_Loss.Controls.Add(Me.LBL_FLOptional)
        Me.FRM_Loss.Controls.Add(Me.LBL_FDOptional)
        Me.FRM_Loss.Controls.Add(Me.LBL_IDOptional)
        Me.FRM_Loss.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_Loss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Loss.Location = New System.Drawing.Point(198, 14)
        Me.FRM_Loss.Name = "FRM_Loss"
        Me.FRM_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Loss.Size = New System.Drawing.Size(208, 196)
        Me.FRM_Loss.TabIndex = 4
        Me.FRM_Loss.Text = "Frame1"
        '
        'TXT_Loss
        '
        Me.TXT_Loss.AcceptsReturn = True
        Me.TXT_Loss.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Loss.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Loss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Loss.Location = New System.Drawing.Point(40, 9)
        Me.TXT_Loss.MaxLength = 0
        Me.TXT_Loss.Name = "TXT_Loss"
        Me.TXT_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Loss.Size = New System.Drawing.Size(67, 23)
        Me.TXT_Loss.TabIndex = 1
        '
        'TXT_xt
        '
        Me.TXT_xt.AcceptsReturn = True
        Me.TXT_xt.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_xt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_xt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_xt.Location = New System.Drawing.Point(40, 32)
        Me.TXT_xt.MaxLength = 0
        Me.TXT_xt.Name = "TXT_xt"
        Me.TXT_xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_xt.Size = New System.Drawing.Size(67, 23)
        Me.TXT_xt.TabIndex = 3
        '
        'TXT_FL
        '
        Me.TXT_FL.AcceptsReturn = True
        Me.TXT_FL.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FL.Location = New System.Drawing.Point(40, 54)
        Me.TXT_FL.MaxLength = 0
        Me.TXT_FL.Name = "TXT_FL"
        Me.TXT_FL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FL.Size = New System.Drawing.Size(67, 23)
        Me.TXT_FL.TabIndex = 5
        '
        'TXT_FD
        '
        Me.TXT_FD.AcceptsReturn = True
        Me.TXT_FD.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FD.Location = New System.Drawing.Point(40, 76)
        Me.TXT_FD.MaxLength = 0
        Me.TXT_FD.Name = "TXT_FD"
        Me.TXT_FD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FD.Size = New System.Drawing.Size(67, 23)
        Me.TXT_FD.TabIndex = 9
        '
        'TXT_ID
        '
        Me.TXT_ID.AcceptsReturn = True
        Me.TXT_ID.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ID.Location = New System.Drawing.Point(40, 119)
        Me.TXT_ID.MaxLength = 0
        Me.TXT_ID.Name = "TXT_ID"
        Me.TXT_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ID.Size = New System.Drawing.Size(67, 23)
        Me.TXT_ID.TabIndex = 15
        '
        'CMB_IDUnits
        '
        Me.CMB_IDUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IDUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IDUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IDUnits.Location = New System.Drawing.Point(111, 119)
        Me.CMB_IDUnits.Name = "CMB_IDUnits"
        Me.CMB_IDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IDUnits.Size = New System.Drawing.Size(87, 25)
        Me.CMB_IDUnits.TabIndex = 16
        '
        'BTN_FLInfo
        '
        Me.BTN_FLInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FLInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FLInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_FLInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FLInfo.Location = New System.Drawing.Point(110, 52)
        Me.BTN_FLInfo.Name = "BTN_FLInfo"
        Me.BTN_FLInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FLInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_FLInfo.TabIndex = 6
        Me.BTN_FLInfo.Text = "?"
        Me.BTN_FLInfo.UseVisualStyleBackColor = False
        '
        'BTN_FDInfo
        '
        Me.BTN_FDInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FDInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FDInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_FDInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FDInfo.Location = New System.Drawing.Point(110, 75)
        Me.BTN_FDInfo.Name = "BTN_FDInfo"
        Me.BTN_FDInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FDInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_FDInfo.TabIndex = 10
        Me.BTN_FDInfo.Text = "?"
        Me.BTN_FDInfo.UseVisualStyleBackColor = False
        '
        'BTN_IDInfo
        '
        Me.BTN_IDInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_IDInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_IDInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_IDInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_IDInfo.Location = New System.Drawing.Point(110, 97)
        Me.BTN_IDInfo.Name = "BTN_IDInfo"
        Me.BTN_IDInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_IDInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_IDInfo.TabIndex = 13
        Me.BTN_IDInfo.Text = "?"
        Me.BTN_IDInfo.UseVisualStyleBackColor = False
        '
        'BTN_CVGuide
        '
        Me.BTN_CVGuide.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CVGuide.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CVGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CVGuide.Location = New System.Drawing.Point(38, 146)
        Me.BTN_CVGuide.Name = "BTN_CVGuide"
        Me.BTN_CVGuide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CVGuide.Size = New System.Drawing.Size(90, 36)
        Me.BTN_CVGuide.TabIndex = 17
        Me.BTN_CVGuide.Text = "&Guide for xT, FL and FD..."
        Me.BTN_CVGuide.UseVisualStyleBackColor = False
        '
        'LBL_Loss
        '
        Me.LBL_Loss.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Loss.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Loss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Loss.Location = New System.Drawing.Point(10, 11)
        Me.LBL_Loss.Name = "LBL_Loss"
        Me.LBL_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Loss.Size = New System.Drawing.Size(33, 15)
        Me.LBL_Loss.TabIndex = 0
        Me.LBL_Loss.Text = "C&v:"
        '
        'LBL_xt
        '
        Me.LBL_xt.BackColor = System.Drawing.Color.Transparent
        Me.LBL_xt.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_xt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_xt.Location = New System.Drawing.Point(10, 34)
        Me.LBL_xt.Name = "LBL_xt"
        Me.LBL_xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_xt.Size = New System.Drawing.Size(33, 15)
        Me.LBL_xt.TabIndex = 2
        Me.LBL_xt.Text = "&xT:"
        '
        'LBL_FL
        '
        Me.LBL_FL.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FL.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FL.Location = New System.Drawing.Point(10, 57)
        Me.LBL_FL.Name = "LBL_FL"
        Me.LBL_FL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FL.Size = New System.Drawing.Size(33, 15)
        Me.LBL_FL.TabIndex = 4
        Me.LBL_FL.Text = "F&L:"
        '
        'LBL_FD
        '
        Me.LBL_FD.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FD.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FD.Location = New System.Drawing.Point(10, 79)
        Me.LBL_FD.Name = "LBL_FD"
        Me.LBL_FD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FD.Size = New System.Drawing.Size(33, 15)
        Me.LBL_FD.TabIndex = 8
        Me.LBL_FD.Text = "F&D:"
        '
        'LBL_ID
        '
        Me.LBL_ID.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ID.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ID.Location = New System.Drawing.Point(10, 102)
        Me.LBL_ID.Name = "LBL_ID"
        Me.LBL_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ID.Size = New System.Drawing.Size(69, 15)
        Me.LBL_ID.TabIndex = 12
        Me.LBL_ID.Text = "Valv&e ID:"
        '
        'LBL_FLOptional
        '
        Me.LBL_FLOptional.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FLOptional.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FLOptional.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FLOptional.Location = New System.Drawing.Point(136, 57)
        Me.LBL_FLOptional.Name = "LBL_FLOptional"
        Me.LBL_FLOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FLOptional.Size = New System.Drawing.Size(70, 15)
        Me.LBL_FLOptional.TabIndex = 7
        Me.LBL_FLOptional.Text = "(Optional)"
        '
        'LBL_FDOptional
        '
        Me.LBL_FDOptional.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FDOptional.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FDOptional.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FDOptional.Location = New System.Drawing.Point(136, 80)
        Me.LBL_FDOptional.Name = "LBL_FDOptional"
        Me.LBL_FDOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FDOptional.Size = New System.Drawing.Size(70, 15)
        Me.LBL_FDOptional.TabIndex = 11
        Me.LBL_FDOptional.Text = "(Optional)"
        '
        'LBL_IDOptional
        '
        Me.LBL_IDOptional.BackColor = System.Drawing.Color.Transparent
        Me.LBL_IDOptional.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_IDOptional.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_IDOptional.Location = New System.Drawing.Point(136, 102)
        Me.LBL_IDOptional.Name = "LBL_IDOptional"
        Me.LBL_IDOptional.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_IDOptional.Size = New System.Drawing.Size(70, 15)
        Me.LBL_IDOptional.TabIndex = 14
        Me.LBL_IDOptional.Text = "(Optional)"
        '
        'TXT_BaseArea
        '
        Me.TXT_BaseArea.BackColor = System.Drawing.SystemColors.Control
        Me.TXT_BaseArea.HideSelection = False
        Me.TXT_BaseArea.Location = New System.Drawing.Point(7, 418)
        Me.TXT_BaseArea.MaxLength = 0
        Me.TXT_BaseArea.Multiline = True
        Me.TXT_BaseArea.Name = "TXT_BaseArea"
        Me.TXT_BaseArea.ReadOnly = True
        Me.TXT_BaseArea.Size = New System.Drawing.Size(183, 53)
        Me.TXT_BaseArea.TabIndex = 2
        Me.TXT_BaseArea.Text = "Base Area: Upstream pipe not specified"
        '
        'FRM_BaseAreaType
        '
        Me.FRM_BaseAreaType.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_BaseAreaType.Controls.Add(Me.CMB_BaseAreaType)
        Me.FRM_BaseAreaType.Controls.Add(Me.TXT_UserBaseArea)
        Me.FRM_BaseAreaType.Controls.Add(Me.CMB_UserBaseAreaUnits)
        Me.FRM_BaseAreaType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_BaseAreaType.Location = New System.Drawing.Point(7, 341)
        Me.FRM_BaseAreaType.Name = "FRM_BaseAreaType"
        Me.FRM_BaseAreaType.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_BaseAreaType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_BaseAreaType.Size = New System.Drawing.Size(183, 69)
        Me.FRM_BaseAreaType.TabIndex = 1
        Me.FRM_BaseAreaType.TabStop = False
        Me.FRM_BaseAreaType.Text = "Basis Area for Loss Model"
        '
        'CMB_BaseAreaType
        '
        Me.CMB_BaseAreaType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_BaseAreaType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_BaseAreaType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_BaseAreaType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_BaseAreaType.Location = New System.Drawing.Point(13, 19)
        Me.CMB_BaseAreaType.Name = "CMB_BaseAreaType"
        Me.CMB_BaseAreaType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_BaseAreaType.Size = New System.Drawing.Size(145, 25)
        Me.CMB_BaseAreaType.TabIndex = 0
        '
        'TXT_UserBaseArea
        '
        Me.TXT_UserBaseArea.AcceptsReturn = True
        Me.TXT_UserBaseArea.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_UserBaseArea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_UserBaseArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_UserBaseArea.Location = New System.Drawing.Point(13, 43)
        Me.TXT_UserBaseArea.MaxLength = 0
        Me.TXT_UserBaseArea.Name = "TXT_UserBaseArea"
        Me.TXT_UserBaseArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_UserBaseArea.Size = New System.Drawing.Size(54, 23)
        Me.TXT_UserBaseArea.TabIndex = 1
        '
        'CMB_UserBaseAreaUnits
        '
        Me.CMB_UserBaseAreaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_UserBaseAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_UserBaseAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_UserBaseAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_UserBaseAreaUnits.Location = New System.Drawing.Point(71, 43)
        Me.CMB_UserBaseAreaUnits.Name = "CMB_UserBaseAreaUnits"
        Me.CMB_UserBaseAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_UserBaseAreaUnits.Size = New System.Drawing.Size(87, 25)
        Me.CMB_UserBaseAreaUnits.TabIndex = 2
        '
        'TAB_Transient
        '
        Me.TAB_Transient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Transient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Transient.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Size = New System.Drawing.Size(690, 489)
        Me.TAB_Transient.TabVisible = True
        Me.TAB_Transient.Text = "&Transient"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_ApplyTransient)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_TransientData)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(690, 489)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'FRM_ApplyTransient
        '
        Me.FRM_ApplyTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
        Me.FRM_ApplyTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(16, 13)
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ApplyTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(161, 63)
        Me.FRM_ApplyTransient.TabIndex = 0
        Me.FRM_ApplyTransient.TabStop = False
        Me.FRM_ApplyTransient.Text = "Transient Special Condition"
        '
        'OPT_ApplyTransient_None
        '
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
        '
        'OPT_ApplyTransient_Ignore
        '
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
        '
        'FRM_TransientData
        '
        Me.FRM_TransientData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
        Me.FRM_TransientData.Controls.Add(Me.TAB_TransientData)
        Me.FRM_TransientData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientData.Location = New System.Drawing.Point(187, 13)
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientData.Size = New System.Drawing.Size(305, 302)
        Me.FRM_TransientData.TabIndex = 0
        Me.FRM_TransientData.TabStop = False
        Me.FRM_TransientData.Text = "Transient Data"
        '
        'OPT_AbsoluteTransient_Absolute
        '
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
        '
        'OPT_AbsoluteTransient_Relative
        '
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
        Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_OpeningTransient)
        Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_ClosingTransient)
        Me.TAB_TransientData.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_TransientData.ImageList = Nothing
        Me.TAB_TransientData.Location = New System.Drawing.Point(16, 59)
        Me.TAB_TransientData.Name = "TAB_TransientData"
        Me.TAB_TransientData.SelectedIndex = 0
        Me.TAB_TransientData.SelectedTab = Me.TAB_TransientData_OpeningTransient
        Me.TAB_TransientData.SelectedTabPage = Me.TAB_TransientData_OpeningTransient
        Me.TAB_TransientData.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_TransientData.ShowTabs = True
        Me.TAB_TransientData.Size = New System.Drawing.Size(269, 230)
        Me.TAB_TransientData.TabIndex = 2
        Me.TAB_TransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TransientData_OpeningTransient, Me.TAB_TransientData_ClosingTransient})
        Me.TAB_TransientData.TabsSpacing = 0
        '
        'TAB_TransientData_OpeningTransient
        '
        Me.TAB_TransientData_OpeningTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientData_OpeningTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientData_OpeningTransient.Controls.Add(Me.FRM_TransientTab_OpeningTransient)
        Me.TAB_TransientData_OpeningTransient.Name = "TAB_TransientData_OpeningTransient"
        Me.TAB_TransientData_OpeningTransient.Size = New System.Drawing.Size(267, 199)
        Me.TAB_TransientData_OpeningTransient.TabVisible = True
        Me.TAB_TransientData_OpeningTransient.Text = "Opening Transi&ent"
        '
        'FRM_TransientTab_OpeningTransient
        '
        Me.FRM_TransientTab_OpeningTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientTab_OpeningTransient.Controls.Add(Me.BTN_EditTransGrid_OpeningTransient)
        Me.FRM_TransientTab_OpeningTransient.Controls.Add(Me.BTN_ShowGraph_OpeningTransient)
        Me.FRM_TransientTab_OpeningTransient.Controls.Add(Me.GRD_TransientData_OpeningTransient)
        Me.FRM_TransientTab_OpeningTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TransientTab_OpeningTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_TransientTab_OpeningTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientTab_OpeningTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_TransientTab_OpeningTransient.Name = "FRM_TransientTab_OpeningTransient"
        Me.FRM_TransientTab_OpeningTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientTab_OpeningTransient.Size = New System.Drawing.Size(267, 199)
        Me.FRM_TransientTab_OpeningTransient.TabIndex = 0
        Me.FRM_TransientTab_OpeningTransient.Text = "Frame1"
        '
        'BTN_EditTransGrid_OpeningTransient
        '
        Me.BTN_EditTransGrid_OpeningTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_OpeningTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid_OpeningTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid_OpeningTransient.Location = New System.Drawing.Point(5, 176)
        Me.BTN_EditTransGrid_OpeningTransient.Name = "BTN_EditTransGrid_OpeningTransient"
        Me.BTN_EditTransGrid_OpeningTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditTransGrid_OpeningTransient.SplitMenu = Nothing
        Me.BTN_EditTransGrid_OpeningTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_OpeningTransient.TabIndex = 207
        Me.BTN_EditTransGrid_OpeningTransient.Text = "          Edit Table"
        Me.BTN_EditTransGrid_OpeningTransient.UseVisualStyleBackColor = True
        '
        'BTN_ShowGraph_OpeningTransient
        '
        Me.BTN_ShowGraph_OpeningTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowGraph_OpeningTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowGraph_OpeningTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowGraph_OpeningTransient.Location = New System.Drawing.Point(114, 176)
        Me.BTN_ShowGraph_OpeningTransient.Name = "BTN_ShowGraph_OpeningTransient"
        Me.BTN_ShowGraph_OpeningTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowGraph_OpeningTransient.Size = New System.Drawing.Size(86, 23)
        Me.BTN_ShowGraph_OpeningTransient.TabIndex = 1
        Me.BTN_ShowGraph_OpeningTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowGraph_OpeningTransient.UseVisualStyleBackColor = False
        '
        'GRD_TransientData_OpeningTransient
        '
        Me.GRD_TransientData_OpeningTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_TransientData_OpeningTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_TransientData_OpeningTransient.ExtendLastCol = True
        Me.GRD_TransientData_OpeningTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_TransientData_OpeningTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TransientData_OpeningTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_TransientData_OpeningTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_TransientData_OpeningTransient.Name = "GRD_TransientData_OpeningTransient"
        Me.GRD_TransientData_OpeningTransient.NodeClosedPicture = Nothing
        Me.GRD_TransientData_OpeningTransient.NodeOpenPicture = Nothing
        Me.GRD_TransientData_OpeningTransient.OutlineCol = -1
        Me.GRD_TransientData_OpeningTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_TransientData_OpeningTransient.Size = New System.Drawing.Size(256, 170)
        Me.GRD_TransientData_OpeningTransient.StyleInfo = resources.GetString("GRD_TransientData_OpeningTransient.StyleInfo")
        Me.GRD_TransientData_OpeningTransient.TabIndex = 2
        Me.GRD_TransientData_OpeningTransient.TreeColor = System.Drawing.Color.DarkGray
        '
        'TAB_TransientData_ClosingTransient
        '
        Me.TAB_TransientData_ClosingTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientData_ClosingTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientData_ClosingTransient.Controls.Add(Me.FRM_TransientTab_ClosingTransient)
        Me.TAB_TransientData_ClosingTransient.Name = "TAB_TransientData_ClosingTransient"
        Me.TAB_TransientData_ClosingTransient.Size = New System.Drawing.Size(267, 199)
        Me.TAB_TransientData_ClosingTransient.TabVisible = True
        Me.TAB_TransientData_ClosingTransient.Text = "Closing Transi&ent"
        '
        'FRM_TransientTab_ClosingTransient
        '
        Me.FRM_TransientTab_ClosingTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientTab_ClosingTransient.Controls.Add(Me.BTN_EditTransGrid_ClosingTransient)
        Me.FRM_TransientTab_ClosingTransient.Controls.Add(Me.BTN_ShowGraph_ClosingTransient)
        Me.FRM_TransientTab_ClosingTransient.Controls.Add(Me.GRD_TransientData_ClosingTransient)
        Me.FRM_TransientTab_ClosingTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TransientTab_ClosingTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_TransientTab_ClosingTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientTab_ClosingTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_TransientTab_ClosingTransient.Name = "FRM_TransientTab_ClosingTransient"
        Me.FRM_TransientTab_ClosingTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientTab_ClosingTransient.Size = New System.Drawing.Size(267, 199)
        Me.FRM_TransientTab_ClosingTransient.TabIndex = 0
        Me.FRM_TransientTab_ClosingTransient.Text = "Frame1"
        '
        'BTN_EditTransGrid_ClosingTransient
        '
        Me.BTN_EditTransGrid_ClosingTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_ClosingTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid_ClosingTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid_ClosingTransient.Location = New System.Drawing.Point(5, 176)
        Me.BTN_EditTransGrid_ClosingTransient.Name = "BTN_EditTransGrid_ClosingTransient"
        Me.BTN_EditTransGrid_ClosingTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditTransGrid_ClosingTransient.SplitMenu = Nothing
        Me.BTN_EditTransGrid_ClosingTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid_ClosingTransient.TabIndex = 207
        Me.BTN_EditTransGrid_ClosingTransient.Text = "          Edit Table"
        Me.BTN_EditTransGrid_ClosingTransient.UseVisualStyleBackColor = True
        '
        'BTN_ShowGraph_ClosingTransient
        '
        Me.BTN_ShowGraph_ClosingTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowGraph_ClosingTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowGraph_ClosingTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowGraph_ClosingTransient.Location = New System.Drawing.Point(114, 176)
        Me.BTN_ShowGraph_ClosingTransient.Name = "BTN_ShowGraph_ClosingTransient"
        Me.BTN_ShowGraph_ClosingTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowGraph_ClosingTransient.Size = New System.Drawing.Size(86, 23)
        Me.BTN_ShowGraph_ClosingTransient.TabIndex = 1
        Me.BTN_ShowGraph_ClosingTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowGraph_ClosingTransient.UseVisualStyleBackColor = False
        '
        'GRD_TransientData_ClosingTransient
        '
        Me.GRD_TransientData_ClosingTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_TransientData_ClosingTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_TransientData_ClosingTransient.ExtendLastCol = True
        Me.GRD_TransientData_ClosingTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_TransientData_ClosingTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TransientData_ClosingTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_TransientData_ClosingTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_TransientData_ClosingTransient.Name = "GRD_TransientData_ClosingTransient"
        Me.GRD_TransientData_ClosingTransient.NodeClosedPicture = Nothing
        Me.GRD_TransientData_ClosingTransient.NodeOpenPicture = Nothing
        Me.GRD_TransientData_ClosingTransient.OutlineCol = -1
        Me.GRD_TransientData_ClosingTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_TransientData_ClosingTransient.Size = New System.Drawing.Size(256, 170)
        Me.GRD_TransientData_ClosingTransient.StyleInfo = resources.GetString("GRD_TransientData_ClosingTransient.StyleInfo")
        Me.GRD_TransientData_ClosingTransient.TabIndex = 2
        Me.GRD_TransientData_ClosingTransient.TreeColor = System.Drawing.Color.DarkGray
        '
        'TAB_Optional
        '
        Me.TAB_Optional.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Optional.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Size = New System.Drawing.Size(690, 489)
        Me.TAB_Optional.TabVisible = True
        Me.TAB_Optional.Text = "O&ptional"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_FillingDrainingVentProperties)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Cv_Xt)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Display)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_SpecialCondition)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_InitialPressure)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Icon)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(690, 489)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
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
        Me.FRM_FillingDrainingVentProperties.Location = New System.Drawing.Point(14, 288)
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
        Me.LBL_FillingDrainingGasTemperature.Size = New System.Drawing.Size(94, 17)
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
        Me.TXT_FillingDrainingGasTemperature.Size = New System.Drawing.Size(67, 23)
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
        Me.CMB_FillingDrainingGasTemperatureUnits.Size = New System.Drawing.Size(96, 25)
        Me.CMB_FillingDrainingGasTemperatureUnits.TabIndex = 5
        '
        'LBL_FillingDrainingGasCdA
        '
        Me.LBL_FillingDrainingGasCdA.AutoSize = True
        Me.LBL_FillingDrainingGasCdA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FillingDrainingGasCdA.Location = New System.Drawing.Point(13, 31)
        Me.LBL_FillingDrainingGasCdA.Name = "LBL_FillingDrainingGasCdA"
        Me.LBL_FillingDrainingGasCdA.Size = New System.Drawing.Size(68, 17)
        Me.LBL_FillingDrainingGasCdA.TabIndex = 3
        Me.LBL_FillingDrainingGasCdA.Text = "Gas CdA:"
        '
        'CHK_FillingDrainingVentProperties
        '
        Me.CHK_FillingDrainingVentProperties.AutoSize = True
        Me.CHK_FillingDrainingVentProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_FillingDrainingVentProperties.Location = New System.Drawing.Point(8, 0)
        Me.CHK_FillingDrainingVentProperties.Name = "CHK_FillingDrainingVentProperties"
        Me.CHK_FillingDrainingVentProperties.Size = New System.Drawing.Size(158, 21)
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
        Me.TXT_FillingDrainingGasCdA.Size = New System.Drawing.Size(67, 23)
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
        Me.CMB_FillingDrainingGasCdAUnits.Size = New System.Drawing.Size(96, 25)
        Me.CMB_FillingDrainingGasCdAUnits.TabIndex = 1
        '
        'LBL_LayersInfoHelp
        '
        Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
        Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(14, 232)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(222, 42)
        Me.LBL_LayersInfoHelp.TabIndex = 18
        Me.LBL_LayersInfoHelp.TabStop = True
        Me.LBL_LayersInfoHelp.Text = "The settings for junction color, size, name, etc. are now defined on Workspace La" &
    "yers. Click here for more information."
        Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
        '
        'FRM_Cv_Xt
        '
        Me.FRM_Cv_Xt.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Cv_Xt.Controls.Add(Me.BTN_EditPctOpenGrid)
        Me.FRM_Cv_Xt.Controls.Add(Me.BTN_ShowCVOpenPctGraph)
        Me.FRM_Cv_Xt.Controls.Add(Me.TXT_CheckCvXt)
        Me.FRM_Cv_Xt.Controls.Add(Me.GRD_Cv_Xt)
        Me.FRM_Cv_Xt.Controls.Add(Me.LBL_OpenPctOptionalData)
        Me.FRM_Cv_Xt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Cv_Xt.Location = New System.Drawing.Point(236, 104)
        Me.FRM_Cv_Xt.Name = "FRM_Cv_Xt"
        Me.FRM_Cv_Xt.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Cv_Xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Cv_Xt.Size = New System.Drawing.Size(348, 165)
        Me.FRM_Cv_Xt.TabIndex = 8
        Me.FRM_Cv_Xt.TabStop = False
        Me.FRM_Cv_Xt.Text = "Valve Cv/Xt Data"
        '
        'BTN_EditPctOpenGrid
        '
        Me.BTN_EditPctOpenGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditPctOpenGrid.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.BTN_EditPctOpenGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditPctOpenGrid.Location = New System.Drawing.Point(254, 16)
        Me.BTN_EditPctOpenGrid.Name = "BTN_EditPctOpenGrid"
        Me.BTN_EditPctOpenGrid.Size = New System.Drawing.Size(90, 23)
        Me.BTN_EditPctOpenGrid.SplitMenu = Nothing
        Me.BTN_EditPctOpenGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditPctOpenGrid.TabIndex = 190
        Me.BTN_EditPctOpenGrid.Text = "        Edit Table"
        Me.BTN_EditPctOpenGrid.UseVisualStyleBackColor = True
        '
        'BTN_ShowCVOpenPctGraph
        '
        Me.BTN_ShowCVOpenPctGraph.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowCVOpenPctGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowCVOpenPctGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowCVOpenPctGraph.Location = New System.Drawing.Point(254, 43)
        Me.BTN_ShowCVOpenPctGraph.Name = "BTN_ShowCVOpenPctGraph"
        Me.BTN_ShowCVOpenPctGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowCVOpenPctGraph.Size = New System.Drawing.Size(90, 21)
        Me.BTN_ShowCVOpenPctGraph.TabIndex = 2
        Me.BTN_ShowCVOpenPctGraph.Text = "Sho&w Graph..."
        Me.BTN_ShowCVOpenPctGraph.UseVisualStyleBackColor = False
        '
        'TXT_CheckCvXt
        '
        Me.TXT_CheckCvXt.AcceptsReturn = True
        Me.TXT_CheckCvXt.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_CheckCvXt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_CheckCvXt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_CheckCvXt.Location = New System.Drawing.Point(262, 70)
        Me.TXT_CheckCvXt.MaxLength = 0
        Me.TXT_CheckCvXt.Name = "TXT_CheckCvXt"
        Me.TXT_CheckCvXt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_CheckCvXt.Size = New System.Drawing.Size(75, 23)
        Me.TXT_CheckCvXt.TabIndex = 0
        Me.TXT_CheckCvXt.Visible = False
        '
        'GRD_Cv_Xt
        '
        Me.GRD_Cv_Xt.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_Cv_Xt.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Cv_Xt.ExtendLastCol = True
        Me.GRD_Cv_Xt.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_Cv_Xt.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Cv_Xt.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Cv_Xt.Location = New System.Drawing.Point(12, 16)
        Me.GRD_Cv_Xt.Name = "GRD_Cv_Xt"
        Me.GRD_Cv_Xt.NodeClosedPicture = Nothing
        Me.GRD_Cv_Xt.NodeOpenPicture = Nothing
        Me.GRD_Cv_Xt.OutlineCol = -1
        Me.GRD_Cv_Xt.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Cv_Xt.Size = New System.Drawing.Size(226, 131)
        Me.GRD_Cv_Xt.StyleInfo = resources.GetString("GRD_Cv_Xt.StyleInfo")
        Me.GRD_Cv_Xt.TabIndex = 9
        Me.GRD_Cv_Xt.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_OpenPctOptionalData
        '
        Me.LBL_OpenPctOptionalData.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_OpenPctOptionalData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_OpenPctOptionalData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OpenPctOptionalData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_OpenPctOptionalData.Location = New System.Drawing.Point(258, 123)
        Me.LBL_OpenPctOptionalData.Name = "LBL_OpenPctOptionalData"
        Me.LBL_OpenPctOptionalData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OpenPctOptionalData.Size = New System.Drawing.Size(81, 14)
        Me.LBL_OpenPctOptionalData.TabIndex = 3
        Me.LBL_OpenPctOptionalData.Text = "Optional Data"
        Me.LBL_OpenPctOptionalData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FRM_Display
        '
        Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
        Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Display.Location = New System.Drawing.Point(435, 13)
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Display.Size = New System.Drawing.Size(149, 85)
        Me.FRM_Display.TabIndex = 3
        Me.FRM_Display.TabStop = False
    End Sub

#End Region

End Class
