<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JoinPipes_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.BTN_Select_Special = New System.Windows.Forms.Button()
        Me.BTN_Select_All = New System.Windows.Forms.Button()
        Me.BTN_Select_None = New System.Windows.Forms.Button()
        Me.BTN_Select_Invert = New System.Windows.Forms.Button()
        Me.BTN_Select_Workspace = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.CHK_ShowCannotJoin = New System.Windows.Forms.CheckBox()
        Me.LBL_CountCombinable = New System.Windows.Forms.Label()
        Me.CHK_ShowCanJoinWithDataLoss = New System.Windows.Forms.CheckBox()
        Me.CHK_ShowOnlyWkspSelected = New System.Windows.Forms.CheckBox()
        Me.BTN_DeselectDataLossJcts = New System.Windows.Forms.Button()
        Me.LBL_Progress = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.DataSetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LBL_CountNotShown = New System.Windows.Forms.Label()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_Select_Special
        '
        Me.BTN_Select_Special.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Special.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Special.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Special.Location = New System.Drawing.Point(210, 330)
        Me.BTN_Select_Special.Name = "BTN_Select_Special"
        Me.BTN_Select_Special.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Special.Size = New System.Drawing.Size(62, 22)
        Me.BTN_Select_Special.TabIndex = 9
        Me.BTN_Select_Special.Text = "Spe&cial..."
        Me.BTN_Select_Special.UseVisualStyleBackColor = False
        '
        'BTN_Select_All
        '
        Me.BTN_Select_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_All.Location = New System.Drawing.Point(8, 330)
        Me.BTN_Select_All.Name = "BTN_Select_All"
        Me.BTN_Select_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_All.Size = New System.Drawing.Size(41, 22)
        Me.BTN_Select_All.TabIndex = 5
        Me.BTN_Select_All.Text = "All"
        Me.BTN_Select_All.UseVisualStyleBackColor = False
        '
        'BTN_Select_None
        '
        Me.BTN_Select_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_None.Location = New System.Drawing.Point(48, 330)
        Me.BTN_Select_None.Name = "BTN_Select_None"
        Me.BTN_Select_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_None.Size = New System.Drawing.Size(41, 22)
        Me.BTN_Select_None.TabIndex = 6
        Me.BTN_Select_None.Text = "&None"
        Me.BTN_Select_None.UseVisualStyleBackColor = False
        '
        'BTN_Select_Invert
        '
        Me.BTN_Select_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Invert.Location = New System.Drawing.Point(88, 330)
        Me.BTN_Select_Invert.Name = "BTN_Select_Invert"
        Me.BTN_Select_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Invert.Size = New System.Drawing.Size(48, 22)
        Me.BTN_Select_Invert.TabIndex = 7
        Me.BTN_Select_Invert.Text = "Invert"
        Me.BTN_Select_Invert.UseVisualStyleBackColor = False
        '
        'BTN_Select_Workspace
        '
        Me.BTN_Select_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Workspace.Location = New System.Drawing.Point(135, 330)
        Me.BTN_Select_Workspace.Name = "BTN_Select_Workspace"
        Me.BTN_Select_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Workspace.Size = New System.Drawing.Size(76, 22)
        Me.BTN_Select_Workspace.TabIndex = 8
        Me.BTN_Select_Workspace.Text = "Wor&kspace"
        Me.BTN_Select_Workspace.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(583, 427)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 24
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(687, 427)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(88, 27)
        Me.BTN_Help.TabIndex = 25
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(386, 427)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(191, 27)
        Me.BTN_OK.TabIndex = 23
        Me.BTN_OK.Text = "Join 10000 Selected Junctions"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'CHK_ShowCannotJoin
        '
        Me.CHK_ShowCannotJoin.AutoSize = True
        Me.CHK_ShowCannotJoin.Location = New System.Drawing.Point(14, 404)
        Me.CHK_ShowCannotJoin.Name = "CHK_ShowCannotJoin"
        Me.CHK_ShowCannotJoin.Size = New System.Drawing.Size(219, 17)
        Me.CHK_ShowCannotJoin.TabIndex = 29
        Me.CHK_ShowCannotJoin.Text = "Show junctions that cannot be combined"
        Me.CHK_ShowCannotJoin.UseVisualStyleBackColor = True
        '
        'LBL_CountCombinable
        '
        Me.LBL_CountCombinable.AutoSize = True
        Me.LBL_CountCombinable.ForeColor = System.Drawing.Color.Blue
        Me.LBL_CountCombinable.Location = New System.Drawing.Point(563, 330)
        Me.LBL_CountCombinable.Name = "LBL_CountCombinable"
        Me.LBL_CountCombinable.Size = New System.Drawing.Size(212, 13)
        Me.LBL_CountCombinable.TabIndex = 33
        Me.LBL_CountCombinable.Text = "10000 of 10000 junctions can be combined"
        '
        'CHK_ShowCanJoinWithDataLoss
        '
        Me.CHK_ShowCanJoinWithDataLoss.AutoSize = True
        Me.CHK_ShowCanJoinWithDataLoss.Checked = True
        Me.CHK_ShowCanJoinWithDataLoss.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowCanJoinWithDataLoss.Location = New System.Drawing.Point(14, 381)
        Me.CHK_ShowCanJoinWithDataLoss.Name = "CHK_ShowCanJoinWithDataLoss"
        Me.CHK_ShowCanJoinWithDataLoss.Size = New System.Drawing.Size(239, 17)
        Me.CHK_ShowCanJoinWithDataLoss.TabIndex = 34
        Me.CHK_ShowCanJoinWithDataLoss.Text = "Show junctions that will lose data if combined"
        Me.CHK_ShowCanJoinWithDataLoss.UseVisualStyleBackColor = True
        '
        'CHK_ShowOnlyWkspSelected
        '
        Me.CHK_ShowOnlyWkspSelected.AutoSize = True
        Me.CHK_ShowOnlyWkspSelected.Checked = True
        Me.CHK_ShowOnlyWkspSelected.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowOnlyWkspSelected.Location = New System.Drawing.Point(14, 358)
        Me.CHK_ShowOnlyWkspSelected.Name = "CHK_ShowOnlyWkspSelected"
        Me.CHK_ShowOnlyWkspSelected.Size = New System.Drawing.Size(293, 17)
        Me.CHK_ShowOnlyWkspSelected.TabIndex = 36
        Me.CHK_ShowOnlyWkspSelected.Text = "Only show junctions that are selected on the Workspace"
        Me.CHK_ShowOnlyWkspSelected.UseVisualStyleBackColor = True
        '
        'BTN_DeselectDataLossJcts
        '
        Me.BTN_DeselectDataLossJcts.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeselectDataLossJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeselectDataLossJcts.ForeColor = System.Drawing.Color.Red
        Me.BTN_DeselectDataLossJcts.Location = New System.Drawing.Point(386, 378)
        Me.BTN_DeselectDataLossJcts.Name = "BTN_DeselectDataLossJcts"
        Me.BTN_DeselectDataLossJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeselectDataLossJcts.Size = New System.Drawing.Size(191, 43)
        Me.BTN_DeselectDataLossJcts.TabIndex = 36
        Me.BTN_DeselectDataLossJcts.Text = "Deselect 10000 junctions that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will lose data when combined"
        Me.BTN_DeselectDataLossJcts.UseVisualStyleBackColor = False
        Me.BTN_DeselectDataLossJcts.Visible = False
        '
        'LBL_Progress
        '
        Me.LBL_Progress.AutoSize = True
        Me.LBL_Progress.ForeColor = System.Drawing.Color.Black
        Me.LBL_Progress.Location = New System.Drawing.Point(226, 439)
        Me.LBL_Progress.Name = "LBL_Progress"
        Me.LBL_Progress.Size = New System.Drawing.Size(154, 13)
        Me.LBL_Progress.TabIndex = 37
        Me.LBL_Progress.Text = "10000 of 10000 junctions done"
        Me.LBL_Progress.Visible = False
        '
        'GridControl1
        '
        Me.GridControl1.DataSource = Me.DataSetBindingSource
        Me.GridControl1.Location = New System.Drawing.Point(9, 8)
        Me.GridControl1.LookAndFeel.SkinName = "Office 2019 White"
        Me.GridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(766, 315)
        Me.GridControl1.TabIndex = 38
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'DataSetBindingSource
        '
        Me.DataSetBindingSource.DataSource = GetType(System.Data.DataSet)
        Me.DataSetBindingSource.Position = 0
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowColumnResizing = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsFilter.AllowMRUFilterList = False
        Me.GridView1.OptionsHint.ShowColumnHeaderHints = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'LBL_CountNotShown
        '
        Me.LBL_CountNotShown.AutoSize = True
        Me.LBL_CountNotShown.ForeColor = System.Drawing.Color.Blue
        Me.LBL_CountNotShown.Location = New System.Drawing.Point(563, 353)
        Me.LBL_CountNotShown.Name = "LBL_CountNotShown"
        Me.LBL_CountNotShown.Size = New System.Drawing.Size(209, 13)
        Me.LBL_CountNotShown.TabIndex = 39
        Me.LBL_CountNotShown.Text = "10000 combinable junctions are not shown"
        '
        'JoinPipes_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.ControlBox = False
        Me.Controls.Add(Me.LBL_CountNotShown)
        Me.Controls.Add(Me.CHK_ShowCannotJoin)
        Me.Controls.Add(Me.CHK_ShowCanJoinWithDataLoss)
        Me.Controls.Add(Me.CHK_ShowOnlyWkspSelected)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.LBL_Progress)
        Me.Controls.Add(Me.BTN_DeselectDataLossJcts)
        Me.Controls.Add(Me.LBL_CountCombinable)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Select_Special)
        Me.Controls.Add(Me.BTN_Select_All)
        Me.Controls.Add(Me.BTN_Select_None)
        Me.Controls.Add(Me.BTN_Select_Invert)
        Me.Controls.Add(Me.BTN_Select_Workspace)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "JoinPipes_Form"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Join Pipes/Junctions"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents BTN_Select_Special As System.Windows.Forms.Button
    Public WithEvents BTN_Select_All As System.Windows.Forms.Button
    Public WithEvents BTN_Select_None As System.Windows.Forms.Button
    Public WithEvents BTN_Select_Invert As System.Windows.Forms.Button
    Public WithEvents BTN_Select_Workspace As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents CHK_ShowCannotJoin As CheckBox
    Friend WithEvents LBL_DataLossWarning As Label
    Friend WithEvents LBL_CountCombinable As Label
    Friend WithEvents CHK_ShowCanJoinWithDataLoss As CheckBox
    Public WithEvents BTN_DeselectDataLossJcts As Button
    Friend WithEvents LBL_Progress As Label
    Friend WithEvents CHK_ShowOnlyWkspSelected As CheckBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DataSetBindingSource As BindingSource
    Friend WithEvents LBL_CountNotShown As Label
End Class
