<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScenarioCompareView_UC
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScenarioCompareView_UC))
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PNL_ShowWhenNoDiff = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TOG_ShowObject = New DevExpress.XtraEditors.ToggleSwitch()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PNL_ShowDiff = New System.Windows.Forms.Panel()
        Me.LBL_Hide_Params = New System.Windows.Forms.Label()
        Me.LBL_Show_Params = New System.Windows.Forms.Label()
        Me.TOG_ShowCongruent = New DevExpress.XtraEditors.ToggleSwitch()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BTN_ContractAll = New System.Windows.Forms.Button()
        Me.BTN_ExpandAll = New System.Windows.Forms.Button()
        Me.LBL_VisibilityInfo = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TT_Info = New System.Windows.Forms.ToolTip(Me.components)
        Me.MNU_ViewOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRD_AncestralData = New CodeBase.RENVEVIAGrid()
        Me.Panel1.SuspendLayout()
        Me.PNL_ShowWhenNoDiff.SuspendLayout()
        CType(Me.TOG_ShowObject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ShowDiff.SuspendLayout()
        CType(Me.TOG_ShowCongruent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MNU_ViewOptions.SuspendLayout()
        CType(Me.GRD_AncestralData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackgroundWorker1
        '
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PNL_ShowWhenNoDiff)
        Me.Panel1.Controls.Add(Me.PNL_ShowDiff)
        Me.Panel1.Controls.Add(Me.BTN_ContractAll)
        Me.Panel1.Controls.Add(Me.BTN_ExpandAll)
        Me.Panel1.Controls.Add(Me.LBL_VisibilityInfo)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 251)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(477, 2)
        Me.Panel1.TabIndex = 1
        '
        'PNL_ShowWhenNoDiff
        '
        Me.PNL_ShowWhenNoDiff.BackColor = System.Drawing.SystemColors.Control
        Me.PNL_ShowWhenNoDiff.Controls.Add(Me.Label3)
        Me.PNL_ShowWhenNoDiff.Controls.Add(Me.Label4)
        Me.PNL_ShowWhenNoDiff.Controls.Add(Me.TOG_ShowObject)
        Me.PNL_ShowWhenNoDiff.Controls.Add(Me.Label5)
        Me.PNL_ShowWhenNoDiff.Location = New System.Drawing.Point(628, 6)
        Me.PNL_ShowWhenNoDiff.Name = "PNL_ShowWhenNoDiff"
        Me.PNL_ShowWhenNoDiff.Size = New System.Drawing.Size(150, 35)
        Me.PNL_ShowWhenNoDiff.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Differences"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(125, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "All"
        '
        'TOG_ShowObject
        '
        Me.TOG_ShowObject.Location = New System.Drawing.Point(62, 16)
        Me.TOG_ShowObject.Name = "TOG_ShowObject"
        Me.TOG_ShowObject.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.TOG_ShowObject.Properties.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.TOG_ShowObject.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TOG_ShowObject.Properties.Appearance.Options.UseBackColor = True
        Me.TOG_ShowObject.Properties.Appearance.Options.UseForeColor = True
        Me.TOG_ShowObject.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TOG_ShowObject.Properties.LookAndFeel.SkinMaskColor = System.Drawing.SystemColors.ControlLight
        Me.TOG_ShowObject.Properties.LookAndFeel.SkinMaskColor2 = System.Drawing.Color.Black
        Me.TOG_ShowObject.Properties.LookAndFeel.SkinName = "The Bezier"
        Me.TOG_ShowObject.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TOG_ShowObject.Properties.OffText = "Hide"
        Me.TOG_ShowObject.Properties.OnText = "Show"
        Me.TOG_ShowObject.Size = New System.Drawing.Size(58, 20)
        Me.TOG_ShowObject.TabIndex = 20
        Me.TT_Info.SetToolTip(Me.TOG_ShowObject, "Controls whether 'No Differences' rows are shown")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(74, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Show"
        '
        'PNL_ShowDiff
        '
        Me.PNL_ShowDiff.BackColor = System.Drawing.SystemColors.Control
        Me.PNL_ShowDiff.Controls.Add(Me.LBL_Hide_Params)
        Me.PNL_ShowDiff.Controls.Add(Me.LBL_Show_Params)
        Me.PNL_ShowDiff.Controls.Add(Me.TOG_ShowCongruent)
        Me.PNL_ShowDiff.Controls.Add(Me.Label1)
        Me.PNL_ShowDiff.Location = New System.Drawing.Point(472, 6)
        Me.PNL_ShowDiff.Name = "PNL_ShowDiff"
        Me.PNL_ShowDiff.Size = New System.Drawing.Size(150, 35)
        Me.PNL_ShowDiff.TabIndex = 24
        '
        'LBL_Hide_Params
        '
        Me.LBL_Hide_Params.AutoSize = True
        Me.LBL_Hide_Params.Location = New System.Drawing.Point(0, 19)
        Me.LBL_Hide_Params.Name = "LBL_Hide_Params"
        Me.LBL_Hide_Params.Size = New System.Drawing.Size(61, 13)
        Me.LBL_Hide_Params.TabIndex = 26
        Me.LBL_Hide_Params.Text = "Differences"
        '
        'LBL_Show_Params
        '
        Me.LBL_Show_Params.AutoSize = True
        Me.LBL_Show_Params.Location = New System.Drawing.Point(125, 20)
        Me.LBL_Show_Params.Name = "LBL_Show_Params"
        Me.LBL_Show_Params.Size = New System.Drawing.Size(18, 13)
        Me.LBL_Show_Params.TabIndex = 27
        Me.LBL_Show_Params.Text = "All"
        '
        'TOG_ShowCongruent
        '
        Me.TOG_ShowCongruent.Location = New System.Drawing.Point(62, 16)
        Me.TOG_ShowCongruent.Name = "TOG_ShowCongruent"
        Me.TOG_ShowCongruent.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.TOG_ShowCongruent.Properties.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.TOG_ShowCongruent.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TOG_ShowCongruent.Properties.Appearance.Options.UseBackColor = True
        Me.TOG_ShowCongruent.Properties.Appearance.Options.UseForeColor = True
        Me.TOG_ShowCongruent.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TOG_ShowCongruent.Properties.LookAndFeel.SkinMaskColor = System.Drawing.SystemColors.ControlLight
        Me.TOG_ShowCongruent.Properties.LookAndFeel.SkinMaskColor2 = System.Drawing.Color.Black
        Me.TOG_ShowCongruent.Properties.LookAndFeel.SkinName = "The Bezier"
        Me.TOG_ShowCongruent.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TOG_ShowCongruent.Properties.OffText = "Hide"
        Me.TOG_ShowCongruent.Properties.OnText = "Show"
        Me.TOG_ShowCongruent.Size = New System.Drawing.Size(58, 20)
        Me.TOG_ShowCongruent.TabIndex = 20
        Me.TT_Info.SetToolTip(Me.TOG_ShowCongruent, "Controls whether congruent parameter rows are shown")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(74, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Show"
        '
        'BTN_ContractAll
        '
        Me.BTN_ContractAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_ContractAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ContractAll.Image = CType(resources.GetObject("BTN_ContractAll.Image"), System.Drawing.Image)
        Me.BTN_ContractAll.Location = New System.Drawing.Point(447, -28)
        Me.BTN_ContractAll.Name = "BTN_ContractAll"
        Me.BTN_ContractAll.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ContractAll.TabIndex = 16
        Me.TT_Info.SetToolTip(Me.BTN_ContractAll, "Collapse all groups.")
        Me.BTN_ContractAll.UseVisualStyleBackColor = False
        '
        'BTN_ExpandAll
        '
        Me.BTN_ExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_ExpandAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ExpandAll.Image = CType(resources.GetObject("BTN_ExpandAll.Image"), System.Drawing.Image)
        Me.BTN_ExpandAll.Location = New System.Drawing.Point(421, -28)
        Me.BTN_ExpandAll.Name = "BTN_ExpandAll"
        Me.BTN_ExpandAll.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ExpandAll.TabIndex = 15
        Me.TT_Info.SetToolTip(Me.BTN_ExpandAll, "Expand all groups.")
        Me.BTN_ExpandAll.UseVisualStyleBackColor = False
        '
        'LBL_VisibilityInfo
        '
        Me.LBL_VisibilityInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_VisibilityInfo.Location = New System.Drawing.Point(3, 6)
        Me.LBL_VisibilityInfo.Name = "LBL_VisibilityInfo"
        Me.LBL_VisibilityInfo.Size = New System.Drawing.Size(1099, 26)
        Me.LBL_VisibilityInfo.TabIndex = 14
        Me.LBL_VisibilityInfo.Text = "Visibility Mode Info" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Line 2"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel4.Location = New System.Drawing.Point(-3, -18)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(538, 2)
        Me.Panel4.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel3.Location = New System.Drawing.Point(0, 17)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(538, 2)
        Me.Panel3.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GRD_AncestralData)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(477, 38)
        Me.Panel2.TabIndex = 2
        '
        'MNU_ViewOptions
        '
        Me.MNU_ViewOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewDetailsToolStripMenuItem})
        Me.MNU_ViewOptions.Name = "MNU_ViewOptions"
        Me.MNU_ViewOptions.Size = New System.Drawing.Size(138, 26)
        '
        'ViewDetailsToolStripMenuItem
        '
        Me.ViewDetailsToolStripMenuItem.Name = "ViewDetailsToolStripMenuItem"
        Me.ViewDetailsToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.ViewDetailsToolStripMenuItem.Text = "View Details"
        '
        'GRD_AncestralData
        '
        Me.GRD_AncestralData.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_AncestralData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_AncestralData.FixedRows = 0
        Me.GRD_AncestralData.GridCollapsed = True
        Me.GRD_AncestralData.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_AncestralData.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_AncestralData.Location = New System.Drawing.Point(0, 0)
        Me.GRD_AncestralData.MouseDownCol = 0
        Me.GRD_AncestralData.MouseDownRow = 0
        Me.GRD_AncestralData.Name = "GRD_AncestralData"
        Me.GRD_AncestralData.NodeClosedPicture = Nothing
        Me.GRD_AncestralData.NodeOpenPicture = Nothing
        Me.GRD_AncestralData.OutlineCol = -1
        Me.GRD_AncestralData.Rows = 1
        Me.GRD_AncestralData.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.UseExtendedSymbols
        Me.GRD_AncestralData.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_AncestralData.Size = New System.Drawing.Size(477, 38)
        Me.GRD_AncestralData.TabIndex = 0
        Me.GRD_AncestralData.TreeColor = System.Drawing.Color.DarkGray
        '
        'ScenarioCompareView_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ScenarioCompareView_UC"
        Me.Size = New System.Drawing.Size(477, 253)
        Me.Panel1.ResumeLayout(False)
        Me.PNL_ShowWhenNoDiff.ResumeLayout(False)
        Me.PNL_ShowWhenNoDiff.PerformLayout()
        CType(Me.TOG_ShowObject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ShowDiff.ResumeLayout(False)
        Me.PNL_ShowDiff.PerformLayout()
        CType(Me.TOG_ShowCongruent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.MNU_ViewOptions.ResumeLayout(False)
        CType(Me.GRD_AncestralData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GRD_AncestralData As CodeBase.RENVEVIAGrid
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LBL_VisibilityInfo As System.Windows.Forms.Label
    Friend WithEvents BTN_ContractAll As System.Windows.Forms.Button
    Friend WithEvents BTN_ExpandAll As System.Windows.Forms.Button
    Friend WithEvents TT_Info As System.Windows.Forms.ToolTip
    Friend WithEvents MNU_ViewOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PNL_ShowDiff As System.Windows.Forms.Panel
    Friend WithEvents LBL_Hide_Params As System.Windows.Forms.Label
    Friend WithEvents LBL_Show_Params As System.Windows.Forms.Label
    Friend WithEvents TOG_ShowCongruent As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PNL_ShowWhenNoDiff As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TOG_ShowObject As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
