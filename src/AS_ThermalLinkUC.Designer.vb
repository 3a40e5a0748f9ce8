<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_ThermalLinkUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_ThermalLinkUC))
        Me.TXT_HeatRateTolerance = New System.Windows.Forms.TextBox
        Me.LBL_HeatRateTolerance = New System.Windows.Forms.Label
        Me.BTN_DeleteAllLinks = New System.Windows.Forms.Button
        Me.BTN_NewLink = New System.Windows.Forms.Button
        Me.BTN_DeleteLink = New System.Windows.Forms.Button
        Me.FRM_ThermalLinkStatus = New System.Windows.Forms.GroupBox
        Me.OPT_On = New System.Windows.Forms.RadioButton
        Me.OPT_Mode_Ignore = New System.Windows.Forms.RadioButton
        Me.TT_WhyUndefined = New System.Windows.Forms.ToolTip(Me.components)
        Me.GRD_Links = New RENVEVIAGrid
        Me.LBL_CouldNotConnectToArrow = New System.Windows.Forms.Label
        Me.LBL_HeatRateImbalanceInfo = New System.Windows.Forms.Label
        Me.LBL_DirectUserToFathomUC = New System.Windows.Forms.Label
        Me.FRM_ThermalLinkStatus.SuspendLayout()
        CType(Me.GRD_Links, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TXT_HeatRateTolerance
        '
        Me.TXT_HeatRateTolerance.AcceptsReturn = True
        Me.TXT_HeatRateTolerance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TXT_HeatRateTolerance.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_HeatRateTolerance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_HeatRateTolerance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_HeatRateTolerance.Location = New System.Drawing.Point(253, 315)
        Me.TXT_HeatRateTolerance.MaxLength = 0
        Me.TXT_HeatRateTolerance.Name = "TXT_HeatRateTolerance"
        Me.TXT_HeatRateTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_HeatRateTolerance.Size = New System.Drawing.Size(63, 20)
        Me.TXT_HeatRateTolerance.TabIndex = 167
        '
        'LBL_HeatRateTolerance
        '
        Me.LBL_HeatRateTolerance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_HeatRateTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_HeatRateTolerance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatRateTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatRateTolerance.Location = New System.Drawing.Point(16, 318)
        Me.LBL_HeatRateTolerance.Name = "LBL_HeatRateTolerance"
        Me.LBL_HeatRateTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatRateTolerance.Size = New System.Drawing.Size(231, 17)
        Me.LBL_HeatRateTolerance.TabIndex = 166
        Me.LBL_HeatRateTolerance.Text = "Max Allowable Relative Heat Rate Imbalance:"
        '
        'BTN_DeleteAllLinks
        '
        Me.BTN_DeleteAllLinks.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteAllLinks.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteAllLinks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteAllLinks.Image = CType(resources.GetObject("BTN_DeleteAllLinks.Image"), System.Drawing.Image)
        Me.BTN_DeleteAllLinks.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteAllLinks.Location = New System.Drawing.Point(227, 56)
        Me.BTN_DeleteAllLinks.Name = "BTN_DeleteAllLinks"
        Me.BTN_DeleteAllLinks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteAllLinks.Size = New System.Drawing.Size(108, 36)
        Me.BTN_DeleteAllLinks.TabIndex = 162
        Me.BTN_DeleteAllLinks.Text = "Delete All Links"
        Me.BTN_DeleteAllLinks.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteAllLinks.UseVisualStyleBackColor = False
        '
        'BTN_NewLink
        '
        Me.BTN_NewLink.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_NewLink.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NewLink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NewLink.Image = CType(resources.GetObject("BTN_NewLink.Image"), System.Drawing.Image)
        Me.BTN_NewLink.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_NewLink.Location = New System.Drawing.Point(16, 56)
        Me.BTN_NewLink.Name = "BTN_NewLink"
        Me.BTN_NewLink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NewLink.Size = New System.Drawing.Size(99, 36)
        Me.BTN_NewLink.TabIndex = 160
        Me.BTN_NewLink.Text = "New Link"
        Me.BTN_NewLink.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_NewLink.UseVisualStyleBackColor = False
        '
        'BTN_DeleteLink
        '
        Me.BTN_DeleteLink.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteLink.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteLink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteLink.Image = CType(resources.GetObject("BTN_DeleteLink.Image"), System.Drawing.Image)
        Me.BTN_DeleteLink.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteLink.Location = New System.Drawing.Point(122, 56)
        Me.BTN_DeleteLink.Name = "BTN_DeleteLink"
        Me.BTN_DeleteLink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteLink.Size = New System.Drawing.Size(99, 36)
        Me.BTN_DeleteLink.TabIndex = 161
        Me.BTN_DeleteLink.Text = "Delete Link"
        Me.BTN_DeleteLink.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteLink.UseVisualStyleBackColor = False
        '
        'FRM_ThermalLinkStatus
        '
        Me.FRM_ThermalLinkStatus.Controls.Add(Me.OPT_On)
        Me.FRM_ThermalLinkStatus.Controls.Add(Me.OPT_Mode_Ignore)
        Me.FRM_ThermalLinkStatus.Location = New System.Drawing.Point(19, 15)
        Me.FRM_ThermalLinkStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.FRM_ThermalLinkStatus.Name = "FRM_ThermalLinkStatus"
        Me.FRM_ThermalLinkStatus.Padding = New System.Windows.Forms.Padding(2)
        Me.FRM_ThermalLinkStatus.Size = New System.Drawing.Size(184, 37)
        Me.FRM_ThermalLinkStatus.TabIndex = 171
        Me.FRM_ThermalLinkStatus.TabStop = False
        Me.FRM_ThermalLinkStatus.Text = "Thermal Link Status"
        '
        'OPT_On
        '
        Me.OPT_On.AutoSize = True
        Me.OPT_On.Location = New System.Drawing.Point(66, 15)
        Me.OPT_On.Margin = New System.Windows.Forms.Padding(2)
        Me.OPT_On.Name = "OPT_On"
        Me.OPT_On.Size = New System.Drawing.Size(114, 17)
        Me.OPT_On.TabIndex = 23
        Me.OPT_On.Text = "Run Thermal Links"
        Me.OPT_On.UseVisualStyleBackColor = True
        '
        'OPT_Mode_Ignore
        '
        Me.OPT_Mode_Ignore.AutoSize = True
        Me.OPT_Mode_Ignore.Checked = True
        Me.OPT_Mode_Ignore.Location = New System.Drawing.Point(10, 15)
        Me.OPT_Mode_Ignore.Margin = New System.Windows.Forms.Padding(2)
        Me.OPT_Mode_Ignore.Name = "OPT_Mode_Ignore"
        Me.OPT_Mode_Ignore.Size = New System.Drawing.Size(55, 17)
        Me.OPT_Mode_Ignore.TabIndex = 0
        Me.OPT_Mode_Ignore.TabStop = True
        Me.OPT_Mode_Ignore.Text = "Ignore"
        Me.OPT_Mode_Ignore.UseVisualStyleBackColor = True
        '
        'GRD_Links
        '
        Me.GRD_Links.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GRD_Links.Cols = 3
        Me.GRD_Links.ColumnInfo = resources.GetString("GRD_Links.ColumnInfo")
        Me.GRD_Links.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_Links.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Links.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortShow
        Me.GRD_Links.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GRD_Links.GridCollapsed = True
        Me.GRD_Links.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Links.Location = New System.Drawing.Point(19, 97)
        Me.GRD_Links.Margin = New System.Windows.Forms.Padding(0)
        Me.GRD_Links.MinimumSize = New System.Drawing.Size(500, 200)
        Me.GRD_Links.MouseDownCol = 0
        Me.GRD_Links.MouseDownRow = 0
        Me.GRD_Links.Name = "GRD_Links"
        Me.GRD_Links.NodeClosedPicture = Nothing
        Me.GRD_Links.NodeOpenPicture = Nothing
        Me.GRD_Links.OutlineCol = -1
        Me.GRD_Links.Rows = 1
        Me.GRD_Links.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Links.Size = New System.Drawing.Size(616, 203)
        Me.GRD_Links.StyleInfo = resources.GetString("GRD_Links.StyleInfo")
        Me.GRD_Links.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.GRD_Links.TabIndex = 168
        Me.GRD_Links.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_CouldNotConnectToArrow
        '
        Me.LBL_CouldNotConnectToArrow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_CouldNotConnectToArrow.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CouldNotConnectToArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CouldNotConnectToArrow.ForeColor = System.Drawing.Color.Red
        Me.LBL_CouldNotConnectToArrow.Location = New System.Drawing.Point(16, 344)
        Me.LBL_CouldNotConnectToArrow.Name = "LBL_CouldNotConnectToArrow"
        Me.LBL_CouldNotConnectToArrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CouldNotConnectToArrow.Size = New System.Drawing.Size(319, 48)
        Me.LBL_CouldNotConnectToArrow.TabIndex = 172
        Me.LBL_CouldNotConnectToArrow.Text = "Could not connect to Arrow. Make sure Arrow's Thermal Linking is activated and Ar" & _
            "row is open. Then reopen Fathom's Analysis Setup. "
        Me.LBL_CouldNotConnectToArrow.Visible = False
        '
        'LBL_HeatRateImbalanceInfo
        '
        Me.LBL_HeatRateImbalanceInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_HeatRateImbalanceInfo.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_HeatRateImbalanceInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatRateImbalanceInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_HeatRateImbalanceInfo.Location = New System.Drawing.Point(322, 311)
        Me.LBL_HeatRateImbalanceInfo.Name = "LBL_HeatRateImbalanceInfo"
        Me.LBL_HeatRateImbalanceInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatRateImbalanceInfo.Size = New System.Drawing.Size(284, 29)
        Me.LBL_HeatRateImbalanceInfo.TabIndex = 173
        Me.LBL_HeatRateImbalanceInfo.Text = "Maximum allowable relative difference in heat rates (difference / Arrow heat rate" & _
            ") in all links for convergence."
        '
        'LBL_DirectUserToFathomUC
        '
        Me.LBL_DirectUserToFathomUC.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DirectUserToFathomUC.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DirectUserToFathomUC.ForeColor = System.Drawing.Color.Blue
        Me.LBL_DirectUserToFathomUC.Location = New System.Drawing.Point(341, 56)
        Me.LBL_DirectUserToFathomUC.Name = "LBL_DirectUserToFathomUC"
        Me.LBL_DirectUserToFathomUC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DirectUserToFathomUC.Size = New System.Drawing.Size(290, 48)
        Me.LBL_DirectUserToFathomUC.TabIndex = 174
        Me.LBL_DirectUserToFathomUC.Text = "Thermal Links between Fathom and Arrow heat Exchangers are defined in Fathom's Th" & _
            "ermal Link panel."
        Me.LBL_DirectUserToFathomUC.Visible = False
        '
        'AS_ThermalLinkUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GRD_Links)
        Me.Controls.Add(Me.LBL_DirectUserToFathomUC)
        Me.Controls.Add(Me.LBL_HeatRateImbalanceInfo)
        Me.Controls.Add(Me.LBL_CouldNotConnectToArrow)
        Me.Controls.Add(Me.FRM_ThermalLinkStatus)
        Me.Controls.Add(Me.TXT_HeatRateTolerance)
        Me.Controls.Add(Me.LBL_HeatRateTolerance)
        Me.Controls.Add(Me.BTN_DeleteAllLinks)
        Me.Controls.Add(Me.BTN_NewLink)
        Me.Controls.Add(Me.BTN_DeleteLink)
        Me.MinimumSize = New System.Drawing.Size(650, 480)
        Me.Name = "AS_ThermalLinkUC"
        Me.Size = New System.Drawing.Size(650, 480)
        Me.FRM_ThermalLinkStatus.ResumeLayout(False)
        Me.FRM_ThermalLinkStatus.PerformLayout()
        CType(Me.GRD_Links, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents GRD_Links As RENVEVIAGrid = New RENVEVIAGrid()
    Public WithEvents TXT_HeatRateTolerance As System.Windows.Forms.TextBox
    Public WithEvents LBL_HeatRateTolerance As System.Windows.Forms.Label
    Public WithEvents BTN_DeleteAllLinks As System.Windows.Forms.Button
    Public WithEvents BTN_NewLink As System.Windows.Forms.Button
    Public WithEvents BTN_DeleteLink As System.Windows.Forms.Button
    Friend WithEvents FRM_ThermalLinkStatus As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_On As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Mode_Ignore As System.Windows.Forms.RadioButton
    Public WithEvents TT_WhyUndefined As System.Windows.Forms.ToolTip
    Public WithEvents LBL_CouldNotConnectToArrow As System.Windows.Forms.Label
    Public WithEvents LBL_HeatRateImbalanceInfo As System.Windows.Forms.Label
    Public WithEvents LBL_DirectUserToFathomUC As System.Windows.Forms.Label
End Class
