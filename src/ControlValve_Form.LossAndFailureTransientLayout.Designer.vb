Partial Class ControlValve_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlValve_Form))
        Me.LBL_Control.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Control.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Control.Location = New System.Drawing.Point(16, 58)
        Me.LBL_Control.Name = "LBL_Control"
        Me.LBL_Control.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Control.Size = New System.Drawing.Size(181, 14)
        Me.LBL_Control.TabIndex = 2
        Me.LBL_Control.Text = "Pressure &Setting:"
        Me.FRM_Action.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Action.Controls.Add(Me.BTN_AlwaysControlDefault)
        Me.FRM_Action.Controls.Add(Me.BTN_AlwaysControlInfo)
        Me.FRM_Action.Controls.Add(Me.CHK_AlwaysControl)
        Me.FRM_Action.Controls.Add(Me.FRM_FailureInlet)
        Me.FRM_Action.Controls.Add(Me.FRM_FailureOutlet)
        Me.FRM_Action.Controls.Add(Me.CHK_DefaultFailure)
        Me.FRM_Action.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Action.Location = New System.Drawing.Point(14, 137)
        Me.FRM_Action.Name = "FRM_Action"
        Me.FRM_Action.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Action.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Action.Size = New System.Drawing.Size(275, 175)
        Me.FRM_Action.TabIndex = 1
        Me.FRM_Action.TabStop = False
        Me.FRM_Action.Text = "Action If Setpoint Not Achievable"
        Me.BTN_AlwaysControlDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AlwaysControlDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AlwaysControlDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AlwaysControlDefault.Location = New System.Drawing.Point(163, 22)
        Me.BTN_AlwaysControlDefault.Name = "BTN_AlwaysControlDefault"
        Me.BTN_AlwaysControlDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AlwaysControlDefault.Size = New System.Drawing.Size(86, 21)
        Me.BTN_AlwaysControlDefault.TabIndex = 5
        Me.BTN_AlwaysControlDefault.Text = "Set As Default"
        Me.BTN_AlwaysControlDefault.UseVisualStyleBackColor = False
        Me.CHK_AlwaysControl.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_AlwaysControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_AlwaysControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_AlwaysControl.Location = New System.Drawing.Point(13, 24)
        Me.CHK_AlwaysControl.Name = "CHK_AlwaysControl"
        Me.CHK_AlwaysControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_AlwaysControl.Size = New System.Drawing.Size(184, 19)
        Me.CHK_AlwaysControl.TabIndex = 0
        Me.CHK_AlwaysControl.Text = "Always Control (Never Fail)"
        Me.CHK_AlwaysControl.UseVisualStyleBackColor = False
        Me.FRM_FailureInlet.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FailureInlet.Controls.Add(Me.OPT_FailureInlet_OpenFully)
        Me.FRM_FailureInlet.Controls.Add(Me.OPT_FailureInlet_Close)
        Me.FRM_FailureInlet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FailureInlet.Location = New System.Drawing.Point(13, 67)
        Me.FRM_FailureInlet.Name = "FRM_FailureInlet"
        Me.FRM_FailureInlet.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_FailureInlet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FailureInlet.Size = New System.Drawing.Size(228, 49)
        Me.FRM_FailureInlet.TabIndex = 3
        Me.FRM_FailureInlet.TabStop = False
        Me.FRM_FailureInlet.Text = "Action If Upstream Pressure Insufficient"
        Me.OPT_FailureInlet_OpenFully.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FailureInlet_OpenFully.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FailureInlet_OpenFully.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FailureInlet_OpenFully.Location = New System.Drawing.Point(13, 18)
        Me.OPT_FailureInlet_OpenFully.Name = "OPT_FailureInlet_OpenFully"
        Me.OPT_FailureInlet_OpenFully.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FailureInlet_OpenFully.Size = New System.Drawing.Size(85, 24)
        Me.OPT_FailureInlet_OpenFully.TabIndex = 0
        Me.OPT_FailureInlet_OpenFully.TabStop = True
        Me.OPT_FailureInlet_OpenFully.Tag = "0"
        Me.OPT_FailureInlet_OpenFully.Text = "Open Fully"
        Me.OPT_FailureInlet_OpenFully.UseVisualStyleBackColor = False
        Me.OPT_FailureInlet_Close.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FailureInlet_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FailureInlet_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FailureInlet_Close.Location = New System.Drawing.Point(98, 18)
        Me.OPT_FailureInlet_Close.Name = "OPT_FailureInlet_Close"
        Me.OPT_FailureInlet_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FailureInlet_Close.Size = New System.Drawing.Size(61, 24)
        Me.OPT_FailureInlet_Close.TabIndex = 1
        Me.OPT_FailureInlet_Close.TabStop = True
        Me.OPT_FailureInlet_Close.Tag = "1"
        Me.OPT_FailureInlet_Close.Text = "Close"
        Me.OPT_FailureInlet_Close.UseVisualStyleBackColor = False
        Me.FRM_FailureOutlet.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FailureOutlet.Controls.Add(Me.OPT_FailureOutlet_OpenFully)
        Me.FRM_FailureOutlet.Controls.Add(Me.OPT_FailureOutlet_Close)
        Me.FRM_FailureOutlet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FailureOutlet.Location = New System.Drawing.Point(13, 118)
        Me.FRM_FailureOutlet.Name = "FRM_FailureOutlet"
        Me.FRM_FailureOutlet.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_FailureOutlet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FailureOutlet.Size = New System.Drawing.Size(228, 49)
        Me.FRM_FailureOutlet.TabIndex = 4
        Me.FRM_FailureOutlet.TabStop = False
        Me.FRM_FailureOutlet.Text = "Action If Downstream Pressure Excessive"
        Me.OPT_FailureOutlet_OpenFully.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FailureOutlet_OpenFully.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FailureOutlet_OpenFully.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FailureOutlet_OpenFully.Location = New System.Drawing.Point(13, 19)
        Me.OPT_FailureOutlet_OpenFully.Name = "OPT_FailureOutlet_OpenFully"
        Me.OPT_FailureOutlet_OpenFully.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FailureOutlet_OpenFully.Size = New System.Drawing.Size(85, 19)
        Me.OPT_FailureOutlet_OpenFully.TabIndex = 0
        Me.OPT_FailureOutlet_OpenFully.TabStop = True
        Me.OPT_FailureOutlet_OpenFully.Tag = "0"
        Me.OPT_FailureOutlet_OpenFully.Text = "Open Fully"
        Me.OPT_FailureOutlet_OpenFully.UseVisualStyleBackColor = False
        Me.OPT_FailureOutlet_Close.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FailureOutlet_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FailureOutlet_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FailureOutlet_Close.Location = New System.Drawing.Point(98, 19)
        Me.OPT_FailureOutlet_Close.Name = "OPT_FailureOutlet_Close"
        Me.OPT_FailureOutlet_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FailureOutlet_Close.Size = New System.Drawing.Size(63, 19)
        Me.OPT_FailureOutlet_Close.TabIndex = 1
        Me.OPT_FailureOutlet_Close.TabStop = True
        Me.OPT_FailureOutlet_Close.Tag = "1"
        Me.OPT_FailureOutlet_Close.Text = "Close"
        Me.OPT_FailureOutlet_Close.UseVisualStyleBackColor = False
        Me.CHK_DefaultFailure.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DefaultFailure.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DefaultFailure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DefaultFailure.Location = New System.Drawing.Point(13, 46)
        Me.CHK_DefaultFailure.Name = "CHK_DefaultFailure"
        Me.CHK_DefaultFailure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DefaultFailure.Size = New System.Drawing.Size(142, 19)
        Me.CHK_DefaultFailure.TabIndex = 2
        Me.CHK_DefaultFailure.Text = "Use Default Actions"
        Me.CHK_DefaultFailure.UseVisualStyleBackColor = False
        Me.FRM_Loss.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Loss.Controls.Add(Me.TXT_Loss)
        Me.FRM_Loss.Controls.Add(Me.LBL_Loss)
        Me.FRM_Loss.Controls.Add(Me.FRM_LossSource)
        Me.FRM_Loss.Controls.Add(Me.OPT_Loss_KvConstant)
        Me.FRM_Loss.Controls.Add(Me.CMB_IDUnits)
        Me.FRM_Loss.Controls.Add(Me.TXT_ID)
        Me.FRM_Loss.Controls.Add(Me.BTN_IDInfo)
        Me.FRM_Loss.Controls.Add(Me.TXT_Xt)
        Me.FRM_Loss.Controls.Add(Me.OPT_Loss_K)
        Me.FRM_Loss.Controls.Add(Me.OPT_Loss_Cv)
        Me.FRM_Loss.Controls.Add(Me.OPT_Loss_None)
        Me.FRM_Loss.Controls.Add(Me.LBL_ID)
        Me.FRM_Loss.Controls.Add(Me.LBL_Xt)
        Me.FRM_Loss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Loss.Location = New System.Drawing.Point(269, 138)
        Me.FRM_Loss.Name = "FRM_Loss"
        Me.FRM_Loss.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Loss.Size = New System.Drawing.Size(230, 195)
        Me.FRM_Loss.TabIndex = 3
        Me.FRM_Loss.TabStop = False
        Me.FRM_Loss.Text = "Loss When Fully Open"
        Me.TXT_Loss.AcceptsReturn = True
        Me.TXT_Loss.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Loss.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Loss.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Loss.Location = New System.Drawing.Point(50, 97)
        Me.TXT_Loss.MaxLength = 0
        Me.TXT_Loss.Name = "TXT_Loss"
        Me.TXT_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Loss.Size = New System.Drawing.Size(58, 20)
        Me.TXT_Loss.TabIndex = 6
        Me.LBL_Loss.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Loss.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Loss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Loss.Location = New System.Drawing.Point(26, 100)
        Me.LBL_Loss.Name = "LBL_Loss"
        Me.LBL_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Loss.Size = New System.Drawing.Size(18, 14)
        Me.LBL_Loss.TabIndex = 5
        Me.LBL_Loss.Text = "K:"
        Me.LBL_Loss.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LBL_Loss.Visible = False
        Me.FRM_LossSource.Controls.Add(Me.TXT_LossSourceFixed)
        Me.FRM_LossSource.Controls.Add(Me.LBL_LossSourceFixed)
        Me.FRM_LossSource.Controls.Add(Me.LBL_OptionalTabNote)
        Me.FRM_LossSource.Controls.Add(Me.OPT_FromOpenPctTable)
        Me.FRM_LossSource.Controls.Add(Me.OPT_FixedLoss)
        Me.FRM_LossSource.Location = New System.Drawing.Point(92, 19)
        Me.FRM_LossSource.Name = "FRM_LossSource"
        Me.FRM_LossSource.Size = New System.Drawing.Size(130, 90)
        Me.FRM_LossSource.TabIndex = 1
        Me.FRM_LossSource.TabStop = False
        Me.FRM_LossSource.Text = "Loss Source"
        Me.TXT_LossSourceFixed.AcceptsReturn = True
        Me.TXT_LossSourceFixed.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_LossSourceFixed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_LossSourceFixed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_LossSourceFixed.Location = New System.Drawing.Point(54, 34)
        Me.TXT_LossSourceFixed.MaxLength = 0
        Me.TXT_LossSourceFixed.Name = "TXT_LossSourceFixed"
        Me.TXT_LossSourceFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_LossSourceFixed.Size = New System.Drawing.Size(58, 20)
        Me.TXT_LossSourceFixed.TabIndex = 2
        Me.LBL_LossSourceFixed.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LossSourceFixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LossSourceFixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LossSourceFixed.Location = New System.Drawing.Point(13, 35)
        Me.LBL_LossSourceFixed.Name = "LBL_LossSourceFixed"
        Me.LBL_LossSourceFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LossSourceFixed.Size = New System.Drawing.Size(35, 14)
        Me.LBL_LossSourceFixed.TabIndex = 1
        Me.LBL_LossSourceFixed.Text = "Cv:"
        Me.LBL_LossSourceFixed.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LBL_OptionalTabNote.AutoSize = True
        Me.LBL_OptionalTabNote.Location = New System.Drawing.Point(21, 70)
        Me.LBL_OptionalTabNote.Name = "LBL_OptionalTabNote"
        Me.LBL_OptionalTabNote.Size = New System.Drawing.Size(92, 13)
        Me.LBL_OptionalTabNote.TabIndex = 4
        Me.LBL_OptionalTabNote.Text = " (on Optional Tab)"
        Me.OPT_FromOpenPctTable.AutoSize = True
        Me.OPT_FromOpenPctTable.Location = New System.Drawing.Point(8, 56)
        Me.OPT_FromOpenPctTable.Name = "OPT_FromOpenPctTable"
        Me.OPT_FromOpenPctTable.Size = New System.Drawing.Size(118, 17)
        Me.OPT_FromOpenPctTable.TabIndex = 3
        Me.OPT_FromOpenPctTable.TabStop = True
        Me.OPT_FromOpenPctTable.Text = "From Open % Table"
        Me.OPT_FromOpenPctTable.UseVisualStyleBackColor = True
        Me.OPT_FixedLoss.AutoSize = True
        Me.OPT_FixedLoss.Location = New System.Drawing.Point(8, 16)
        Me.OPT_FixedLoss.Name = "OPT_FixedLoss"
        Me.OPT_FixedLoss.Size = New System.Drawing.Size(66, 17)
        Me.OPT_FixedLoss.TabIndex = 0
        Me.OPT_FixedLoss.TabStop = True
        Me.OPT_FixedLoss.Text = "Fixed Cv"
        Me.OPT_FixedLoss.UseVisualStyleBackColor = True
        Me.OPT_Loss_KvConstant.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_KvConstant.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_KvConstant.Enabled = False
        Me.OPT_Loss_KvConstant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_KvConstant.Location = New System.Drawing.Point(11, 58)
        Me.OPT_Loss_KvConstant.Name = "OPT_Loss_KvConstant"
        Me.OPT_Loss_KvConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_KvConstant.Size = New System.Drawing.Size(50, 17)
        Me.OPT_Loss_KvConstant.TabIndex = 3
        Me.OPT_Loss_KvConstant.TabStop = True
        Me.OPT_Loss_KvConstant.Tag = "7"
        Me.OPT_Loss_KvConstant.Text = "K&v"
        Me.OPT_Loss_KvConstant.UseVisualStyleBackColor = False
        Me.CMB_IDUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IDUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IDUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IDUnits.Location = New System.Drawing.Point(134, 162)
        Me.CMB_IDUnits.Name = "CMB_IDUnits"
        Me.CMB_IDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IDUnits.Size = New System.Drawing.Size(87, 21)
        Me.CMB_IDUnits.TabIndex = 12
        Me.TXT_ID.AcceptsReturn = True
        Me.TXT_ID.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ID.Location = New System.Drawing.Point(83, 162)
        Me.TXT_ID.MaxLength = 0
        Me.TXT_ID.Name = "TXT_ID"
        Me.TXT_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ID.Size = New System.Drawing.Size(45, 20)
        Me.TXT_ID.TabIndex = 11
        Me.BTN_IDInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_IDInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_IDInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_IDInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_IDInfo.Location = New System.Drawing.Point(183, 140)
        Me.BTN_IDInfo.Name = "BTN_IDInfo"
        Me.BTN_IDInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_IDInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_IDInfo.TabIndex = 10
        Me.BTN_IDInfo.Text = "?"
        Me.BTN_IDInfo.UseVisualStyleBackColor = False
        Me.TXT_Xt.AcceptsReturn = True
        Me.TXT_Xt.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Xt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Xt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Xt.Location = New System.Drawing.Point(106, 120)
        Me.TXT_Xt.MaxLength = 0
        Me.TXT_Xt.Name = "TXT_Xt"
        Me.TXT_Xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Xt.Size = New System.Drawing.Size(58, 20)
        Me.TXT_Xt.TabIndex = 8
        Me.OPT_Loss_K.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_K.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_K.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_K.Location = New System.Drawing.Point(11, 77)
        Me.OPT_Loss_K.Name = "OPT_Loss_K"
        Me.OPT_Loss_K.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_K.Size = New System.Drawing.Size(125, 17)
        Me.OPT_Loss_K.TabIndex = 4
        Me.OPT_Loss_K.TabStop = True
        Me.OPT_Loss_K.Tag = "1"
        Me.OPT_Loss_K.Text = "&K Factor"
        Me.OPT_Loss_K.UseVisualStyleBackColor = False
        Me.OPT_Loss_Cv.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_Cv.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_Cv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_Cv.Location = New System.Drawing.Point(11, 39)
        Me.OPT_Loss_Cv.Name = "OPT_Loss_Cv"
        Me.OPT_Loss_Cv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_Cv.Size = New System.Drawing.Size(50, 17)
        Me.OPT_Loss_Cv.TabIndex = 2
        Me.OPT_Loss_Cv.TabStop = True
        Me.OPT_Loss_Cv.Tag = "0"
        Me.OPT_Loss_Cv.Text = "C&v"
        Me.OPT_Loss_Cv.UseVisualStyleBackColor = False
        Me.OPT_Loss_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Loss_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Loss_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Loss_None.Location = New System.Drawing.Point(11, 20)
        Me.OPT_Loss_None.Name = "OPT_Loss_None"
        Me.OPT_Loss_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Loss_None.Size = New System.Drawing.Size(57, 17)
        Me.OPT_Loss_None.TabIndex = 0
        Me.OPT_Loss_None.TabStop = True
        Me.OPT_Loss_None.Tag = "-1"
        Me.OPT_Loss_None.Text = "&None"
        Me.OPT_Loss_None.UseVisualStyleBackColor = False
        Me.LBL_ID.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ID.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ID.Location = New System.Drawing.Point(83, 144)
        Me.LBL_ID.Name = "LBL_ID"
        Me.LBL_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ID.Size = New System.Drawing.Size(106, 13)
        Me.LBL_ID.TabIndex = 9
        Me.LBL_ID.Text = "&Valve ID (optional):"
        Me.LBL_Xt.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Xt.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Xt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Xt.Location = New System.Drawing.Point(83, 123)
        Me.LBL_Xt.Name = "LBL_Xt"
        Me.LBL_Xt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Xt.Size = New System.Drawing.Size(28, 13)
        Me.LBL_Xt.TabIndex = 7
        Me.LBL_Xt.Text = "&xT:"
        Me.FRM_RateLimits.Controls.Add(Me.BTN_ClearRateLimitTable)
        Me.FRM_RateLimits.Controls.Add(Me.FRM_ApplyLimits)
        Me.FRM_RateLimits.Controls.Add(Me.CMB_NumRatePoints)
        Me.FRM_RateLimits.Controls.Add(Me.Label3)
        Me.FRM_RateLimits.Controls.Add(Me.GRD_RateLimits)
        Me.FRM_RateLimits.Location = New System.Drawing.Point(269, 138)
        Me.FRM_RateLimits.Name = "FRM_RateLimits"
        Me.FRM_RateLimits.Size = New System.Drawing.Size(462, 174)
        Me.FRM_RateLimits.TabIndex = 4
        Me.FRM_RateLimits.TabStop = False
        Me.FRM_RateLimits.Text = "Opening/Closing Rate Limits"
        Me.BTN_ClearRateLimitTable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearRateLimitTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearRateLimitTable.Enabled = False
        Me.BTN_ClearRateLimitTable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearRateLimitTable.Location = New System.Drawing.Point(370, 16)
        Me.BTN_ClearRateLimitTable.Name = "BTN_ClearRateLimitTable"
        Me.BTN_ClearRateLimitTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearRateLimitTable.Size = New System.Drawing.Size(84, 21)
        Me.BTN_ClearRateLimitTable.TabIndex = 4
        Me.BTN_ClearRateLimitTable.Text = "Clear All Data"
        Me.BTN_ClearRateLimitTable.UseVisualStyleBackColor = False
        Me.FRM_ApplyLimits.Controls.Add(Me.CHK_ApplyClosingRate)
        Me.FRM_ApplyLimits.Controls.Add(Me.CHK_ApplyOpeningRate)
        Me.FRM_ApplyLimits.Location = New System.Drawing.Point(6, 36)
        Me.FRM_ApplyLimits.Name = "FRM_ApplyLimits"
        Me.FRM_ApplyLimits.Size = New System.Drawing.Size(127, 66)
        Me.FRM_ApplyLimits.TabIndex = 1
        Me.FRM_ApplyLimits.TabStop = False
        Me.CHK_ApplyClosingRate.AutoSize = True
        Me.CHK_ApplyClosingRate.Location = New System.Drawing.Point(5, 16)
        Me.CHK_ApplyClosingRate.Name = "CHK_ApplyClosingRate"
        Me.CHK_ApplyClosingRate.Size = New System.Drawing.Size(113, 17)
        Me.CHK_ApplyClosingRate.TabIndex = 0
        Me.CHK_ApplyClosingRate.Text = "Apply Closing Limit"
        Me.CHK_ApplyClosingRate.UseVisualStyleBackColor = True
        Me.CHK_ApplyOpeningRate.AutoSize = True
        Me.CHK_ApplyOpeningRate.Location = New System.Drawing.Point(5, 39)
        Me.CHK_ApplyOpeningRate.Name = "CHK_ApplyOpeningRate"
        Me.CHK_ApplyOpeningRate.Size = New System.Drawing.Size(119, 17)
        Me.CHK_ApplyOpeningRate.TabIndex = 1
        Me.CHK_ApplyOpeningRate.Text = "Apply Opening Limit"
        Me.CHK_ApplyOpeningRate.UseVisualStyleBackColor = True
        Me.CMB_NumRatePoints.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_NumRatePoints.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_NumRatePoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NumRatePoints.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_NumRatePoints.Location = New System.Drawing.Point(255, 16)
        Me.CMB_NumRatePoints.Name = "CMB_NumRatePoints"
        Me.CMB_NumRatePoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_NumRatePoints.Size = New System.Drawing.Size(42, 21)
        Me.CMB_NumRatePoints.TabIndex = 3
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(136, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(118, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Number of Data Points:"
        Me.GRD_RateLimits.Cols = 4
        Me.GRD_RateLimits.ColumnInfo = "4,0,0,0,0,100,Columns:"
        Me.GRD_RateLimits.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_RateLimits.ExtendLastCol = True
        Me.GRD_RateLimits.FixedCols = 0
        Me.GRD_RateLimits.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_RateLimits.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_RateLimits.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_RateLimits.Location = New System.Drawing.Point(139, 41)
        Me.GRD_RateLimits.Name = "GRD_RateLimits"
        Me.GRD_RateLimits.NodeClosedPicture = Nothing
        Me.GRD_RateLimits.NodeOpenPicture = Nothing
        Me.GRD_RateLimits.OutlineCol = -1
        Me.GRD_RateLimits.Rows = 5
        Me.GRD_RateLimits.Size = New System.Drawing.Size(315, 116)
        Me.GRD_RateLimits.StyleInfo = resources.GetString("GRD_RateLimits.StyleInfo")
        Me.GRD_RateLimits.TabIndex = 2
        Me.GRD_RateLimits.TreeColor = System.Drawing.Color.DarkGray
        Me.TAB_FailureTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_FailureTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_FailureTransient.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_FailureTransient.Name = "TAB_FailureTransient"
        Me.TAB_FailureTransient.Size = New System.Drawing.Size(749, 450)
        Me.TAB_FailureTransient.TabVisible = True
        Me.TAB_FailureTransient.Text = "Failure &Transient"
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_FailureTransientData)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(749, 450)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        Me.FRM_FailureTransientData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FailureTransientData.Controls.Add(Me.TAB_FailureTransientData)
        Me.FRM_FailureTransientData.Controls.Add(Me.OPT_AbsoluteTransientFailure_Relative)
        Me.FRM_FailureTransientData.Controls.Add(Me.OPT_AbsoluteTransientFailure_Absolute)
        Me.FRM_FailureTransientData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FailureTransientData.Location = New System.Drawing.Point(14, 9)
        Me.FRM_FailureTransientData.Name = "FRM_FailureTransientData"
        Me.FRM_FailureTransientData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_FailureTransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FailureTransientData.Size = New System.Drawing.Size(323, 423)
        Me.FRM_FailureTransientData.TabIndex = 0
        Me.FRM_FailureTransientData.TabStop = False
        Me.FRM_FailureTransientData.Text = "Transient Data"
        Me.TAB_FailureTransientData.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_FailureTransientData.Controls.Add(Me.TAB_FailureTransientData_ClosingTransient)
        Me.TAB_FailureTransientData.Controls.Add(Me.TAB_FailureTransientData_OpeningTransient)
        Me.TAB_FailureTransientData.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.TAB_FailureTransientData.ImageList = Nothing
        Me.TAB_FailureTransientData.Location = New System.Drawing.Point(16, 59)
        Me.TAB_FailureTransientData.Name = "TAB_FailureTransientData"
        Me.TAB_FailureTransientData.SelectedIndex = 0
        Me.TAB_FailureTransientData.SelectedTab = Me.TAB_FailureTransientData_ClosingTransient
        Me.TAB_FailureTransientData.SelectedTabPage = Me.TAB_FailureTransientData_ClosingTransient
        Me.TAB_FailureTransientData.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
        Me.TAB_FailureTransientData.ShowTabs = True
        Me.TAB_FailureTransientData.Size = New System.Drawing.Size(277, 364)
        Me.TAB_FailureTransientData.TabIndex = 200
        Me.TAB_FailureTransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_FailureTransientData_ClosingTransient, Me.TAB_FailureTransientData_OpeningTransient})
        Me.TAB_FailureTransientData.TabsSpacing = 0
        Me.TAB_FailureTransientData_ClosingTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_FailureTransientData_ClosingTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_FailureTransientData_ClosingTransient.Controls.Add(Me.FRM_FailureTransientTab_ClosingTransient)
        Me.TAB_FailureTransientData_ClosingTransient.Name = "TAB_FailureTransientData_ClosingTransient"
        Me.TAB_FailureTransientData_ClosingTransient.Size = New System.Drawing.Size(275, 339)
        Me.TAB_FailureTransientData_ClosingTransient.TabVisible = True
        Me.TAB_FailureTransientData_ClosingTransient.Text = "Closing T&ransient"
        Me.FRM_FailureTransientTab_ClosingTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FailureTransientTab_ClosingTransient.Controls.Add(Me.BTN_EditFailureTransGrid_ClosingTransient)
        Me.FRM_FailureTransientTab_ClosingTransient.Controls.Add(Me.BTN_ShowFailureGraph_ClosingTransient)
        Me.FRM_FailureTransientTab_ClosingTransient.Controls.Add(Me.GRD_FailureTransientData_ClosingTransient)
        Me.FRM_FailureTransientTab_ClosingTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_FailureTransientTab_ClosingTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_FailureTransientTab_ClosingTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FailureTransientTab_ClosingTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_FailureTransientTab_ClosingTransient.Name = "FRM_FailureTransientTab_ClosingTransient"
        Me.FRM_FailureTransientTab_ClosingTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FailureTransientTab_ClosingTransient.Size = New System.Drawing.Size(275, 339)
        Me.FRM_FailureTransientTab_ClosingTransient.TabIndex = 0
        Me.FRM_FailureTransientTab_ClosingTransient.Text = "Frame1"
        Me.BTN_EditFailureTransGrid_ClosingTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditFailureTransGrid_ClosingTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditFailureTransGrid_ClosingTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditFailureTransGrid_ClosingTransient.Location = New System.Drawing.Point(5, 310)
        Me.BTN_EditFailureTransGrid_ClosingTransient.Name = "BTN_EditFailureTransGrid_ClosingTransient"
        Me.BTN_EditFailureTransGrid_ClosingTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditFailureTransGrid_ClosingTransient.SplitMenu = Nothing
        Me.BTN_EditFailureTransGrid_ClosingTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditFailureTransGrid_ClosingTransient.TabIndex = 203
        Me.BTN_EditFailureTransGrid_ClosingTransient.Text = "         Edit Table"
        Me.BTN_EditFailureTransGrid_ClosingTransient.UseVisualStyleBackColor = True
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mAddTime, Me.mCvVsTime, Me.mCvVsOpenPct, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(295, 224)
        Me.mPaste.Image = My.Resources.Resources.aft16_Paste
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(294, 26)
        Me.mPaste.Text = "&Paste"
        Me.mClear.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mClear.Name = "mClear"
        Me.mClear.Size = New System.Drawing.Size(294, 26)
        Me.mClear.Text = "Clear All Data"
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(294, 26)
        Me.mImport.Text = "Import From File..."
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(294, 26)
        Me.mCopy.Text = "C&opy to Clipboard"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(291, 6)
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Size = New System.Drawing.Size(294, 26)
        Me.mAddTime.Text = "Add Time Offset"
        Me.mCvVsTime.Name = "mCvVsTime"
        Me.mCvVsTime.Size = New System.Drawing.Size(294, 26)
        Me.mCvVsTime.Text = "Create Cv vs. Time from Open Percent..."
        Me.mCvVsOpenPct.Name = "mCvVsOpenPct"
        Me.mCvVsOpenPct.Size = New System.Drawing.Size(294, 26)
        Me.mCvVsOpenPct.Text = "Create Cv vs. Open Percent..."
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(291, 6)
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(294, 26)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        Me.BTN_ShowFailureGraph_ClosingTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowFailureGraph_ClosingTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowFailureGraph_ClosingTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowFailureGraph_ClosingTransient.Location = New System.Drawing.Point(114, 310)
        Me.BTN_ShowFailureGraph_ClosingTransient.Name = "BTN_ShowFailureGraph_ClosingTransient"
        Me.BTN_ShowFailureGraph_ClosingTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowFailureGraph_ClosingTransient.Size = New System.Drawing.Size(85, 23)
        Me.BTN_ShowFailureGraph_ClosingTransient.TabIndex = 2
        Me.BTN_ShowFailureGraph_ClosingTransient.Text = "Sho&w Graph..."
        Me.BTN_ShowFailureGraph_ClosingTransient.UseVisualStyleBackColor = False
        Me.GRD_FailureTransientData_ClosingTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_FailureTransientData_ClosingTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_FailureTransientData_ClosingTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_FailureTransientData_ClosingTransient.ExtendLastCol = True
        Me.GRD_FailureTransientData_ClosingTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_FailureTransientData_ClosingTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_FailureTransientData_ClosingTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_FailureTransientData_ClosingTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_FailureTransientData_ClosingTransient.Name = "GRD_FailureTransientData_ClosingTransient"
        Me.GRD_FailureTransientData_ClosingTransient.NodeClosedPicture = Nothing
        Me.GRD_FailureTransientData_ClosingTransient.NodeOpenPicture = Nothing
        Me.GRD_FailureTransientData_ClosingTransient.OutlineCol = -1
        Me.GRD_FailureTransientData_ClosingTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.Never
        Me.GRD_FailureTransientData_ClosingTransient.Size = New System.Drawing.Size(263, 302)
        Me.GRD_FailureTransientData_ClosingTransient.StyleInfo = resources.GetString("GRD_FailureTransientData_ClosingTransient.StyleInfo")
        Me.GRD_FailureTransientData_ClosingTransient.TabIndex = 0
        Me.GRD_FailureTransientData_ClosingTransient.TreeColor = System.Drawing.Color.DarkGray
        Me.TAB_FailureTransientData_OpeningTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_FailureTransientData_OpeningTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_FailureTransientData_OpeningTransient.Controls.Add(Me.FRM_FailureTransientTab_OpeningTransient)
        Me.TAB_FailureTransientData_OpeningTransient.Name = "TAB_FailureTransientData_OpeningTransient"
        Me.TAB_FailureTransientData_OpeningTransient.Size = New System.Drawing.Size(275, 339)
        Me.TAB_FailureTransientData_OpeningTransient.TabVisible = True
        Me.TAB_FailureTransientData_OpeningTransient.Text = "Opening T&ransient"
        Me.FRM_FailureTransientTab_OpeningTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FailureTransientTab_OpeningTransient.Controls.Add(Me.BTN_EditFailureTransGrid_OpeningTransient)
        Me.FRM_FailureTransientTab_OpeningTransient.Controls.Add(Me.BTN_ShowFailureGraph_OpeningTransient)
        Me.FRM_FailureTransientTab_OpeningTransient.Controls.Add(Me.GRD_FailureTransientData_OpeningTransient)
        Me.FRM_FailureTransientTab_OpeningTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_FailureTransientTab_OpeningTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_FailureTransientTab_OpeningTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FailureTransientTab_OpeningTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_FailureTransientTab_OpeningTransient.Name = "FRM_FailureTransientTab_OpeningTransient"
        Me.FRM_FailureTransientTab_OpeningTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FailureTransientTab_OpeningTransient.Size = New System.Drawing.Size(275, 339)
        Me.FRM_FailureTransientTab_OpeningTransient.TabIndex = 0
        Me.FRM_FailureTransientTab_OpeningTransient.Text = "Frame1"
        Me.BTN_EditFailureTransGrid_OpeningTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditFailureTransGrid_OpeningTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditFailureTransGrid_OpeningTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditFailureTransGrid_OpeningTransient.Location = New System.Drawing.Point(5, 310)
        Me.BTN_EditFailureTransGrid_OpeningTransient.Name = "BTN_EditFailureTransGrid_OpeningTransient"
        Me.BTN_EditFailureTransGrid_OpeningTransient.Size = New System.Drawing.Size(103, 23)
        Me.BTN_EditFailureTransGrid_OpeningTransient.SplitMenu = Nothing
        Me.BTN_EditFailureTransGrid_OpeningTransient.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditFailureTransGrid_OpeningTransient.TabIndex = 209
        Me.BTN_EditFailureTransGrid_OpeningTransient.Text = "         Edit Table"
        Me.BTN_EditFailureTransGrid_OpeningTransient.UseVisualStyleBackColor = True
        Me.BTN_ShowFailureGraph_OpeningTransient.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowFailureGraph_OpeningTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowFailureGraph_OpeningTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowFailureGraph_OpeningTransient.Location = New System.Drawing.Point(114, 310)
        Me.BTN_ShowFailureGraph_OpeningTransient.Name = "BTN_ShowFailureGraph_OpeningTransient"
        Me.BTN_ShowFailureGraph_OpeningTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowFailureGraph_OpeningTransient.Size = New System.Drawing.Size(85, 23)
        Me.BTN_ShowFailureGraph_OpeningTransient.TabIndex = 2
        Me.BTN_ShowFailureGraph_OpeningTransient.Text = "Show &Graph..."
        Me.BTN_ShowFailureGraph_OpeningTransient.UseVisualStyleBackColor = False
        Me.GRD_FailureTransientData_OpeningTransient.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_FailureTransientData_OpeningTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_FailureTransientData_OpeningTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_FailureTransientData_OpeningTransient.ExtendLastCol = True
        Me.GRD_FailureTransientData_OpeningTransient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_FailureTransientData_OpeningTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_FailureTransientData_OpeningTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_FailureTransientData_OpeningTransient.Location = New System.Drawing.Point(5, 5)
        Me.GRD_FailureTransientData_OpeningTransient.Name = "GRD_FailureTransientData_OpeningTransient"
        Me.GRD_FailureTransientData_OpeningTransient.NodeClosedPicture = Nothing
        Me.GRD_FailureTransientData_OpeningTransient.NodeOpenPicture = Nothing
        Me.GRD_FailureTransientData_OpeningTransient.OutlineCol = -1
        Me.GRD_FailureTransientData_OpeningTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.Never
        Me.GRD_FailureTransientData_OpeningTransient.Size = New System.Drawing.Size(263, 302)
        Me.GRD_FailureTransientData_OpeningTransient.StyleInfo = resources.GetString("GRD_FailureTransientData_OpeningTransient.StyleInfo")
        Me.GRD_FailureTransientData_OpeningTransient.TabIndex = 0
        Me.GRD_FailureTransientData_OpeningTransient.TreeColor = System.Drawing.Color.DarkGray
        'OPT_AbsoluteTransientFailure_Relative
        Me.OPT_AbsoluteTransientFailure_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransientFailure_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransientFailure_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransientFailure_Relative.Location = New System.Drawing.Point(16, 36)
        Me.OPT_AbsoluteTransientFailure_Relative.Name = "OPT_AbsoluteTransientFailure_Relative"
        Me.OPT_AbsoluteTransientFailure_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransientFailure_Relative.Size = New System.Drawing.Size(193, 19)
        Me.OPT_AbsoluteTransientFailure_Relative.TabIndex = 1
        Me.OPT_AbsoluteTransientFailure_Relative.TabStop = True
        Me.OPT_AbsoluteTransientFailure_Relative.Tag = "1"
        Me.OPT_AbsoluteTransientFailure_Relative.Text = "R&elative To Fully Open Value"
        Me.OPT_AbsoluteTransientFailure_Relative.UseVisualStyleBackColor = False
        Me.OPT_AbsoluteTransientFailure_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AbsoluteTransientFailure_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AbsoluteTransientFailure_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AbsoluteTransientFailure_Absolute.Location = New System.Drawing.Point(16, 17)
        Me.OPT_AbsoluteTransientFailure_Absolute.Name = "OPT_AbsoluteTransientFailure_Absolute"
        Me.OPT_AbsoluteTransientFailure_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AbsoluteTransientFailure_Absolute.Size = New System.Drawing.Size(145, 19)
        Me.OPT_AbsoluteTransientFailure_Absolute.TabIndex = 0
        Me.OPT_AbsoluteTransientFailure_Absolute.TabStop = True
        Me.OPT_AbsoluteTransientFailure_Absolute.Tag = "0"
        Me.OPT_AbsoluteTransientFailure_Absolute.Text = "Ab&solute Values"
        Me.OPT_AbsoluteTransientFailure_Absolute.UseVisualStyleBackColor = False
        Me.TAB_Transient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Transient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Transient.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Size = New System.Drawing.Size(749, 450)
        Me.TAB_Transient.TabVisible = True
        Me.TAB_Transient.Text = "&Transient"
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_ControlTransientData)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Event)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_ApplyTransient)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(749, 450)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        Me.FRM_ControlTransientData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ControlTransientData.Controls.Add(Me.FRM_TransientParameter)
        Me.FRM_ControlTransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
        Me.FRM_ControlTransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
        Me.FRM_ControlTransientData.Controls.Add(Me.TAB_ControlTransientData)
        Me.FRM_ControlTransientData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ControlTransientData.Location = New System.Drawing.Point(351, 16)
        Me.FRM_ControlTransientData.Name = "FRM_ControlTransientData"
        Me.FRM_ControlTransientData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ControlTransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ControlTransientData.Size = New System.Drawing.Size(284, 417)
        Me.FRM_ControlTransientData.TabIndex = 2
        Me.FRM_ControlTransientData.TabStop = False
        Me.FRM_ControlTransientData.Text = "Transient Data"
        Me.FRM_TransientParameter.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientParameter.Controls.Add(Me.OPT_TransientParameter_SetPoint)
        Me.FRM_TransientParameter.Controls.Add(Me.OPT_TransientParameter_Cv)
        Me.FRM_TransientParameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientParameter.Location = New System.Drawing.Point(5, 61)
        Me.FRM_TransientParameter.Name = "FRM_TransientParameter"
        Me.FRM_TransientParameter.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TransientParameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientParameter.Size = New System.Drawing.Size(264, 61)
        Me.FRM_TransientParameter.TabIndex = 184
        Me.FRM_TransientParameter.TabStop = False
        Me.FRM_TransientParameter.Text = "Transient Parameter"
        Me.OPT_TransientParameter_SetPoint.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TransientParameter_SetPoint.Checked = True
        Me.OPT_TransientParameter_SetPoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TransientParameter_SetPoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TransientParameter_SetPoint.Location = New System.Drawing.Point(11, 17)
        Me.OPT_TransientParameter_SetPoint.Name = "OPT_TransientParameter_SetPoint"
        Me.OPT_TransientParameter_SetPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TransientParameter_SetPoint.Size = New System.Drawing.Size(129, 19)
        Me.OPT_TransientParameter_SetPoint.TabIndex = 1
        Me.OPT_TransientParameter_SetPoint.TabStop = True
        Me.OPT_TransientParameter_SetPoint.Tag = "1"
        Me.OPT_TransientParameter_SetPoint.Text = "Control Setpoint"
        Me.OPT_TransientParameter_SetPoint.UseVisualStyleBackColor = False
        Me.OPT_TransientParameter_Cv.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TransientParameter_Cv.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TransientParameter_Cv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TransientParameter_Cv.Location = New System.Drawing.Point(11, 37)
        Me.OPT_TransientParameter_Cv.Name = "OPT_TransientParameter_Cv"
        Me.OPT_TransientParameter_Cv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TransientParameter_Cv.Size = New System.Drawing.Size(121, 19)
        Me.OPT_TransientParameter_Cv.TabIndex = 0
        Me.OPT_TransientParameter_Cv.TabStop = True
        Me.OPT_TransientParameter_Cv.Tag = "0"
        Me.OPT_TransientParameter_Cv.Text = "Cv"
        Me.OPT_TransientParameter_Cv.UseVisualStyleBackColor = False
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
        Me.TAB_ControlTransientData.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_ControlTransientData.Controls.Add(Me.TAB_ControlTransientData_FirstTransient)
        Me.TAB_ControlTransientData.Controls.Add(Me.TAB_ControlTransientData_SecondTransient)
        Me.TAB_ControlTransientData.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.TAB_ControlTransientData.ImageList = Nothing
        Me.TAB_ControlTransientData.Location = New System.Drawing.Point(13, 129)
        Me.TAB_ControlTransientData.Name = "TAB_ControlTransientData"
        Me.TAB_ControlTransientData.SelectedIndex = 0
        Me.TAB_ControlTransientData.SelectedTab = Me.TAB_ControlTransientData_FirstTransient
        Me.TAB_ControlTransientData.SelectedTabPage = Me.TAB_ControlTransientData_FirstTransient
        Me.TAB_ControlTransientData.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
        Me.TAB_ControlTransientData.ShowTabs = True
        Me.TAB_ControlTransientData.Size = New System.Drawing.Size(256, 285)
        Me.TAB_ControlTransientData.TabIndex = 183
        Me.TAB_ControlTransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_ControlTransientData_FirstTransient, Me.TAB_ControlTransientData_SecondTransient})
        Me.TAB_ControlTransientData.TabsSpacing = 0
        Me.TAB_ControlTransientData_FirstTransient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ControlTransientData_FirstTransient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ControlTransientData_FirstTransient.Controls.Add(Me.FRM_ControlTransientTab_FirstTransient)
        Me.TAB_ControlTransientData_FirstTransient.Name = "TAB_ControlTransientData_FirstTransient"
        Me.TAB_ControlTransientData_FirstTransient.Size = New System.Drawing.Size(254, 260)
        Me.TAB_ControlTransientData_FirstTransient.TabVisible = True
        Me.TAB_ControlTransientData_FirstTransient.Text = "&First Transient"
        Me.FRM_ControlTransientTab_FirstTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ControlTransientTab_FirstTransient.Controls.Add(Me.BTN_EditControlTransGrid_FirstTransient)
        Me.FRM_ControlTransientTab_FirstTransient.Controls.Add(Me.CHK_RepeatControlTransient_FirstTransient)
        Me.FRM_ControlTransientTab_FirstTransient.Controls.Add(Me.BTN_ShowControlGraph_FirstTransient)
        Me.FRM_ControlTransientTab_FirstTransient.Controls.Add(Me.GRD_ControlTransientData_FirstTransient)
        Me.FRM_ControlTransientTab_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_ControlTransientTab_FirstTransient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_ControlTransientTab_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ControlTransientTab_FirstTransient.Location = New System.Drawing.Point(0, 0)
        Me.FRM_ControlTransientTab_FirstTransient.Name = "FRM_ControlTransientTab_FirstTransient"
        Me.FRM_ControlTransientTab_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ControlTransientTab_FirstTransient.Size = New System.Drawing.Size(254, 260)
        Me.FRM_ControlTransientTab_FirstTransient.TabIndex = 0
        Me.FRM_ControlTransientTab_FirstTransient.Text = "Frame1"
        Me.BTN_EditControlTransGrid_FirstTransient.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditControlTransGrid_FirstTransient.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditControlTransGrid_FirstTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditControlTransGrid_FirstTransient.Location = New System.Drawing.Point(5, 208)
    End Sub

#End Region
End Class
