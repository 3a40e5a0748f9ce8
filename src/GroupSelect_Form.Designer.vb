<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupSelect_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents OPT_SelectionOptions_DeselectTheseOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SelectionOptions_SelectTheseOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SelectionOptions_AddItems As System.Windows.Forms.RadioButton
    Public WithEvents FRM_SelectionOptions As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Select As System.Windows.Forms.Button
    Public WithEvents LBL_CurrentGroups As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupSelect_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_ExpandNode = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree = New System.Windows.Forms.Button()
        Me.BTN_ExpandTree = New System.Windows.Forms.Button()
        Me.FRM_SelectionOptions = New System.Windows.Forms.GroupBox()
        Me.OPT_SelectionOptions_DeselectTheseOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_SelectionOptions_SelectTheseOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_SelectionOptions_AddItems = New System.Windows.Forms.RadioButton()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Select = New System.Windows.Forms.Button()
        Me.LBL_CurrentGroups = New System.Windows.Forms.Label()
        Me.TVW_CurrentGroups = New System.Windows.Forms.TreeView()
        Me.FRM_SelectionOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_ExpandNode
        '
        Me.BTN_ExpandNode.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandNode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandNode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandNode.Image = CType(resources.GetObject("BTN_ExpandNode.Image"), System.Drawing.Image)
        Me.BTN_ExpandNode.Location = New System.Drawing.Point(382, 7)
        Me.BTN_ExpandNode.Name = "BTN_ExpandNode"
        Me.BTN_ExpandNode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandNode.Size = New System.Drawing.Size(25, 24)
        Me.BTN_ExpandNode.TabIndex = 1
        Me.BTN_ExpandNode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandNode, "Expand Entire Branch")
        Me.BTN_ExpandNode.UseVisualStyleBackColor = False
        '
        'BTN_CollapseTree
        '
        Me.BTN_CollapseTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CollapseTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CollapseTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CollapseTree.Image = CType(resources.GetObject("BTN_CollapseTree.Image"), System.Drawing.Image)
        Me.BTN_CollapseTree.Location = New System.Drawing.Point(407, 7)
        Me.BTN_CollapseTree.Name = "BTN_CollapseTree"
        Me.BTN_CollapseTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CollapseTree.Size = New System.Drawing.Size(25, 24)
        Me.BTN_CollapseTree.TabIndex = 2
        Me.BTN_CollapseTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_CollapseTree, "Collapse Tree and All Branches")
        Me.BTN_CollapseTree.UseVisualStyleBackColor = False
        '
        'BTN_ExpandTree
        '
        Me.BTN_ExpandTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandTree.Image = CType(resources.GetObject("BTN_ExpandTree.Image"), System.Drawing.Image)
        Me.BTN_ExpandTree.Location = New System.Drawing.Point(357, 7)
        Me.BTN_ExpandTree.Name = "BTN_ExpandTree"
        Me.BTN_ExpandTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandTree.Size = New System.Drawing.Size(25, 24)
        Me.BTN_ExpandTree.TabIndex = 0
        Me.BTN_ExpandTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree, "Expand Entire Tree")
        Me.BTN_ExpandTree.UseVisualStyleBackColor = False
        '
        'FRM_SelectionOptions
        '
        Me.FRM_SelectionOptions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SelectionOptions.Controls.Add(Me.OPT_SelectionOptions_DeselectTheseOnly)
        Me.FRM_SelectionOptions.Controls.Add(Me.OPT_SelectionOptions_SelectTheseOnly)
        Me.FRM_SelectionOptions.Controls.Add(Me.OPT_SelectionOptions_AddItems)
        Me.FRM_SelectionOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SelectionOptions.Location = New System.Drawing.Point(16, 347)
        Me.FRM_SelectionOptions.Name = "FRM_SelectionOptions"
        Me.FRM_SelectionOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SelectionOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SelectionOptions.Size = New System.Drawing.Size(417, 83)
        Me.FRM_SelectionOptions.TabIndex = 5
        Me.FRM_SelectionOptions.TabStop = False
        Me.FRM_SelectionOptions.Text = "S&election Options"
        '
        'OPT_SelectionOptions_DeselectTheseOnly
        '
        Me.OPT_SelectionOptions_DeselectTheseOnly.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SelectionOptions_DeselectTheseOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SelectionOptions_DeselectTheseOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SelectionOptions_DeselectTheseOnly.Location = New System.Drawing.Point(12, 58)
        Me.OPT_SelectionOptions_DeselectTheseOnly.Name = "OPT_SelectionOptions_DeselectTheseOnly"
        Me.OPT_SelectionOptions_DeselectTheseOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SelectionOptions_DeselectTheseOnly.Size = New System.Drawing.Size(393, 18)
        Me.OPT_SelectionOptions_DeselectTheseOnly.TabIndex = 2
        Me.OPT_SelectionOptions_DeselectTheseOnly.TabStop = True
        Me.OPT_SelectionOptions_DeselectTheseOnly.Tag = "2"
        Me.OPT_SelectionOptions_DeselectTheseOnly.Text = "&Deselect These Pipes and Junctions"
        Me.OPT_SelectionOptions_DeselectTheseOnly.UseVisualStyleBackColor = False
        '
        'OPT_SelectionOptions_SelectTheseOnly
        '
        Me.OPT_SelectionOptions_SelectTheseOnly.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SelectionOptions_SelectTheseOnly.Checked = True
        Me.OPT_SelectionOptions_SelectTheseOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SelectionOptions_SelectTheseOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SelectionOptions_SelectTheseOnly.Location = New System.Drawing.Point(12, 37)
        Me.OPT_SelectionOptions_SelectTheseOnly.Name = "OPT_SelectionOptions_SelectTheseOnly"
        Me.OPT_SelectionOptions_SelectTheseOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SelectionOptions_SelectTheseOnly.Size = New System.Drawing.Size(393, 18)
        Me.OPT_SelectionOptions_SelectTheseOnly.TabIndex = 1
        Me.OPT_SelectionOptions_SelectTheseOnly.TabStop = True
        Me.OPT_SelectionOptions_SelectTheseOnly.Tag = "1"
        Me.OPT_SelectionOptions_SelectTheseOnly.Text = "Select These Pipes and Juncti&ons Only"
        Me.OPT_SelectionOptions_SelectTheseOnly.UseVisualStyleBackColor = False
        '
        'OPT_SelectionOptions_AddItems
        '
        Me.OPT_SelectionOptions_AddItems.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SelectionOptions_AddItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SelectionOptions_AddItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SelectionOptions_AddItems.Location = New System.Drawing.Point(12, 17)
        Me.OPT_SelectionOptions_AddItems.Name = "OPT_SelectionOptions_AddItems"
        Me.OPT_SelectionOptions_AddItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SelectionOptions_AddItems.Size = New System.Drawing.Size(393, 18)
        Me.OPT_SelectionOptions_AddItems.TabIndex = 0
        Me.OPT_SelectionOptions_AddItems.TabStop = True
        Me.OPT_SelectionOptions_AddItems.Tag = "0"
        Me.OPT_SelectionOptions_AddItems.Text = "&Add Items to Currently Selected Pipes and Junctions"
        Me.OPT_SelectionOptions_AddItems.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(279, 439)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 8
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(175, 439)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 7
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Select
        '
        Me.BTN_Select.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select.Image = My.Resources.Resources.aft16_check
        Me.BTN_Select.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Select.Location = New System.Drawing.Point(79, 439)
        Me.BTN_Select.Name = "BTN_Select"
        Me.BTN_Select.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Select.TabIndex = 6
        Me.BTN_Select.Text = "&Select"
        Me.BTN_Select.UseVisualStyleBackColor = False
        '
        'LBL_CurrentGroups
        '
        Me.LBL_CurrentGroups.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CurrentGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CurrentGroups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CurrentGroups.Location = New System.Drawing.Point(16, 13)
        Me.LBL_CurrentGroups.Name = "LBL_CurrentGroups"
        Me.LBL_CurrentGroups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CurrentGroups.Size = New System.Drawing.Size(225, 14)
        Me.LBL_CurrentGroups.TabIndex = 3
        Me.LBL_CurrentGroups.Text = "Currently Defined &Groups:"
        '
        'TVW_CurrentGroups
        '
        Me.TVW_CurrentGroups.Location = New System.Drawing.Point(16, 32)
        Me.TVW_CurrentGroups.Name = "TVW_CurrentGroups"
        Me.TVW_CurrentGroups.Size = New System.Drawing.Size(415, 309)
        Me.TVW_CurrentGroups.TabIndex = 4
        '
        'GroupSelectForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(448, 475)
        Me.Controls.Add(Me.BTN_ExpandNode)
        Me.Controls.Add(Me.BTN_CollapseTree)
        Me.Controls.Add(Me.BTN_ExpandTree)
        Me.Controls.Add(Me.FRM_SelectionOptions)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Select)
        Me.Controls.Add(Me.LBL_CurrentGroups)
        Me.Controls.Add(Me.TVW_CurrentGroups)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupSelectForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Group"
        Me.FRM_SelectionOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TVW_CurrentGroups As System.Windows.Forms.TreeView
End Class
