<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_AdvancedControlsUC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_AdvancedControlsUC))
        Me.BTN_AdvUserDefault = New System.Windows.Forms.Button()
        Me.LBL_NumericalInfo = New System.Windows.Forms.Label()
        Me.BTN_AdvSetAsDefault = New System.Windows.Forms.Button()
        Me.LBL_Description = New System.Windows.Forms.Label()
        Me.LBL_AdvParams = New System.Windows.Forms.Label()
        Me.BTN_AdvDefaults = New System.Windows.Forms.Button()
        Me.GRD_AdvancedParams = New CodeBase.RENVEVIAGrid()
        CType(Me.GRD_AdvancedParams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_AdvUserDefault
        '
        Me.BTN_AdvUserDefault.AutoSize = True
        Me.BTN_AdvUserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AdvUserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AdvUserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AdvUserDefault.Location = New System.Drawing.Point(390, 54)
        Me.BTN_AdvUserDefault.Name = "BTN_AdvUserDefault"
        Me.BTN_AdvUserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AdvUserDefault.Size = New System.Drawing.Size(100, 23)
        Me.BTN_AdvUserDefault.TabIndex = 11
        Me.BTN_AdvUserDefault.Text = "&User Default"
        Me.BTN_AdvUserDefault.UseVisualStyleBackColor = False
        '
        'LBL_NumericalInfo
        '
        Me.LBL_NumericalInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_NumericalInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumericalInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_NumericalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumericalInfo.ForeColor = System.Drawing.Color.Red
        Me.LBL_NumericalInfo.Location = New System.Drawing.Point(12, 204)
        Me.LBL_NumericalInfo.Name = "LBL_NumericalInfo"
        Me.LBL_NumericalInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumericalInfo.Size = New System.Drawing.Size(482, 48)
        Me.LBL_NumericalInfo.TabIndex = 14
        Me.LBL_NumericalInfo.Text = resources.GetString("LBL_NumericalInfo.Text")
        '
        'BTN_AdvSetAsDefault
        '
        Me.BTN_AdvSetAsDefault.AutoSize = True
        Me.BTN_AdvSetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AdvSetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AdvSetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AdvSetAsDefault.Location = New System.Drawing.Point(390, 83)
        Me.BTN_AdvSetAsDefault.Name = "BTN_AdvSetAsDefault"
        Me.BTN_AdvSetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AdvSetAsDefault.Size = New System.Drawing.Size(100, 23)
        Me.BTN_AdvSetAsDefault.TabIndex = 12
        Me.BTN_AdvSetAsDefault.Text = "&Set as Default"
        Me.BTN_AdvSetAsDefault.UseVisualStyleBackColor = False
        '
        'LBL_Description
        '
        Me.LBL_Description.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_Description.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Description.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Description.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Description.Location = New System.Drawing.Point(9, 173)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Description.Size = New System.Drawing.Size(481, 31)
        Me.LBL_Description.TabIndex = 13
        Me.LBL_Description.Text = "Description:"
        '
        'LBL_AdvParams
        '
        Me.LBL_AdvParams.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AdvParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AdvParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AdvParams.Location = New System.Drawing.Point(9, 6)
        Me.LBL_AdvParams.Name = "LBL_AdvParams"
        Me.LBL_AdvParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AdvParams.Size = New System.Drawing.Size(223, 19)
        Me.LBL_AdvParams.TabIndex = 9
        Me.LBL_AdvParams.Text = "Advanced Parameter Settings:"
        '
        'BTN_AdvDefaults
        '
        Me.BTN_AdvDefaults.AutoSize = True
        Me.BTN_AdvDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AdvDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AdvDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AdvDefaults.Location = New System.Drawing.Point(390, 25)
        Me.BTN_AdvDefaults.Name = "BTN_AdvDefaults"
        Me.BTN_AdvDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AdvDefaults.Size = New System.Drawing.Size(100, 23)
        Me.BTN_AdvDefaults.TabIndex = 10
        Me.BTN_AdvDefaults.Text = "Load &Defaults"
        Me.BTN_AdvDefaults.UseVisualStyleBackColor = False
        '
        'GRD_AdvancedParams
        '
        Me.GRD_AdvancedParams.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GRD_AdvancedParams.Cols = 3
        Me.GRD_AdvancedParams.ColumnInfo = "3,0,0,0,0,100,Columns:"
        Me.GRD_AdvancedParams.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_AdvancedParams.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_AdvancedParams.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortShow
        Me.GRD_AdvancedParams.FixedCols = 0
        Me.GRD_AdvancedParams.FixedRows = 0
        Me.GRD_AdvancedParams.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_AdvancedParams.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_AdvancedParams.GridCollapsed = True
        Me.GRD_AdvancedParams.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_AdvancedParams.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_AdvancedParams.Location = New System.Drawing.Point(12, 25)
        Me.GRD_AdvancedParams.MouseDownCol = 0
        Me.GRD_AdvancedParams.MouseDownRow = 0
        Me.GRD_AdvancedParams.Name = "GRD_AdvancedParams"
        Me.GRD_AdvancedParams.NodeClosedPicture = Nothing
        Me.GRD_AdvancedParams.NodeOpenPicture = Nothing
        Me.GRD_AdvancedParams.OutlineCol = -1
        Me.GRD_AdvancedParams.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Never
        Me.GRD_AdvancedParams.Size = New System.Drawing.Size(365, 145)
        Me.GRD_AdvancedParams.StyleInfo = resources.GetString("GRD_AdvancedParams.StyleInfo")
        Me.GRD_AdvancedParams.TabIndex = 15
        Me.GRD_AdvancedParams.TreeColor = System.Drawing.Color.DarkGray
        '
        'AS_AdvancedControlsUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BTN_AdvUserDefault)
        Me.Controls.Add(Me.LBL_NumericalInfo)
        Me.Controls.Add(Me.BTN_AdvSetAsDefault)
        Me.Controls.Add(Me.LBL_Description)
        Me.Controls.Add(Me.LBL_AdvParams)
        Me.Controls.Add(Me.BTN_AdvDefaults)
        Me.Controls.Add(Me.GRD_AdvancedParams)
        Me.MinimumSize = New System.Drawing.Size(510, 260)
        Me.Name = "AS_AdvancedControlsUC"
        Me.Size = New System.Drawing.Size(510, 260)
        CType(Me.GRD_AdvancedParams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents BTN_AdvUserDefault As Button
    Public WithEvents LBL_NumericalInfo As Label
    Public WithEvents BTN_AdvSetAsDefault As Button
    Public WithEvents GRD_AdvancedParams As RENVEVIAGrid
    Public WithEvents LBL_Description As Label
    Public WithEvents LBL_AdvParams As Label
    Public WithEvents BTN_AdvDefaults As Button
End Class
