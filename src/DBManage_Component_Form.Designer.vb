<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBManage_Component_Form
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
    Public WithEvents BTN_ExpandTree As System.Windows.Forms.Button
    Public WithEvents BTN_CollapseTree As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandNode As System.Windows.Forms.Button
    Public WithEvents CMB_DataBase As RENVEVIAComboBox
    Public WithEvents BTN_EditData As System.Windows.Forms.Button
    Public WithEvents BTN_ChangeName As System.Windows.Forms.Button
    Public WithEvents BTN_DeleteSelected As System.Windows.Forms.Button
    Public WithEvents LBL_DataBaseHdr As System.Windows.Forms.Label
    Public WithEvents IMG_Junction As System.Windows.Forms.PictureBox
    Public WithEvents LBL_Components As System.Windows.Forms.Label
    '****************************************************
    'The following procedure is required by Windows Form Designer
    'It can be modified using Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBManage_Component_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_ExpandTree = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode = New System.Windows.Forms.Button()
        Me.LBL_JctFilename = New System.Windows.Forms.Label()
        Me.BTN_EditData = New System.Windows.Forms.Button()
        Me.BTN_ChangeName = New System.Windows.Forms.Button()
        Me.BTN_DeleteSelected = New System.Windows.Forms.Button()
        Me.LBL_DataBaseHdr = New System.Windows.Forms.Label()
        Me.IMG_Junction = New System.Windows.Forms.PictureBox()
        Me.LBL_Components = New System.Windows.Forms.Label()
        Me.TVW_JunctionTypes = New System.Windows.Forms.TreeView()
        Me.CMB_DataBase = New CodeBase.RENVEVIAComboBox()
        Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.M_CopyFilePath = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.IMG_Junction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RightClickMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_ExpandTree
        '
        Me.BTN_ExpandTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_ExpandTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandTree.Image = CType(resources.GetObject("BTN_ExpandTree.Image"), System.Drawing.Image)
        Me.BTN_ExpandTree.Location = New System.Drawing.Point(310, 387)
        Me.BTN_ExpandTree.Name = "BTN_ExpandTree"
        Me.BTN_ExpandTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandTree.Size = New System.Drawing.Size(22, 22)
        Me.BTN_ExpandTree.TabIndex = 2
        Me.BTN_ExpandTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree, "Expand Entire Tree")
        Me.BTN_ExpandTree.UseVisualStyleBackColor = False
        '
        'BTN_CollapseTree
        '
        Me.BTN_CollapseTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_CollapseTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CollapseTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CollapseTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CollapseTree.Image = CType(resources.GetObject("BTN_CollapseTree.Image"), System.Drawing.Image)
        Me.BTN_CollapseTree.Location = New System.Drawing.Point(354, 387)
        Me.BTN_CollapseTree.Name = "BTN_CollapseTree"
        Me.BTN_CollapseTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CollapseTree.Size = New System.Drawing.Size(22, 22)
        Me.BTN_CollapseTree.TabIndex = 4
        Me.BTN_CollapseTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_CollapseTree, "Collapse Tree and All Branches")
        Me.BTN_CollapseTree.UseVisualStyleBackColor = False
        '
        'BTN_ExpandNode
        '
        Me.BTN_ExpandNode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_ExpandNode.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandNode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandNode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandNode.Image = CType(resources.GetObject("BTN_ExpandNode.Image"), System.Drawing.Image)
        Me.BTN_ExpandNode.Location = New System.Drawing.Point(332, 387)
        Me.BTN_ExpandNode.Name = "BTN_ExpandNode"
        Me.BTN_ExpandNode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandNode.Size = New System.Drawing.Size(22, 22)
        Me.BTN_ExpandNode.TabIndex = 3
        Me.BTN_ExpandNode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandNode, "Expand Entire Branch")
        Me.BTN_ExpandNode.UseVisualStyleBackColor = False
        '
        'LBL_JctFilename
        '
        Me.LBL_JctFilename.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_JctFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctFilename.ForeColor = System.Drawing.Color.Blue
        Me.LBL_JctFilename.Location = New System.Drawing.Point(19, 84)
        Me.LBL_JctFilename.Name = "LBL_JctFilename"
        Me.LBL_JctFilename.Size = New System.Drawing.Size(357, 19)
        Me.LBL_JctFilename.TabIndex = 13
        '
        'BTN_EditData
        '
        Me.BTN_EditData.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_EditData.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_EditData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_EditData.Image = My.Resources.Resources.aft16_database_edit2
        Me.BTN_EditData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditData.Location = New System.Drawing.Point(19, 12)
        Me.BTN_EditData.Name = "BTN_EditData"
        Me.BTN_EditData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_EditData.Size = New System.Drawing.Size(115, 27)
        Me.BTN_EditData.TabIndex = 8
        Me.BTN_EditData.Text = "Edi&t Data..."
        Me.BTN_EditData.UseVisualStyleBackColor = False
        '
        'BTN_ChangeName
        '
        Me.BTN_ChangeName.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ChangeName.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ChangeName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ChangeName.Image = My.Resources.Resources.Replace
        Me.BTN_ChangeName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_ChangeName.Location = New System.Drawing.Point(140, 12)
        Me.BTN_ChangeName.Name = "BTN_ChangeName"
        Me.BTN_ChangeName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ChangeName.Size = New System.Drawing.Size(115, 27)
        Me.BTN_ChangeName.TabIndex = 9
        Me.BTN_ChangeName.Text = "     Change &Name..."
        Me.BTN_ChangeName.UseVisualStyleBackColor = False
        '
        'BTN_DeleteSelected
        '
        Me.BTN_DeleteSelected.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteSelected.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteSelected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteSelected.Image = My.Resources.Resources.aft16_Delete
        Me.BTN_DeleteSelected.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_DeleteSelected.Location = New System.Drawing.Point(261, 12)
        Me.BTN_DeleteSelected.Name = "BTN_DeleteSelected"
        Me.BTN_DeleteSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteSelected.Size = New System.Drawing.Size(115, 27)
        Me.BTN_DeleteSelected.TabIndex = 10
        Me.BTN_DeleteSelected.Text = "&Delete"
        Me.BTN_DeleteSelected.UseVisualStyleBackColor = False
        '
        'LBL_DataBaseHdr
        '
        Me.LBL_DataBaseHdr.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DataBaseHdr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DataBaseHdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DataBaseHdr.Location = New System.Drawing.Point(20, 45)
        Me.LBL_DataBaseHdr.Name = "LBL_DataBaseHdr"
        Me.LBL_DataBaseHdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DataBaseHdr.Size = New System.Drawing.Size(330, 15)
        Me.LBL_DataBaseHdr.TabIndex = 0
        Me.LBL_DataBaseHdr.Text = "Library to Edit:"
        '
        'IMG_Junction
        '
        Me.IMG_Junction.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IMG_Junction.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Junction.Location = New System.Drawing.Point(19, 387)
        Me.IMG_Junction.Name = "IMG_Junction"
        Me.IMG_Junction.Size = New System.Drawing.Size(32, 32)
        Me.IMG_Junction.TabIndex = 12
        Me.IMG_Junction.TabStop = False
        '
        'LBL_Components
        '
        Me.LBL_Components.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Components.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Components.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Components.Location = New System.Drawing.Point(19, 104)
        Me.LBL_Components.Name = "LBL_Components"
        Me.LBL_Components.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Components.Size = New System.Drawing.Size(205, 13)
        Me.LBL_Components.TabIndex = 5
        Me.LBL_Components.Text = "Junctions in &Local Library:"
        '
        'TVW_JunctionTypes
        '
        Me.TVW_JunctionTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TVW_JunctionTypes.Location = New System.Drawing.Point(19, 119)
        Me.TVW_JunctionTypes.Name = "TVW_JunctionTypes"
        Me.TVW_JunctionTypes.Size = New System.Drawing.Size(357, 262)
        Me.TVW_JunctionTypes.TabIndex = 6
        '
        'CMB_DataBase
        '
        Me.CMB_DataBase.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DataBase.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DataBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DataBase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DataBase.Location = New System.Drawing.Point(20, 61)
        Me.CMB_DataBase.Name = "CMB_DataBase"
        Me.CMB_DataBase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DataBase.Size = New System.Drawing.Size(357, 21)
        Me.CMB_DataBase.Sorted = True
        Me.CMB_DataBase.TabIndex = 1
        '
        'RightClickMenu
        '
        Me.RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_CopyFilePath})
        Me.RightClickMenu.Name = "RightClickMenu"
        Me.RightClickMenu.Size = New System.Drawing.Size(103, 26)
        '
        'M_CopyFilePath
        '
        Me.M_CopyFilePath.Name = "M_CopyFilePath"
        Me.M_CopyFilePath.Size = New System.Drawing.Size(102, 22)
        Me.M_CopyFilePath.Text = "Copy"
        '
        'DBManage_Component_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(404, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.LBL_JctFilename)
        Me.Controls.Add(Me.TVW_JunctionTypes)
        Me.Controls.Add(Me.BTN_ExpandTree)
        Me.Controls.Add(Me.BTN_CollapseTree)
        Me.Controls.Add(Me.BTN_ExpandNode)
        Me.Controls.Add(Me.CMB_DataBase)
        Me.Controls.Add(Me.BTN_EditData)
        Me.Controls.Add(Me.BTN_ChangeName)
        Me.Controls.Add(Me.BTN_DeleteSelected)
        Me.Controls.Add(Me.LBL_DataBaseHdr)
        Me.Controls.Add(Me.IMG_Junction)
        Me.Controls.Add(Me.LBL_Components)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(167, 148)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(410, 430)
        Me.Name = "DBManage_Component_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Junction Library"
        CType(Me.IMG_Junction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RightClickMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TVW_JunctionTypes As System.Windows.Forms.TreeView
    Public WithEvents LBL_JctFilename As System.Windows.Forms.Label
    Friend WithEvents RightClickMenu As ContextMenuStrip
    Friend WithEvents M_CopyFilePath As ToolStripMenuItem
#End Region
End Class
