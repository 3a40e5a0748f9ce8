#Region "Imports statements"

Imports DevExpress.XtraTab

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class CostSummary_Form
    Inherits System.Windows.Forms.Form

#Region "Fields"

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents BTN_ExpandNode As System.Windows.Forms.Button
    Public WithEvents BTN_CollapseTree As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandTree As System.Windows.Forms.Button
    Public WithEvents BTN_File As System.Windows.Forms.Button
    Public WithEvents BTN_Copy As System.Windows.Forms.Button
    Public WithEvents BTN_Close As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TVW_Constraints As System.Windows.Forms.TreeView
    Public WithEvents LBL_Constraints As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents SSTab_ConstraintSets As RENVEVIATabPage
    Public WithEvents TVW_RangeSets As System.Windows.Forms.TreeView
    Public WithEvents LBL_RangeSets As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents SSTab_RangeSets As RENVEVIATabPage
    Public WithEvents TVW_Links As System.Windows.Forms.TreeView
    Public WithEvents LBL_LinkHeader As System.Windows.Forms.Label
    Public WithEvents LBL_NumberOfDesignVariables As System.Windows.Forms.Label
    Public WithEvents LBL_NumberOfLinkedPipesHdr As System.Windows.Forms.Label
    Public WithEvents LBL_NumberOfLinkedPipes As System.Windows.Forms.Label
    Public WithEvents LBL_NumberUnoptimizedPipesHdr As System.Windows.Forms.Label
    Public WithEvents LBL_NumberUnoptimizedPipes As System.Windows.Forms.Label
    Public WithEvents LBL_DVHeader As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents SSTab_Linking As RENVEVIATabPage
    Public WithEvents TVW_CostDBs As System.Windows.Forms.TreeView
    Public WithEvents LBL_CostDB As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents SSTab_CostDatabases As RENVEVIATabPage
    Public WithEvents SSTab As RENVEVIATab
    Friend WithEvents LST_Summary As RENVEVIAListBox
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_ExpandNode = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree = New System.Windows.Forms.Button()
        Me.BTN_ExpandTree = New System.Windows.Forms.Button()
        Me.BTN_File = New System.Windows.Forms.Button()
        Me.BTN_Copy = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.SSTab = New RENVEVIATab()
        Me.SSTab_ConstraintSets = New RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.TVW_Constraints = New System.Windows.Forms.TreeView()
        Me.LBL_Constraints = New System.Windows.Forms.Label()
        Me.SSTab_RangeSets = New RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.TVW_RangeSets = New System.Windows.Forms.TreeView()
        Me.LBL_RangeSets = New System.Windows.Forms.Label()
        Me.SSTab_Linking = New RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.TVW_Links = New System.Windows.Forms.TreeView()
        Me.LBL_LinkHeader = New System.Windows.Forms.Label()
        Me.LBL_NumberOfDesignVariables = New System.Windows.Forms.Label()
        Me.LBL_NumberOfLinkedPipesHdr = New System.Windows.Forms.Label()
        Me.LBL_NumberOfLinkedPipes = New System.Windows.Forms.Label()
        Me.LBL_NumberUnoptimizedPipesHdr = New System.Windows.Forms.Label()
        Me.LBL_NumberUnoptimizedPipes = New System.Windows.Forms.Label()
        Me.LBL_DVHeader = New System.Windows.Forms.Label()
        Me.SSTab_CostDatabases = New RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.TVW_CostDBs = New System.Windows.Forms.TreeView()
        Me.LBL_CostDB = New System.Windows.Forms.Label()
        Me.LST_Summary = New RENVEVIAListBox()
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab.SuspendLayout()
        Me.SSTab_ConstraintSets.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.SSTab_RangeSets.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.SSTab_Linking.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.SSTab_CostDatabases.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_ExpandNode
        '
        Me.BTN_ExpandNode.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandNode.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandNode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandNode.Image = My.Resources.tb_ExpandTree
        Me.BTN_ExpandNode.Location = New System.Drawing.Point(513, 54)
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
        Me.BTN_CollapseTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CollapseTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CollapseTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CollapseTree.Image = My.Resources.tb_CollapseTree
        Me.BTN_CollapseTree.Location = New System.Drawing.Point(537, 54)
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
        Me.BTN_ExpandTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandTree.Image = My.Resources.tb_ExpandAllTree
        Me.BTN_ExpandTree.Location = New System.Drawing.Point(489, 54)
        Me.BTN_ExpandTree.Name = "BTN_ExpandTree"
        Me.BTN_ExpandTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandTree.Size = New System.Drawing.Size(24, 24)
        Me.BTN_ExpandTree.TabIndex = 3
        Me.BTN_ExpandTree.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree, "Expand Entire Tree")
        Me.BTN_ExpandTree.UseVisualStyleBackColor = False
        '
        'BTN_File
        '
        Me.BTN_File.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_File.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_File.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_File.Image = My.Resources.aft16_Save_Tick
        Me.BTN_File.Location = New System.Drawing.Point(465, 54)
        Me.BTN_File.Name = "BTN_File"
        Me.BTN_File.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_File.Size = New System.Drawing.Size(24, 24)
        Me.BTN_File.TabIndex = 2
        Me.BTN_File.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_File, "Saves list to file")
        Me.BTN_File.UseVisualStyleBackColor = False
        '
        'BTN_Copy
        '
        Me.BTN_Copy.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Copy.Image = My.Resources.aft16_Copy
        Me.BTN_Copy.Location = New System.Drawing.Point(441, 54)
        Me.BTN_Copy.Name = "BTN_Copy"
        Me.BTN_Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Copy.Size = New System.Drawing.Size(24, 24)
        Me.BTN_Copy.TabIndex = 1
        Me.BTN_Copy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Copy, "Copies list to Clipboard")
        Me.BTN_Copy.UseVisualStyleBackColor = False
        '
        'BTN_Close
        '
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.aft16_close
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(595, 34)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Close.TabIndex = 7
        Me.BTN_Close.Text = "     Close"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(595, 67)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 8
        Me.BTN_Help.Text = "   &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'SSTab
        '
        Me.SSTab.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.SSTab.Controls.Add(Me.SSTab_ConstraintSets)
        Me.SSTab.Controls.Add(Me.SSTab_RangeSets)
        Me.SSTab.Controls.Add(Me.SSTab_Linking)
        Me.SSTab.Controls.Add(Me.SSTab_CostDatabases)
        Me.SSTab.ImageList = Nothing
        Me.SSTab.Location = New System.Drawing.Point(19, 11)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.SelectedTab = Me.SSTab_ConstraintSets
        Me.SSTab.SelectedTabPage = Me.SSTab_ConstraintSets
        Me.SSTab.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.SSTab.ShowTabs = True
        Me.SSTab.Size = New System.Drawing.Size(564, 468)
        Me.SSTab.TabIndex = 0
        Me.SSTab.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.SSTab_ConstraintSets, Me.SSTab_RangeSets, Me.SSTab_Linking, Me.SSTab_CostDatabases})
        Me.SSTab.TabsSpacing = 0
        '
        'SSTab_ConstraintSets
        '
        Me.SSTab_ConstraintSets.Controls.Add(Me._FRM_TabFolder_0)
        Me.SSTab_ConstraintSets.Name = "SSTab_ConstraintSets"
        Me.SSTab_ConstraintSets.Size = New System.Drawing.Size(562, 443)
        Me.SSTab_ConstraintSets.TabVisible = True
        Me.SSTab_ConstraintSets.Text = "  &Design Requirements "
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.TVW_Constraints)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Constraints)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(562, 443)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'TVW_Constraints
        '
        Me.TVW_Constraints.Location = New System.Drawing.Point(23, 45)
        Me.TVW_Constraints.Name = "TVW_Constraints"
        Me.TVW_Constraints.Size = New System.Drawing.Size(516, 377)
        Me.TVW_Constraints.TabIndex = 1
        '
        'LBL_Constraints
        '
        Me.LBL_Constraints.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Constraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Constraints.Location = New System.Drawing.Point(22, 27)
        Me.LBL_Constraints.Name = "LBL_Constraints"
        Me.LBL_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Constraints.Size = New System.Drawing.Size(247, 15)
        Me.LBL_Constraints.TabIndex = 0
        Me.LBL_Constraints.Text = "Design Requirement Usage:"
        '
        'SSTab_RangeSets
        '
        Me.SSTab_RangeSets.Controls.Add(Me._FRM_TabFolder_1)
        Me.SSTab_RangeSets.Name = "SSTab_RangeSets"
        Me.SSTab_RangeSets.Size = New System.Drawing.Size(562, 443)
        Me.SSTab_RangeSets.TabVisible = True
        Me.SSTab_RangeSets.Text = "   &Candidate Sets  "
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.TVW_RangeSets)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_RangeSets)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(562, 443)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'TVW_RangeSets
        '
        Me.TVW_RangeSets.Location = New System.Drawing.Point(23, 45)
        Me.TVW_RangeSets.Name = "TVW_RangeSets"
        Me.TVW_RangeSets.Size = New System.Drawing.Size(516, 377)
        Me.TVW_RangeSets.TabIndex = 1
        '
        'LBL_RangeSets
        '
        Me.LBL_RangeSets.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RangeSets.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RangeSets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RangeSets.Location = New System.Drawing.Point(22, 27)
        Me.LBL_RangeSets.Name = "LBL_RangeSets"
        Me.LBL_RangeSets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RangeSets.Size = New System.Drawing.Size(247, 15)
        Me.LBL_RangeSets.TabIndex = 0
        Me.LBL_RangeSets.Text = "Candidate Set Usage:"
        '
        'SSTab_Linking
        '
        Me.SSTab_Linking.Controls.Add(Me._FRM_TabFolder_2)
        Me.SSTab_Linking.Name = "SSTab_Linking"
        Me.SSTab_Linking.Size = New System.Drawing.Size(562, 443)
        Me.SSTab_Linking.TabVisible = True
        Me.SSTab_Linking.Text = "  C&ommon Size Groups  "
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.TVW_Links)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LinkHeader)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_NumberOfDesignVariables)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_NumberOfLinkedPipesHdr)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_NumberOfLinkedPipes)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_NumberUnoptimizedPipesHdr)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_NumberUnoptimizedPipes)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_DVHeader)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(562, 443)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'TVW_Links
        '
        Me.TVW_Links.Location = New System.Drawing.Point(23, 45)
        Me.TVW_Links.Name = "TVW_Links"
        Me.TVW_Links.Size = New System.Drawing.Size(516, 322)
        Me.TVW_Links.TabIndex = 1
        '
        'LBL_LinkHeader
        '
        Me.LBL_LinkHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LinkHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LinkHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LinkHeader.Location = New System.Drawing.Point(22, 27)
        Me.LBL_LinkHeader.Name = "LBL_LinkHeader"
        Me.LBL_LinkHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LinkHeader.Size = New System.Drawing.Size(247, 15)
        Me.LBL_LinkHeader.TabIndex = 0
        Me.LBL_LinkHeader.Text = "Common Size Group Relationships:"
        '
        'LBL_NumberOfDesignVariables
        '
        Me.LBL_NumberOfDesignVariables.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumberOfDesignVariables.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumberOfDesignVariables.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumberOfDesignVariables.Location = New System.Drawing.Point(292, 377)
        Me.LBL_NumberOfDesignVariables.Name = "LBL_NumberOfDesignVariables"
        Me.LBL_NumberOfDesignVariables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumberOfDesignVariables.Size = New System.Drawing.Size(54, 15)
        Me.LBL_NumberOfDesignVariables.TabIndex = 3
        Me.LBL_NumberOfDesignVariables.Text = "0"
        '
        'LBL_NumberOfLinkedPipesHdr
        '
        Me.LBL_NumberOfLinkedPipesHdr.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumberOfLinkedPipesHdr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumberOfLinkedPipesHdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumberOfLinkedPipesHdr.Location = New System.Drawing.Point(25, 396)
        Me.LBL_NumberOfLinkedPipesHdr.Name = "LBL_NumberOfLinkedPipesHdr"
        Me.LBL_NumberOfLinkedPipesHdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumberOfLinkedPipesHdr.Size = New System.Drawing.Size(212, 15)
        Me.LBL_NumberOfLinkedPipesHdr.TabIndex = 4
        Me.LBL_NumberOfLinkedPipesHdr.Text = "Number of Pipes in Common Size Groups:"
        '
        'LBL_NumberOfLinkedPipes
        '
        Me.LBL_NumberOfLinkedPipes.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumberOfLinkedPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumberOfLinkedPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumberOfLinkedPipes.Location = New System.Drawing.Point(292, 396)
        Me.LBL_NumberOfLinkedPipes.Name = "LBL_NumberOfLinkedPipes"
        Me.LBL_NumberOfLinkedPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumberOfLinkedPipes.Size = New System.Drawing.Size(54, 15)
        Me.LBL_NumberOfLinkedPipes.TabIndex = 5
        Me.LBL_NumberOfLinkedPipes.Text = "0"
        '
        'LBL_NumberUnoptimizedPipesHdr
        '
        Me.LBL_NumberUnoptimizedPipesHdr.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumberUnoptimizedPipesHdr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumberUnoptimizedPipesHdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumberUnoptimizedPipesHdr.Location = New System.Drawing.Point(25, 416)
        Me.LBL_NumberUnoptimizedPipesHdr.Name = "LBL_NumberUnoptimizedPipesHdr"
        Me.LBL_NumberUnoptimizedPipesHdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumberUnoptimizedPipesHdr.Size = New System.Drawing.Size(175, 15)
        Me.LBL_NumberUnoptimizedPipesHdr.TabIndex = 6
        Me.LBL_NumberUnoptimizedPipesHdr.Text = "Number of Pipes Not in Group:"
        '
        'LBL_NumberUnoptimizedPipes
        '
        Me.LBL_NumberUnoptimizedPipes.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumberUnoptimizedPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumberUnoptimizedPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumberUnoptimizedPipes.Location = New System.Drawing.Point(292, 416)
        Me.LBL_NumberUnoptimizedPipes.Name = "LBL_NumberUnoptimizedPipes"
        Me.LBL_NumberUnoptimizedPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumberUnoptimizedPipes.Size = New System.Drawing.Size(54, 15)
        Me.LBL_NumberUnoptimizedPipes.TabIndex = 7
        Me.LBL_NumberUnoptimizedPipes.Text = "0"
        '
        'LBL_DVHeader
        '
        Me.LBL_DVHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DVHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DVHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DVHeader.Location = New System.Drawing.Point(25, 377)
        Me.LBL_DVHeader.Name = "LBL_DVHeader"
        Me.LBL_DVHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DVHeader.Size = New System.Drawing.Size(266, 15)
        Me.LBL_DVHeader.TabIndex = 2
        Me.LBL_DVHeader.Text = "Number of Pipes Sized (CSGs and Not in Group):"
        '
        'SSTab_CostDatabases
        '
        Me.SSTab_CostDatabases.Controls.Add(Me._FRM_TabFolder_3)
        Me.SSTab_CostDatabases.Name = "SSTab_CostDatabases"
        Me.SSTab_CostDatabases.Size = New System.Drawing.Size(562, 443)
        Me.SSTab_CostDatabases.TabVisible = True
        Me.SSTab_CostDatabases.Text = "  Cost &Libraries  "
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.TVW_CostDBs)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_CostDB)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(562, 443)
        Me._FRM_TabFolder_3.TabIndex = 0
        Me._FRM_TabFolder_3.Text = "Frame1"
        '
        'TVW_CostDBs
        '
        Me.TVW_CostDBs.Location = New System.Drawing.Point(23, 45)
        Me.TVW_CostDBs.Name = "TVW_CostDBs"
        Me.TVW_CostDBs.Size = New System.Drawing.Size(516, 377)
        Me.TVW_CostDBs.TabIndex = 1
        '
        'LBL_CostDB
        '
        Me.LBL_CostDB.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CostDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CostDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CostDB.Location = New System.Drawing.Point(22, 27)
        Me.LBL_CostDB.Name = "LBL_CostDB"
        Me.LBL_CostDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CostDB.Size = New System.Drawing.Size(247, 15)
        Me.LBL_CostDB.TabIndex = 0
        Me.LBL_CostDB.Text = "Cost Library Usage:"
        '
        'LST_Summary
        '
        Me.LST_Summary.FormattingEnabled = True
        Me.LST_Summary.Location = New System.Drawing.Point(599, 345)
        Me.LST_Summary.Name = "LST_Summary"
        Me.LST_Summary.SelectedIndexLast = 0
        Me.LST_Summary.Size = New System.Drawing.Size(85, 82)
        Me.LST_Summary.TabIndex = 6
        '
        'OptSummaryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(694, 499)
        Me.Controls.Add(Me.LST_Summary)
        Me.Controls.Add(Me.BTN_ExpandNode)
        Me.Controls.Add(Me.BTN_CollapseTree)
        Me.Controls.Add(Me.BTN_ExpandTree)
        Me.Controls.Add(Me.BTN_File)
        Me.Controls.Add(Me.BTN_Copy)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.SSTab)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptSummaryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Text = "Sizing Summary"
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab.ResumeLayout(False)
        Me.SSTab_ConstraintSets.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me.SSTab_RangeSets.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.SSTab_Linking.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.SSTab_CostDatabases.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
