<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectScenario_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BTN_ExpandNode As System.Windows.Forms.Button
	Public WithEvents BTN_CollapseTree As System.Windows.Forms.Button
	Public WithEvents BTN_ExpandTree As System.Windows.Forms.Button
	Public WithEvents OPT_GridShowSelected As System.Windows.Forms.RadioButton
	Public WithEvents OPT_GridShowAll As System.Windows.Forms.RadioButton
	Public WithEvents BTN_SelectData_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectData_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectData_None As System.Windows.Forms.Button
	Public WithEvents BTN_Ok As System.Windows.Forms.Button
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents GRD_SelectScenarios As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectScenario_Form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.BTN_ExpandNode = New System.Windows.Forms.Button()
		Me.BTN_CollapseTree = New System.Windows.Forms.Button()
		Me.BTN_ExpandTree = New System.Windows.Forms.Button()
		Me.OPT_GridShowSelected = New System.Windows.Forms.RadioButton()
		Me.OPT_GridShowAll = New System.Windows.Forms.RadioButton()
		Me.BTN_SelectData_Invert = New System.Windows.Forms.Button()
		Me.BTN_SelectData_All = New System.Windows.Forms.Button()
		Me.BTN_SelectData_None = New System.Windows.Forms.Button()
		Me.BTN_Ok = New System.Windows.Forms.Button()
		Me.BTN_Cancel = New System.Windows.Forms.Button()
		Me.GRD_SelectScenarios = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.BTN_SelectData_WithoutOutput = New System.Windows.Forms.Button()
		Me.BTN_SelectData_WithOutput = New System.Windows.Forms.Button()
		Me.LBL_SelectedCount = New System.Windows.Forms.Label()
		Me.mSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.SelectAllAncestorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectAllChildrenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectAllDescendantsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectAllSiblingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		CType(Me.GRD_SelectScenarios, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.mSelect.SuspendLayout()
		Me.SuspendLayout()
		'
		'BTN_ExpandNode
		'
		Me.BTN_ExpandNode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_ExpandNode.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ExpandNode.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ExpandNode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ExpandNode.Image = CType(resources.GetObject("BTN_ExpandNode.Image"), System.Drawing.Image)
		Me.BTN_ExpandNode.Location = New System.Drawing.Point(351, 6)
		Me.BTN_ExpandNode.Name = "BTN_ExpandNode"
		Me.BTN_ExpandNode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ExpandNode.Size = New System.Drawing.Size(24, 24)
		Me.BTN_ExpandNode.TabIndex = 4
		Me.BTN_ExpandNode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.BTN_ExpandNode, "Expand Entire Branch")
		Me.BTN_ExpandNode.UseVisualStyleBackColor = False
		'
		'BTN_CollapseTree
		'
		Me.BTN_CollapseTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_CollapseTree.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_CollapseTree.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_CollapseTree.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_CollapseTree.Image = CType(resources.GetObject("BTN_CollapseTree.Image"), System.Drawing.Image)
		Me.BTN_CollapseTree.Location = New System.Drawing.Point(375, 6)
		Me.BTN_CollapseTree.Name = "BTN_CollapseTree"
		Me.BTN_CollapseTree.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_CollapseTree.Size = New System.Drawing.Size(24, 24)
		Me.BTN_CollapseTree.TabIndex = 5
		Me.BTN_CollapseTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.BTN_CollapseTree, "Collapse Tree and All Branches")
		Me.BTN_CollapseTree.UseVisualStyleBackColor = False
		'
		'BTN_ExpandTree
		'
		Me.BTN_ExpandTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_ExpandTree.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ExpandTree.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ExpandTree.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ExpandTree.Image = CType(resources.GetObject("BTN_ExpandTree.Image"), System.Drawing.Image)
		Me.BTN_ExpandTree.Location = New System.Drawing.Point(327, 6)
		Me.BTN_ExpandTree.Name = "BTN_ExpandTree"
		Me.BTN_ExpandTree.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ExpandTree.Size = New System.Drawing.Size(24, 24)
		Me.BTN_ExpandTree.TabIndex = 3
		Me.BTN_ExpandTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree, "Expand Entire Tree")
		Me.BTN_ExpandTree.UseVisualStyleBackColor = False
		'
		'OPT_GridShowSelected
		'
		Me.OPT_GridShowSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.OPT_GridShowSelected.Appearance = System.Windows.Forms.Appearance.Button
		Me.OPT_GridShowSelected.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_GridShowSelected.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_GridShowSelected.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_GridShowSelected.Image = CType(resources.GetObject("OPT_GridShowSelected.Image"), System.Drawing.Image)
		Me.OPT_GridShowSelected.Location = New System.Drawing.Point(440, 6)
		Me.OPT_GridShowSelected.Name = "OPT_GridShowSelected"
		Me.OPT_GridShowSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_GridShowSelected.Size = New System.Drawing.Size(23, 20)
		Me.OPT_GridShowSelected.TabIndex = 7
		Me.OPT_GridShowSelected.TabStop = True
		Me.OPT_GridShowSelected.Tag = "1"
		Me.OPT_GridShowSelected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.OPT_GridShowSelected, "Show Scenarios Selected by User")
		Me.OPT_GridShowSelected.UseVisualStyleBackColor = False
		'
		'OPT_GridShowAll
		'
		Me.OPT_GridShowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.OPT_GridShowAll.Appearance = System.Windows.Forms.Appearance.Button
		Me.OPT_GridShowAll.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_GridShowAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_GridShowAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_GridShowAll.Image = CType(resources.GetObject("OPT_GridShowAll.Image"), System.Drawing.Image)
		Me.OPT_GridShowAll.Location = New System.Drawing.Point(417, 6)
		Me.OPT_GridShowAll.Name = "OPT_GridShowAll"
		Me.OPT_GridShowAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_GridShowAll.Size = New System.Drawing.Size(23, 20)
		Me.OPT_GridShowAll.TabIndex = 6
		Me.OPT_GridShowAll.Tag = "0"
		Me.OPT_GridShowAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.OPT_GridShowAll, "Show All Scenarios")
		Me.OPT_GridShowAll.UseVisualStyleBackColor = False
		'
		'BTN_SelectData_Invert
		'
		Me.BTN_SelectData_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectData_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectData_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectData_Invert.Location = New System.Drawing.Point(90, 6)
		Me.BTN_SelectData_Invert.Name = "BTN_SelectData_Invert"
		Me.BTN_SelectData_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectData_Invert.Size = New System.Drawing.Size(44, 22)
		Me.BTN_SelectData_Invert.TabIndex = 2
		Me.BTN_SelectData_Invert.Text = "Invert"
		Me.BTN_SelectData_Invert.UseVisualStyleBackColor = False
		'
		'BTN_SelectData_All
		'
		Me.BTN_SelectData_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectData_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectData_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectData_All.Location = New System.Drawing.Point(0, 6)
		Me.BTN_SelectData_All.Name = "BTN_SelectData_All"
		Me.BTN_SelectData_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectData_All.Size = New System.Drawing.Size(44, 22)
		Me.BTN_SelectData_All.TabIndex = 0
		Me.BTN_SelectData_All.Text = "A&ll"
		Me.BTN_SelectData_All.UseVisualStyleBackColor = False
		'
		'BTN_SelectData_None
		'
		Me.BTN_SelectData_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectData_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectData_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectData_None.Location = New System.Drawing.Point(45, 6)
		Me.BTN_SelectData_None.Name = "BTN_SelectData_None"
		Me.BTN_SelectData_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectData_None.Size = New System.Drawing.Size(44, 22)
		Me.BTN_SelectData_None.TabIndex = 1
		Me.BTN_SelectData_None.Text = "Non&e"
		Me.BTN_SelectData_None.UseVisualStyleBackColor = False
		'
		'BTN_Ok
		'
		Me.BTN_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_Ok.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Ok.Image = My.Resources.aft16_check
		Me.BTN_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Ok.Location = New System.Drawing.Point(280, 41)
		Me.BTN_Ok.Name = "BTN_Ok"
		Me.BTN_Ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Ok.Size = New System.Drawing.Size(89, 27)
		Me.BTN_Ok.TabIndex = 8
		Me.BTN_Ok.Text = "&OK"
		Me.BTN_Ok.UseVisualStyleBackColor = False
		'
		'BTN_Cancel
		'
		Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(374, 41)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(89, 27)
		Me.BTN_Cancel.TabIndex = 9
		Me.BTN_Cancel.Text = "     &Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		'
		'GRD_SelectScenarios
		'
		Me.GRD_SelectScenarios.Cols = 2
		Me.GRD_SelectScenarios.ColumnInfo = resources.GetString("GRD_SelectScenarios.ColumnInfo")
		Me.GRD_SelectScenarios.Dock = System.Windows.Forms.DockStyle.Top
		Me.GRD_SelectScenarios.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_SelectScenarios.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_SelectScenarios.ExtendLastCol = True
		Me.GRD_SelectScenarios.FixedCols = 0
		Me.GRD_SelectScenarios.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
		Me.GRD_SelectScenarios.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_SelectScenarios.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_SelectScenarios.Location = New System.Drawing.Point(10, 10)
		Me.GRD_SelectScenarios.Name = "GRD_SelectScenarios"
		Me.GRD_SelectScenarios.NodeClosedPicture = Nothing
		Me.GRD_SelectScenarios.NodeOpenPicture = Nothing
		Me.GRD_SelectScenarios.OutlineCol = 1
		Me.GRD_SelectScenarios.Rows = 1
		Me.GRD_SelectScenarios.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_SelectScenarios.Size = New System.Drawing.Size(464, 110)
		Me.GRD_SelectScenarios.TabIndex = 1
		Me.GRD_SelectScenarios.Tree.Column = 1
		Me.GRD_SelectScenarios.TreeColor = System.Drawing.Color.DarkGray
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.BTN_SelectData_WithoutOutput)
		Me.Panel1.Controls.Add(Me.BTN_SelectData_WithOutput)
		Me.Panel1.Controls.Add(Me.LBL_SelectedCount)
		Me.Panel1.Controls.Add(Me.BTN_SelectData_None)
		Me.Panel1.Controls.Add(Me.BTN_ExpandNode)
		Me.Panel1.Controls.Add(Me.BTN_Cancel)
		Me.Panel1.Controls.Add(Me.BTN_CollapseTree)
		Me.Panel1.Controls.Add(Me.BTN_Ok)
		Me.Panel1.Controls.Add(Me.BTN_ExpandTree)
		Me.Panel1.Controls.Add(Me.BTN_SelectData_All)
		Me.Panel1.Controls.Add(Me.OPT_GridShowSelected)
		Me.Panel1.Controls.Add(Me.BTN_SelectData_Invert)
		Me.Panel1.Controls.Add(Me.OPT_GridShowAll)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(10, 285)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(464, 69)
		Me.Panel1.TabIndex = 0
		'
		'BTN_SelectData_WithoutOutput
		'
		Me.BTN_SelectData_WithoutOutput.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectData_WithoutOutput.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectData_WithoutOutput.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectData_WithoutOutput.Location = New System.Drawing.Point(222, 6)
		Me.BTN_SelectData_WithoutOutput.Name = "BTN_SelectData_WithoutOutput"
		Me.BTN_SelectData_WithoutOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectData_WithoutOutput.Size = New System.Drawing.Size(96, 22)
		Me.BTN_SelectData_WithoutOutput.TabIndex = 12
		Me.BTN_SelectData_WithoutOutput.Text = "Without Output"
		Me.BTN_SelectData_WithoutOutput.UseVisualStyleBackColor = False
		'
		'BTN_SelectData_WithOutput
		'
		Me.BTN_SelectData_WithOutput.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectData_WithOutput.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectData_WithOutput.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectData_WithOutput.Location = New System.Drawing.Point(135, 6)
		Me.BTN_SelectData_WithOutput.Name = "BTN_SelectData_WithOutput"
		Me.BTN_SelectData_WithOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectData_WithOutput.Size = New System.Drawing.Size(86, 22)
		Me.BTN_SelectData_WithOutput.TabIndex = 11
		Me.BTN_SelectData_WithOutput.Text = "With Output"
		Me.BTN_SelectData_WithOutput.UseVisualStyleBackColor = False
		'
		'LBL_SelectedCount
		'
		Me.LBL_SelectedCount.AutoSize = True
		Me.LBL_SelectedCount.ForeColor = System.Drawing.Color.Blue
		Me.LBL_SelectedCount.Location = New System.Drawing.Point(3, 31)
		Me.LBL_SelectedCount.Name = "LBL_SelectedCount"
		Me.LBL_SelectedCount.Size = New System.Drawing.Size(82, 13)
		Me.LBL_SelectedCount.TabIndex = 10
		Me.LBL_SelectedCount.Text = "m of n selected."
		'
		'mSelect
		'
		Me.mSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllAncestorsToolStripMenuItem, Me.SelectAllChildrenToolStripMenuItem, Me.SelectAllDescendantsToolStripMenuItem, Me.SelectAllSiblingsToolStripMenuItem})
		Me.mSelect.Name = "mSelect"
		Me.mSelect.Size = New System.Drawing.Size(193, 92)
		'
		'SelectAllAncestorsToolStripMenuItem
		'
		Me.SelectAllAncestorsToolStripMenuItem.Name = "SelectAllAncestorsToolStripMenuItem"
		Me.SelectAllAncestorsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
		Me.SelectAllAncestorsToolStripMenuItem.Text = "Select All Ancestors"
		'
		'SelectAllChildrenToolStripMenuItem
		'
		Me.SelectAllChildrenToolStripMenuItem.Name = "SelectAllChildrenToolStripMenuItem"
		Me.SelectAllChildrenToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
		Me.SelectAllChildrenToolStripMenuItem.Text = "Select All Children"
		'
		'SelectAllDescendantsToolStripMenuItem
		'
		Me.SelectAllDescendantsToolStripMenuItem.Name = "SelectAllDescendantsToolStripMenuItem"
		Me.SelectAllDescendantsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
		Me.SelectAllDescendantsToolStripMenuItem.Text = "Select All Descendants"
		'
		'SelectAllSiblingsToolStripMenuItem
		'
		Me.SelectAllSiblingsToolStripMenuItem.Name = "SelectAllSiblingsToolStripMenuItem"
		Me.SelectAllSiblingsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
		Me.SelectAllSiblingsToolStripMenuItem.Text = "Select All Siblings"
		'
		'SelectScenarioForm
		'
		Me.AcceptButton = Me.BTN_Ok
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(484, 364)
		Me.ControlBox = False
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.GRD_SelectScenarios)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(500, 380)
		Me.Name = "SelectScenarioForm"
		Me.Padding = New System.Windows.Forms.Padding(10)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Scenarios"
		CType(Me.GRD_SelectScenarios, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.mSelect.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents mSelect As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents SelectAllChildrenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SelectAllDescendantsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents LBL_SelectedCount As System.Windows.Forms.Label
	Friend WithEvents SelectAllAncestorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SelectAllSiblingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents BTN_SelectData_WithoutOutput As System.Windows.Forms.Button
	Public WithEvents BTN_SelectData_WithOutput As System.Windows.Forms.Button
#End Region 
End Class
