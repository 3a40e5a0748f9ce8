<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupMgr_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Call CommonControls.InitListControls(Me)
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
	Public WithEvents OPT_Filters_Independent As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Filters_ChangeTogether As System.Windows.Forms.RadioButton
	Public WithEvents FRM_Filters As System.Windows.Forms.GroupBox
	Public WithEvents OPT_DisplayPipes_Selected As System.Windows.Forms.RadioButton
	Public WithEvents OPT_DisplayPipes_All As System.Windows.Forms.RadioButton
	Public WithEvents BTN_SelectPipes_None As System.Windows.Forms.Button
	Public WithEvents LST_ShowPipes As RENVEVIACheckedListBox
	Public WithEvents BTN_SelectPipes_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectSpecialPipes As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipes_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipes_Workspace As System.Windows.Forms.Button
	Public WithEvents LBL_PipeCount As System.Windows.Forms.Label
	Public WithEvents FRM_ShowPipes As System.Windows.Forms.GroupBox
	Public WithEvents OPT_DisplayJcts_Selected As System.Windows.Forms.RadioButton
	Public WithEvents OPT_DisplayJcts_All As System.Windows.Forms.RadioButton
	Public WithEvents BTN_SelectSpecialJcts As System.Windows.Forms.Button
	Public WithEvents LST_ShowJcts As RENVEVIACheckedListBox
	Public WithEvents BTN_SelectJcts_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJcts_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJcts_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJcts_Workspace As System.Windows.Forms.Button
	Public WithEvents LBL_JctCount As System.Windows.Forms.Label
	Public WithEvents FRM_ShowJcts As System.Windows.Forms.GroupBox
	Public WithEvents OPT_DisplaySubgroups_Selected As System.Windows.Forms.RadioButton
	Public WithEvents OPT_DisplaySubgroups_All As System.Windows.Forms.RadioButton
	Public WithEvents LST_ShowGroups As RENVEVIACheckedListBox
	Public WithEvents BTN_SelectGroups_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGroups_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGroups_Invert As System.Windows.Forms.Button
	Public WithEvents LBL_SubgroupCount As System.Windows.Forms.Label
	Public WithEvents FRM_ShowGroups As System.Windows.Forms.GroupBox
	Public WithEvents LST_DefinedGroups As RENVEVIAListBox
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents BTN_CreateGroup As System.Windows.Forms.Button
	Public WithEvents BTN_RenameGroup As System.Windows.Forms.Button
	Public WithEvents BTN_DeleteGroup As System.Windows.Forms.Button
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents LBL_DefinedGroups As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupMgr_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OPT_DisplayPipes_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayPipes_All = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayJcts_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayJcts_All = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplaySubgroups_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplaySubgroups_All = New System.Windows.Forms.RadioButton()
        Me.FRM_Filters = New System.Windows.Forms.GroupBox()
        Me.OPT_Filters_Independent = New System.Windows.Forms.RadioButton()
        Me.OPT_Filters_ChangeTogether = New System.Windows.Forms.RadioButton()
        Me.FRM_ShowPipes = New System.Windows.Forms.GroupBox()
        Me.BTN_SelectPipes_None = New System.Windows.Forms.Button()
        Me.LST_ShowPipes = New RENVEVIACheckedListBox()
        Me.BTN_SelectPipes_All = New System.Windows.Forms.Button()
        Me.BTN_SelectSpecialPipes = New System.Windows.Forms.Button()
        Me.BTN_SelectPipes_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectPipes_Workspace = New System.Windows.Forms.Button()
        Me.LBL_PipeCount = New System.Windows.Forms.Label()
        Me.FRM_ShowJcts = New System.Windows.Forms.GroupBox()
        Me.BTN_SelectSpecialJcts = New System.Windows.Forms.Button()
        Me.LST_ShowJcts = New RENVEVIACheckedListBox()
        Me.BTN_SelectJcts_All = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_None = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_Workspace = New System.Windows.Forms.Button()
        Me.LBL_JctCount = New System.Windows.Forms.Label()
        Me.FRM_ShowGroups = New System.Windows.Forms.GroupBox()
        Me.LST_ShowGroups = New RENVEVIACheckedListBox()
        Me.BTN_SelectGroups_All = New System.Windows.Forms.Button()
        Me.BTN_SelectGroups_None = New System.Windows.Forms.Button()
        Me.BTN_SelectGroups_Invert = New System.Windows.Forms.Button()
        Me.LBL_SubgroupCount = New System.Windows.Forms.Label()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_CreateGroup = New System.Windows.Forms.Button()
        Me.BTN_RenameGroup = New System.Windows.Forms.Button()
        Me.BTN_DeleteGroup = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.LBL_DefinedGroups = New System.Windows.Forms.Label()
        Me.LST_DefinedGroups = New RENVEVIAListBox()
        Me.FRM_Filters.SuspendLayout()
        Me.FRM_ShowPipes.SuspendLayout()
        Me.FRM_ShowJcts.SuspendLayout()
        Me.FRM_ShowGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'OPT_DisplayPipes_Selected
        '
        Me.OPT_DisplayPipes_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_Selected.Image = CType(resources.GetObject("OPT_DisplayPipes_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_Selected.Location = New System.Drawing.Point(32, 293)
        Me.OPT_DisplayPipes_Selected.Name = "OPT_DisplayPipes_Selected"
        Me.OPT_DisplayPipes_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayPipes_Selected.TabIndex = 7
        Me.OPT_DisplayPipes_Selected.Tag = "1"
        Me.OPT_DisplayPipes_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayPipes_Selected, "Only Show Pipes Currently Selected")
        Me.OPT_DisplayPipes_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayPipes_All
        '
        Me.OPT_DisplayPipes_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_All.Image = CType(resources.GetObject("OPT_DisplayPipes_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_All.Location = New System.Drawing.Point(10, 293)
        Me.OPT_DisplayPipes_All.Name = "OPT_DisplayPipes_All"
        Me.OPT_DisplayPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayPipes_All.TabIndex = 6
        Me.OPT_DisplayPipes_All.Tag = "0"
        Me.OPT_DisplayPipes_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayPipes_All, "Show All Pipes")
        Me.OPT_DisplayPipes_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplayJcts_Selected
        '
        Me.OPT_DisplayJcts_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayJcts_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayJcts_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayJcts_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayJcts_Selected.Image = CType(resources.GetObject("OPT_DisplayJcts_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayJcts_Selected.Location = New System.Drawing.Point(32, 293)
        Me.OPT_DisplayJcts_Selected.Name = "OPT_DisplayJcts_Selected"
        Me.OPT_DisplayJcts_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayJcts_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayJcts_Selected.TabIndex = 7
        Me.OPT_DisplayJcts_Selected.Tag = "1"
        Me.OPT_DisplayJcts_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayJcts_Selected, "Only Show Junctions Currently Selected")
        Me.OPT_DisplayJcts_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayJcts_All
        '
        Me.OPT_DisplayJcts_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayJcts_All.Image = CType(resources.GetObject("OPT_DisplayJcts_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayJcts_All.Location = New System.Drawing.Point(10, 293)
        Me.OPT_DisplayJcts_All.Name = "OPT_DisplayJcts_All"
        Me.OPT_DisplayJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayJcts_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayJcts_All.TabIndex = 6
        Me.OPT_DisplayJcts_All.Tag = "0"
        Me.OPT_DisplayJcts_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayJcts_All, "Show All Junctions")
        Me.OPT_DisplayJcts_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplaySubgroups_Selected
        '
        Me.OPT_DisplaySubgroups_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplaySubgroups_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplaySubgroups_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplaySubgroups_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplaySubgroups_Selected.Image = CType(resources.GetObject("OPT_DisplaySubgroups_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplaySubgroups_Selected.Location = New System.Drawing.Point(32, 293)
        Me.OPT_DisplaySubgroups_Selected.Name = "OPT_DisplaySubgroups_Selected"
        Me.OPT_DisplaySubgroups_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplaySubgroups_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplaySubgroups_Selected.TabIndex = 5
        Me.OPT_DisplaySubgroups_Selected.Tag = "1"
        Me.OPT_DisplaySubgroups_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplaySubgroups_Selected, "Only Show Subgroups Currently Selected")
        Me.OPT_DisplaySubgroups_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplaySubgroups_All
        '
        Me.OPT_DisplaySubgroups_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplaySubgroups_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplaySubgroups_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplaySubgroups_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplaySubgroups_All.Image = CType(resources.GetObject("OPT_DisplaySubgroups_All.Image"), System.Drawing.Image)
        Me.OPT_DisplaySubgroups_All.Location = New System.Drawing.Point(10, 293)
        Me.OPT_DisplaySubgroups_All.Name = "OPT_DisplaySubgroups_All"
        Me.OPT_DisplaySubgroups_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplaySubgroups_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplaySubgroups_All.TabIndex = 4
        Me.OPT_DisplaySubgroups_All.Tag = "0"
        Me.OPT_DisplaySubgroups_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplaySubgroups_All, "Show All Subgroups")
        Me.OPT_DisplaySubgroups_All.UseVisualStyleBackColor = False
        '
        'FRM_Filters
        '
        Me.FRM_Filters.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Filters.Controls.Add(Me.OPT_Filters_Independent)
        Me.FRM_Filters.Controls.Add(Me.OPT_Filters_ChangeTogether)
        Me.FRM_Filters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Filters.Location = New System.Drawing.Point(590, 17)
        Me.FRM_Filters.Name = "FRM_Filters"
        Me.FRM_Filters.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Filters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Filters.Size = New System.Drawing.Size(193, 69)
        Me.FRM_Filters.TabIndex = 5
        Me.FRM_Filters.TabStop = False
        Me.FRM_Filters.Text = "Filter Options"
        '
        'OPT_Filters_Independent
        '
        Me.OPT_Filters_Independent.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Filters_Independent.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Filters_Independent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Filters_Independent.Location = New System.Drawing.Point(12, 39)
        Me.OPT_Filters_Independent.Name = "OPT_Filters_Independent"
        Me.OPT_Filters_Independent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Filters_Independent.Size = New System.Drawing.Size(158, 19)
        Me.OPT_Filters_Independent.TabIndex = 1
        Me.OPT_Filters_Independent.TabStop = True
        Me.OPT_Filters_Independent.Tag = "1"
        Me.OPT_Filters_Independent.Text = "Fil&ters Work Independently"
        Me.OPT_Filters_Independent.UseVisualStyleBackColor = False
        '
        'OPT_Filters_ChangeTogether
        '
        Me.OPT_Filters_ChangeTogether.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Filters_ChangeTogether.Checked = True
        Me.OPT_Filters_ChangeTogether.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Filters_ChangeTogether.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Filters_ChangeTogether.Location = New System.Drawing.Point(12, 19)
        Me.OPT_Filters_ChangeTogether.Name = "OPT_Filters_ChangeTogether"
        Me.OPT_Filters_ChangeTogether.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Filters_ChangeTogether.Size = New System.Drawing.Size(158, 19)
        Me.OPT_Filters_ChangeTogether.TabIndex = 0
        Me.OPT_Filters_ChangeTogether.TabStop = True
        Me.OPT_Filters_ChangeTogether.Tag = "0"
        Me.OPT_Filters_ChangeTogether.Text = "All &Filters Change Together"
        Me.OPT_Filters_ChangeTogether.UseVisualStyleBackColor = False
        '
        'FRM_ShowPipes
        '
        Me.FRM_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShowPipes.Controls.Add(Me.OPT_DisplayPipes_Selected)
        Me.FRM_ShowPipes.Controls.Add(Me.OPT_DisplayPipes_All)
        Me.FRM_ShowPipes.Controls.Add(Me.BTN_SelectPipes_None)
        Me.FRM_ShowPipes.Controls.Add(Me.LST_ShowPipes)
        Me.FRM_ShowPipes.Controls.Add(Me.BTN_SelectPipes_All)
        Me.FRM_ShowPipes.Controls.Add(Me.BTN_SelectSpecialPipes)
        Me.FRM_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Invert)
        Me.FRM_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Workspace)
        Me.FRM_ShowPipes.Controls.Add(Me.LBL_PipeCount)
        Me.FRM_ShowPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShowPipes.Location = New System.Drawing.Point(12, 150)
        Me.FRM_ShowPipes.Name = "FRM_ShowPipes"
        Me.FRM_ShowPipes.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShowPipes.Size = New System.Drawing.Size(249, 323)
        Me.FRM_ShowPipes.TabIndex = 6
        Me.FRM_ShowPipes.TabStop = False
        Me.FRM_ShowPipes.Text = "&Pipes in Group"
        '
        'BTN_SelectPipes_None
        '
        Me.BTN_SelectPipes_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_None.Location = New System.Drawing.Point(35, 266)
        Me.BTN_SelectPipes_None.Name = "BTN_SelectPipes_None"
        Me.BTN_SelectPipes_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_None.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectPipes_None.TabIndex = 2
        Me.BTN_SelectPipes_None.Tag = "1"
        Me.BTN_SelectPipes_None.Text = "N&one"
        Me.BTN_SelectPipes_None.UseVisualStyleBackColor = False
        '
        'LST_ShowPipes
        '
        Me.LST_ShowPipes.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowPipes.CheckOnClick = True
        Me.LST_ShowPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowPipes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowPipes.Location = New System.Drawing.Point(10, 17)
        Me.LST_ShowPipes.Name = "LST_ShowPipes"
        Me.LST_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowPipes.SelectedIndexLast = 0
        Me.LST_ShowPipes.Size = New System.Drawing.Size(228, 244)
        Me.LST_ShowPipes.TabIndex = 0
        '
        'BTN_SelectPipes_All
        '
        Me.BTN_SelectPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_All.Location = New System.Drawing.Point(10, 266)
        Me.BTN_SelectPipes_All.Name = "BTN_SelectPipes_All"
        Me.BTN_SelectPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_All.Size = New System.Drawing.Size(26, 22)
        Me.BTN_SelectPipes_All.TabIndex = 1
        Me.BTN_SelectPipes_All.Tag = "0"
        Me.BTN_SelectPipes_All.Text = "All"
        Me.BTN_SelectPipes_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectSpecialPipes
        '
        Me.BTN_SelectSpecialPipes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialPipes.Location = New System.Drawing.Point(185, 266)
        Me.BTN_SelectSpecialPipes.Name = "BTN_SelectSpecialPipes"
        Me.BTN_SelectSpecialPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialPipes.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialPipes.TabIndex = 5
        Me.BTN_SelectSpecialPipes.Text = "Spe&cial..."
        Me.BTN_SelectSpecialPipes.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Invert
        '
        Me.BTN_SelectPipes_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Invert.Location = New System.Drawing.Point(75, 266)
        Me.BTN_SelectPipes_Invert.Name = "BTN_SelectPipes_Invert"
        Me.BTN_SelectPipes_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectPipes_Invert.TabIndex = 3
        Me.BTN_SelectPipes_Invert.Tag = "2"
        Me.BTN_SelectPipes_Invert.Text = "Invert"
        Me.BTN_SelectPipes_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Workspace
        '
        Me.BTN_SelectPipes_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Workspace.Location = New System.Drawing.Point(116, 266)
        Me.BTN_SelectPipes_Workspace.Name = "BTN_SelectPipes_Workspace"
        Me.BTN_SelectPipes_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectPipes_Workspace.TabIndex = 4
        Me.BTN_SelectPipes_Workspace.Tag = "3"
        Me.BTN_SelectPipes_Workspace.Text = "Workspace"
        Me.BTN_SelectPipes_Workspace.UseVisualStyleBackColor = False
        '
        'LBL_PipeCount
        '
        Me.LBL_PipeCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeCount.Location = New System.Drawing.Point(60, 297)
        Me.LBL_PipeCount.Name = "LBL_PipeCount"
        Me.LBL_PipeCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeCount.Size = New System.Drawing.Size(186, 15)
        Me.LBL_PipeCount.TabIndex = 8
        Me.LBL_PipeCount.Text = "Selected:"
        '
        'FRM_ShowJcts
        '
        Me.FRM_ShowJcts.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShowJcts.Controls.Add(Me.OPT_DisplayJcts_Selected)
        Me.FRM_ShowJcts.Controls.Add(Me.OPT_DisplayJcts_All)
        Me.FRM_ShowJcts.Controls.Add(Me.BTN_SelectSpecialJcts)
        Me.FRM_ShowJcts.Controls.Add(Me.LST_ShowJcts)
        Me.FRM_ShowJcts.Controls.Add(Me.BTN_SelectJcts_All)
        Me.FRM_ShowJcts.Controls.Add(Me.BTN_SelectJcts_None)
        Me.FRM_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Invert)
        Me.FRM_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Workspace)
        Me.FRM_ShowJcts.Controls.Add(Me.LBL_JctCount)
        Me.FRM_ShowJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShowJcts.Location = New System.Drawing.Point(273, 150)
        Me.FRM_ShowJcts.Name = "FRM_ShowJcts"
        Me.FRM_ShowJcts.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShowJcts.Size = New System.Drawing.Size(249, 323)
        Me.FRM_ShowJcts.TabIndex = 7
        Me.FRM_ShowJcts.TabStop = False
        Me.FRM_ShowJcts.Text = "&Junctions in Group"
        '
        'BTN_SelectSpecialJcts
        '
        Me.BTN_SelectSpecialJcts.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialJcts.Location = New System.Drawing.Point(185, 265)
        Me.BTN_SelectSpecialJcts.Name = "BTN_SelectSpecialJcts"
        Me.BTN_SelectSpecialJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialJcts.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialJcts.TabIndex = 5
        Me.BTN_SelectSpecialJcts.Text = "Spec&ial..."
        Me.BTN_SelectSpecialJcts.UseVisualStyleBackColor = False
        '
        'LST_ShowJcts
        '
        Me.LST_ShowJcts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowJcts.CheckOnClick = True
        Me.LST_ShowJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowJcts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowJcts.Location = New System.Drawing.Point(10, 17)
        Me.LST_ShowJcts.Name = "LST_ShowJcts"
        Me.LST_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowJcts.SelectedIndexLast = 0
        Me.LST_ShowJcts.Size = New System.Drawing.Size(227, 244)
        Me.LST_ShowJcts.TabIndex = 0
        '
        'BTN_SelectJcts_All
        '
        Me.BTN_SelectJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_All.Location = New System.Drawing.Point(10, 265)
        Me.BTN_SelectJcts_All.Name = "BTN_SelectJcts_All"
        Me.BTN_SelectJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_All.Size = New System.Drawing.Size(26, 22)
        Me.BTN_SelectJcts_All.TabIndex = 1
        Me.BTN_SelectJcts_All.Tag = "0"
        Me.BTN_SelectJcts_All.Text = "All"
        Me.BTN_SelectJcts_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_None
        '
        Me.BTN_SelectJcts_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_None.Location = New System.Drawing.Point(35, 265)
        Me.BTN_SelectJcts_None.Name = "BTN_SelectJcts_None"
        Me.BTN_SelectJcts_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_None.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectJcts_None.TabIndex = 2
        Me.BTN_SelectJcts_None.Tag = "1"
        Me.BTN_SelectJcts_None.Text = "N&one"
        Me.BTN_SelectJcts_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_Invert
        '
        Me.BTN_SelectJcts_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Invert.Location = New System.Drawing.Point(75, 265)
        Me.BTN_SelectJcts_Invert.Name = "BTN_SelectJcts_Invert"
        Me.BTN_SelectJcts_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectJcts_Invert.TabIndex = 3
        Me.BTN_SelectJcts_Invert.Tag = "2"
        Me.BTN_SelectJcts_Invert.Text = "Invert"
        Me.BTN_SelectJcts_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_Workspace
        '
        Me.BTN_SelectJcts_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Workspace.Location = New System.Drawing.Point(116, 265)
        Me.BTN_SelectJcts_Workspace.Name = "BTN_SelectJcts_Workspace"
        Me.BTN_SelectJcts_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectJcts_Workspace.TabIndex = 4
        Me.BTN_SelectJcts_Workspace.Tag = "3"
        Me.BTN_SelectJcts_Workspace.Text = "Workspace"
        Me.BTN_SelectJcts_Workspace.UseVisualStyleBackColor = False
        '
        'LBL_JctCount
        '
        Me.LBL_JctCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_JctCount.Location = New System.Drawing.Point(60, 297)
        Me.LBL_JctCount.Name = "LBL_JctCount"
        Me.LBL_JctCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctCount.Size = New System.Drawing.Size(186, 15)
        Me.LBL_JctCount.TabIndex = 8
        Me.LBL_JctCount.Text = "Selected:"
        '
        'FRM_ShowGroups
        '
        Me.FRM_ShowGroups.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShowGroups.Controls.Add(Me.OPT_DisplaySubgroups_Selected)
        Me.FRM_ShowGroups.Controls.Add(Me.OPT_DisplaySubgroups_All)
        Me.FRM_ShowGroups.Controls.Add(Me.LST_ShowGroups)
        Me.FRM_ShowGroups.Controls.Add(Me.BTN_SelectGroups_All)
        Me.FRM_ShowGroups.Controls.Add(Me.BTN_SelectGroups_None)
        Me.FRM_ShowGroups.Controls.Add(Me.BTN_SelectGroups_Invert)
        Me.FRM_ShowGroups.Controls.Add(Me.LBL_SubgroupCount)
        Me.FRM_ShowGroups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShowGroups.Location = New System.Drawing.Point(534, 150)
        Me.FRM_ShowGroups.Name = "FRM_ShowGroups"
        Me.FRM_ShowGroups.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ShowGroups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShowGroups.Size = New System.Drawing.Size(249, 323)
        Me.FRM_ShowGroups.TabIndex = 8
        Me.FRM_ShowGroups.TabStop = False
        Me.FRM_ShowGroups.Text = "&Subgroups in Group"
        '
        'LST_ShowGroups
        '
        Me.LST_ShowGroups.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowGroups.CheckOnClick = True
        Me.LST_ShowGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowGroups.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowGroups.Location = New System.Drawing.Point(10, 17)
        Me.LST_ShowGroups.Name = "LST_ShowGroups"
        Me.LST_ShowGroups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowGroups.SelectedIndexLast = 0
        Me.LST_ShowGroups.Size = New System.Drawing.Size(227, 244)
        Me.LST_ShowGroups.TabIndex = 0
        '
        'BTN_SelectGroups_All
        '
        Me.BTN_SelectGroups_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGroups_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGroups_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGroups_All.Location = New System.Drawing.Point(10, 265)
        Me.BTN_SelectGroups_All.Name = "BTN_SelectGroups_All"
        Me.BTN_SelectGroups_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGroups_All.Size = New System.Drawing.Size(26, 22)
        Me.BTN_SelectGroups_All.TabIndex = 1
        Me.BTN_SelectGroups_All.Tag = "0"
        Me.BTN_SelectGroups_All.Text = "All"
        Me.BTN_SelectGroups_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectGroups_None
        '
        Me.BTN_SelectGroups_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGroups_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGroups_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGroups_None.Location = New System.Drawing.Point(35, 265)
        Me.BTN_SelectGroups_None.Name = "BTN_SelectGroups_None"
        Me.BTN_SelectGroups_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGroups_None.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectGroups_None.TabIndex = 2
        Me.BTN_SelectGroups_None.Tag = "1"
        Me.BTN_SelectGroups_None.Text = "N&one"
        Me.BTN_SelectGroups_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectGroups_Invert
        '
        Me.BTN_SelectGroups_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGroups_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGroups_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGroups_Invert.Location = New System.Drawing.Point(75, 265)
        Me.BTN_SelectGroups_Invert.Name = "BTN_SelectGroups_Invert"
        Me.BTN_SelectGroups_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGroups_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectGroups_Invert.TabIndex = 3
        Me.BTN_SelectGroups_Invert.Tag = "2"
        Me.BTN_SelectGroups_Invert.Text = "Invert"
        Me.BTN_SelectGroups_Invert.UseVisualStyleBackColor = False
        '
        'LBL_SubgroupCount
        '
        Me.LBL_SubgroupCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SubgroupCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SubgroupCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_SubgroupCount.Location = New System.Drawing.Point(60, 297)
        Me.LBL_SubgroupCount.Name = "LBL_SubgroupCount"
        Me.LBL_SubgroupCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SubgroupCount.Size = New System.Drawing.Size(185, 15)
        Me.LBL_SubgroupCount.TabIndex = 6
        Me.LBL_SubgroupCount.Text = "Selected:"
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
        Me.BTN_Cancel.Location = New System.Drawing.Point(589, 480)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 10
        Me.BTN_Cancel.Text = "  Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_CreateGroup
        '
        Me.BTN_CreateGroup.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CreateGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CreateGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CreateGroup.Location = New System.Drawing.Point(362, 23)
        Me.BTN_CreateGroup.Name = "BTN_CreateGroup"
        Me.BTN_CreateGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CreateGroup.Size = New System.Drawing.Size(110, 21)
        Me.BTN_CreateGroup.TabIndex = 2
        Me.BTN_CreateGroup.Text = "Create &Group..."
        Me.BTN_CreateGroup.UseVisualStyleBackColor = False
        '
        'BTN_RenameGroup
        '
        Me.BTN_RenameGroup.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RenameGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RenameGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RenameGroup.Location = New System.Drawing.Point(362, 51)
        Me.BTN_RenameGroup.Name = "BTN_RenameGroup"
        Me.BTN_RenameGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RenameGroup.Size = New System.Drawing.Size(110, 21)
        Me.BTN_RenameGroup.TabIndex = 3
        Me.BTN_RenameGroup.Text = "&Rename Group..."
        Me.BTN_RenameGroup.UseVisualStyleBackColor = False
        '
        'BTN_DeleteGroup
        '
        Me.BTN_DeleteGroup.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteGroup.Location = New System.Drawing.Point(362, 81)
        Me.BTN_DeleteGroup.Name = "BTN_DeleteGroup"
        Me.BTN_DeleteGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteGroup.Size = New System.Drawing.Size(110, 21)
        Me.BTN_DeleteGroup.TabIndex = 4
        Me.BTN_DeleteGroup.Text = "&Delete Group"
        Me.BTN_DeleteGroup.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(693, 480)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 11
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(493, 480)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 9
        Me.BTN_OK.Text = "O&K"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'LBL_DefinedGroups
        '
        Me.LBL_DefinedGroups.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DefinedGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DefinedGroups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DefinedGroups.Location = New System.Drawing.Point(12, 8)
        Me.LBL_DefinedGroups.Name = "LBL_DefinedGroups"
        Me.LBL_DefinedGroups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DefinedGroups.Size = New System.Drawing.Size(339, 18)
        Me.LBL_DefinedGroups.TabIndex = 0
        Me.LBL_DefinedGroups.Text = "E&xisting Groups:"
        '
        'LST_DefinedGroups
        '
        Me.LST_DefinedGroups.BackColor = System.Drawing.SystemColors.Window
        Me.LST_DefinedGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_DefinedGroups.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_DefinedGroups.Location = New System.Drawing.Point(12, 22)
        Me.LST_DefinedGroups.Name = "LST_DefinedGroups"
        Me.LST_DefinedGroups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_DefinedGroups.SelectedIndexLast = 0
        Me.LST_DefinedGroups.Size = New System.Drawing.Size(335, 121)
        Me.LST_DefinedGroups.Sorted = True
        Me.LST_DefinedGroups.TabIndex = 1
        '
        'GroupMgr_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(794, 509)
        Me.Controls.Add(Me.FRM_Filters)
        Me.Controls.Add(Me.FRM_ShowPipes)
        Me.Controls.Add(Me.FRM_ShowJcts)
        Me.Controls.Add(Me.FRM_ShowGroups)
        Me.Controls.Add(Me.LST_DefinedGroups)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_CreateGroup)
        Me.Controls.Add(Me.BTN_RenameGroup)
        Me.Controls.Add(Me.BTN_DeleteGroup)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.LBL_DefinedGroups)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupManagerForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Group Manager"
        Me.FRM_Filters.ResumeLayout(False)
        Me.FRM_ShowPipes.ResumeLayout(False)
        Me.FRM_ShowJcts.ResumeLayout(False)
        Me.FRM_ShowGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
