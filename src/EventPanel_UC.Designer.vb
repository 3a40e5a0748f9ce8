<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventPanel_UC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EventPanel_UC))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_ExpandTree = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode = New System.Windows.Forms.Button()
        Me.btn_OpenEvents = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EventMultiCondition_UCTree = New CodeBase.TransEventMultiCondition_UC()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BTN_ExpandTree)
        Me.Panel1.Controls.Add(Me.BTN_CollapseTree)
        Me.Panel1.Controls.Add(Me.BTN_ExpandNode)
        Me.Panel1.Controls.Add(Me.btn_OpenEvents)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(9, 141)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(429, 29)
        Me.Panel1.TabIndex = 1
        '
        'BTN_ExpandTree
        '
        Me.BTN_ExpandTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandTree.Image = CType(resources.GetObject("BTN_ExpandTree.Image"), System.Drawing.Image)
        Me.BTN_ExpandTree.Location = New System.Drawing.Point(6, 3)
        Me.BTN_ExpandTree.Name = "BTN_ExpandTree"
        Me.BTN_ExpandTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandTree.Size = New System.Drawing.Size(23, 23)
        Me.BTN_ExpandTree.TabIndex = 0
        Me.BTN_ExpandTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree, "Expand Entire Tree")
        Me.BTN_ExpandTree.UseVisualStyleBackColor = False
        '
        'BTN_CollapseTree
        '
        Me.BTN_CollapseTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CollapseTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CollapseTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CollapseTree.Image = CType(resources.GetObject("BTN_CollapseTree.Image"), System.Drawing.Image)
        Me.BTN_CollapseTree.Location = New System.Drawing.Point(52, 3)
        Me.BTN_CollapseTree.Name = "BTN_CollapseTree"
        Me.BTN_CollapseTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CollapseTree.Size = New System.Drawing.Size(23, 23)
        Me.BTN_CollapseTree.TabIndex = 2
        Me.BTN_CollapseTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_CollapseTree, "Collapse Tree and All Branches")
        Me.BTN_CollapseTree.UseVisualStyleBackColor = False
        '
        'BTN_ExpandNode
        '
        Me.BTN_ExpandNode.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandNode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandNode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandNode.Image = CType(resources.GetObject("BTN_ExpandNode.Image"), System.Drawing.Image)
        Me.BTN_ExpandNode.Location = New System.Drawing.Point(29, 3)
        Me.BTN_ExpandNode.Name = "BTN_ExpandNode"
        Me.BTN_ExpandNode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandNode.Size = New System.Drawing.Size(23, 23)
        Me.BTN_ExpandNode.TabIndex = 1
        Me.BTN_ExpandNode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandNode, "Expand Entire Branch")
        Me.BTN_ExpandNode.UseVisualStyleBackColor = False
        '
        'btn_OpenEvents
        '
        Me.btn_OpenEvents.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OpenEvents.Location = New System.Drawing.Point(238, 3)
        Me.btn_OpenEvents.MaximumSize = New System.Drawing.Size(185, 23)
        Me.btn_OpenEvents.Name = "btn_OpenEvents"
        Me.btn_OpenEvents.Size = New System.Drawing.Size(185, 23)
        Me.btn_OpenEvents.TabIndex = 3
        Me.btn_OpenEvents.Text = "Event Manager..."
        Me.btn_OpenEvents.UseVisualStyleBackColor = True
        '
        'EventMultiCondition_UCTree
        '
        Me.EventMultiCondition_UCTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EventMultiCondition_UCTree.Location = New System.Drawing.Point(9, 4)
        Me.EventMultiCondition_UCTree.Name = "EventMultiCondition_UCTree"
        Me.EventMultiCondition_UCTree.Size = New System.Drawing.Size(429, 137)
        Me.EventMultiCondition_UCTree.TabIndex = 0
        '
        'EventPanel_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.EventMultiCondition_UCTree)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "EventPanel_UC"
        Me.Padding = New System.Windows.Forms.Padding(9, 4, 9, 9)
        Me.Size = New System.Drawing.Size(447, 179)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btn_OpenEvents As Button
    Friend WithEvents EventMultiCondition_UCTree As TransEventMultiCondition_UC
    Public WithEvents BTN_ExpandTree As Button
    Public WithEvents ToolTip1 As ToolTip
    Public WithEvents BTN_CollapseTree As Button
    Public WithEvents BTN_ExpandNode As Button
End Class
