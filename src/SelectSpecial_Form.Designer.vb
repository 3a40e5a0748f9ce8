<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSpecial_Form
#Region "Windows Form Designer generated code "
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
	Public WithEvents BTN_Deselect_Junctions As System.Windows.Forms.Button
	Public WithEvents BTN_Select_Junctions As System.Windows.Forms.Button
	Public WithEvents CMB_SelectionType As RENVEVIAComboBox
	Public WithEvents CMB_SubSelectionType As RENVEVIAComboBox
	Public WithEvents TXT_To As System.Windows.Forms.TextBox
	Public WithEvents TXT_From As System.Windows.Forms.TextBox
	Public WithEvents BTN_Deselect_Pipes As System.Windows.Forms.Button
	Public WithEvents BTN_Select_Pipes As System.Windows.Forms.Button
    Public WithEvents CMB_Units As UnitComboBox
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents OPT_DisplayPipes_All As System.Windows.Forms.RadioButton
	Public WithEvents OPT_DisplayPipes_Selected As System.Windows.Forms.RadioButton
	Public WithEvents BTN_SelectPipes_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipes_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectPipes_None As System.Windows.Forms.Button
    Public WithEvents LST_ShowPipes As RENVEVIACheckedListBox
	Public WithEvents LBL_PipeCount As System.Windows.Forms.Label
	Public WithEvents FRA_ShowPipes As System.Windows.Forms.GroupBox
	Public WithEvents OPT_DisplayJcts_All As System.Windows.Forms.RadioButton
	Public WithEvents OPT_DisplayJcts_Selected As System.Windows.Forms.RadioButton
	Public WithEvents BTN_SelectJcts_All As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJcts_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectJcts_None As System.Windows.Forms.Button
    Public WithEvents LST_ShowJcts As RENVEVIACheckedListBox
	Public WithEvents LBL_JctCount As System.Windows.Forms.Label
	Public WithEvents FRA_ShowJcts As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents LBL_Comment As System.Windows.Forms.Label
	Public WithEvents LBL_From As System.Windows.Forms.Label
	Public WithEvents LBL_Range As System.Windows.Forms.Label
	Public WithEvents LBL_SubSelectionType As System.Windows.Forms.Label
	Public WithEvents LBL_SelectionType As System.Windows.Forms.Label
	Public WithEvents LBL_To As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectSpecial_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OPT_DisplayPipes_All = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayPipes_Selected = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayJcts_All = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayJcts_Selected = New System.Windows.Forms.RadioButton
        Me.BTN_SetColors = New System.Windows.Forms.Button
        Me.BTN_Deselect_Junctions = New System.Windows.Forms.Button
        Me.BTN_Select_Junctions = New System.Windows.Forms.Button
        Me.TXT_To = New System.Windows.Forms.TextBox
        Me.TXT_From = New System.Windows.Forms.TextBox
        Me.BTN_Deselect_Pipes = New System.Windows.Forms.Button
        Me.BTN_Select_Pipes = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.FRA_ShowPipes = New System.Windows.Forms.GroupBox
        Me.BTN_SelectPipes_All = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_None = New System.Windows.Forms.Button
        Me.LST_ShowPipes = New RENVEVIACheckedListBox
        Me.LBL_PipeCount = New System.Windows.Forms.Label
        Me.FRA_ShowJcts = New System.Windows.Forms.GroupBox
        Me.BTN_SelectJcts_All = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_None = New System.Windows.Forms.Button
        Me.LST_ShowJcts = New RENVEVIACheckedListBox
        Me.LBL_JctCount = New System.Windows.Forms.Label
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.LBL_Comment = New System.Windows.Forms.Label
        Me.LBL_From = New System.Windows.Forms.Label
        Me.LBL_Range = New System.Windows.Forms.Label
        Me.LBL_SubSelectionType = New System.Windows.Forms.Label
        Me.LBL_SelectionType = New System.Windows.Forms.Label
        Me.LBL_To = New System.Windows.Forms.Label
        Me.LBL_PipeLineColor = New System.Windows.Forms.Label
        Me.LBL_PipeColor = New System.Windows.Forms.Label
        Me.CMB_SelectionType = New RENVEVIAComboBox
        Me.CMB_SubSelectionType = New RENVEVIAComboBox
        Me.CMB_Units = New UnitComboBox
        Me.TXT_NoteSearch = New System.Windows.Forms.TextBox
        Me.LBL_NoteSearch = New System.Windows.Forms.Label
        Me.FRA_ShowPipes.SuspendLayout()
        Me.FRA_ShowJcts.SuspendLayout()
        Me.SuspendLayout()
        '
        'OPT_DisplayPipes_All
        '
        Me.OPT_DisplayPipes_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_All.Image = CType(resources.GetObject("OPT_DisplayPipes_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_All.Location = New System.Drawing.Point(232, 265)
        Me.OPT_DisplayPipes_All.Name = "OPT_DisplayPipes_All"
        Me.OPT_DisplayPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_All.Size = New System.Drawing.Size(24, 22)
        Me.OPT_DisplayPipes_All.TabIndex = 4
        Me.OPT_DisplayPipes_All.Tag = "0"
        Me.OPT_DisplayPipes_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayPipes_All, "Show All Pipes")
        Me.OPT_DisplayPipes_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplayPipes_Selected
        '
        Me.OPT_DisplayPipes_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_Selected.Image = CType(resources.GetObject("OPT_DisplayPipes_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_Selected.Location = New System.Drawing.Point(256, 265)
        Me.OPT_DisplayPipes_Selected.Name = "OPT_DisplayPipes_Selected"
        Me.OPT_DisplayPipes_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_Selected.Size = New System.Drawing.Size(24, 22)
        Me.OPT_DisplayPipes_Selected.TabIndex = 5
        Me.OPT_DisplayPipes_Selected.Tag = "1"
        Me.OPT_DisplayPipes_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayPipes_Selected, "Only Show Pipes Currently Selected")
        Me.OPT_DisplayPipes_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayJcts_All
        '
        Me.OPT_DisplayJcts_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayJcts_All.Image = CType(resources.GetObject("OPT_DisplayJcts_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayJcts_All.Location = New System.Drawing.Point(232, 266)
        Me.OPT_DisplayJcts_All.Name = "OPT_DisplayJcts_All"
        Me.OPT_DisplayJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayJcts_All.Size = New System.Drawing.Size(24, 22)
        Me.OPT_DisplayJcts_All.TabIndex = 4
        Me.OPT_DisplayJcts_All.Tag = "0"
        Me.OPT_DisplayJcts_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayJcts_All, "Show All Junctions")
        Me.OPT_DisplayJcts_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplayJcts_Selected
        '
        Me.OPT_DisplayJcts_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayJcts_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayJcts_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayJcts_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayJcts_Selected.Image = CType(resources.GetObject("OPT_DisplayJcts_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayJcts_Selected.Location = New System.Drawing.Point(256, 266)
        Me.OPT_DisplayJcts_Selected.Name = "OPT_DisplayJcts_Selected"
        Me.OPT_DisplayJcts_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayJcts_Selected.Size = New System.Drawing.Size(24, 22)
        Me.OPT_DisplayJcts_Selected.TabIndex = 5
        Me.OPT_DisplayJcts_Selected.Tag = "1"
        Me.OPT_DisplayJcts_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayJcts_Selected, "Only Show Junctions Currently Selected")
        Me.OPT_DisplayJcts_Selected.UseVisualStyleBackColor = False
        '
        'BTN_SetColors
        '
        Me.BTN_SetColors.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetColors.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetColors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetColors.Image = My.Resources.Resources.aft16_Color_Mode_Spot_Color
        Me.BTN_SetColors.Location = New System.Drawing.Point(177, 41)
        Me.BTN_SetColors.Name = "BTN_SetColors"
        Me.BTN_SetColors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetColors.Size = New System.Drawing.Size(20, 20)
        Me.BTN_SetColors.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BTN_SetColors, "Select Color")
        Me.BTN_SetColors.UseVisualStyleBackColor = False
        Me.BTN_SetColors.Visible = False
        '
        'BTN_Deselect_Junctions
        '
        Me.BTN_Deselect_Junctions.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Deselect_Junctions.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Deselect_Junctions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Deselect_Junctions.Location = New System.Drawing.Point(469, 94)
        Me.BTN_Deselect_Junctions.Name = "BTN_Deselect_Junctions"
        Me.BTN_Deselect_Junctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Deselect_Junctions.Size = New System.Drawing.Size(134, 21)
        Me.BTN_Deselect_Junctions.TabIndex = 18
        Me.BTN_Deselect_Junctions.Tag = "1"
        Me.BTN_Deselect_Junctions.Text = "Deselect &Junctions"
        Me.BTN_Deselect_Junctions.UseVisualStyleBackColor = False
        '
        'BTN_Select_Junctions
        '
        Me.BTN_Select_Junctions.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Junctions.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Junctions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Junctions.Location = New System.Drawing.Point(326, 94)
        Me.BTN_Select_Junctions.Name = "BTN_Select_Junctions"
        Me.BTN_Select_Junctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Junctions.Size = New System.Drawing.Size(134, 21)
        Me.BTN_Select_Junctions.TabIndex = 17
        Me.BTN_Select_Junctions.Tag = "1"
        Me.BTN_Select_Junctions.Text = "v  &Select Junctions  v"
        Me.BTN_Select_Junctions.UseVisualStyleBackColor = False
        '
        'TXT_To
        '
        Me.TXT_To.AcceptsReturn = True
        Me.TXT_To.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_To.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_To.Enabled = False
        Me.TXT_To.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_To.Location = New System.Drawing.Point(213, 63)
        Me.TXT_To.MaxLength = 0
        Me.TXT_To.Name = "TXT_To"
        Me.TXT_To.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_To.Size = New System.Drawing.Size(58, 20)
        Me.TXT_To.TabIndex = 11
        '
        'TXT_From
        '
        Me.TXT_From.AcceptsReturn = True
        Me.TXT_From.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_From.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_From.Enabled = False
        Me.TXT_From.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_From.Location = New System.Drawing.Point(126, 63)
        Me.TXT_From.MaxLength = 0
        Me.TXT_From.Name = "TXT_From"
        Me.TXT_From.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_From.Size = New System.Drawing.Size(58, 20)
        Me.TXT_From.TabIndex = 9
        '
        'BTN_Deselect_Pipes
        '
        Me.BTN_Deselect_Pipes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Deselect_Pipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Deselect_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Deselect_Pipes.Location = New System.Drawing.Point(159, 94)
        Me.BTN_Deselect_Pipes.Name = "BTN_Deselect_Pipes"
        Me.BTN_Deselect_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Deselect_Pipes.Size = New System.Drawing.Size(134, 21)
        Me.BTN_Deselect_Pipes.TabIndex = 15
        Me.BTN_Deselect_Pipes.Tag = "2"
        Me.BTN_Deselect_Pipes.Text = "&Deselect Pipes"
        Me.BTN_Deselect_Pipes.UseVisualStyleBackColor = False
        '
        'BTN_Select_Pipes
        '
        Me.BTN_Select_Pipes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Pipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Pipes.Location = New System.Drawing.Point(16, 94)
        Me.BTN_Select_Pipes.Name = "BTN_Select_Pipes"
        Me.BTN_Select_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Pipes.Size = New System.Drawing.Size(134, 21)
        Me.BTN_Select_Pipes.TabIndex = 14
        Me.BTN_Select_Pipes.Tag = "2"
        Me.BTN_Select_Pipes.Text = "v  Select &Pipes  v"
        Me.BTN_Select_Pipes.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(325, 439)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 20
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'FRA_ShowPipes
        '
        Me.FRA_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowPipes.Controls.Add(Me.OPT_DisplayPipes_All)
        Me.FRA_ShowPipes.Controls.Add(Me.OPT_DisplayPipes_Selected)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_All)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Invert)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_None)
        Me.FRA_ShowPipes.Controls.Add(Me.LST_ShowPipes)
        Me.FRA_ShowPipes.Controls.Add(Me.LBL_PipeCount)
        Me.FRA_ShowPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowPipes.Location = New System.Drawing.Point(16, 118)
        Me.FRA_ShowPipes.Name = "FRA_ShowPipes"
        Me.FRA_ShowPipes.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowPipes.Size = New System.Drawing.Size(294, 317)
        Me.FRA_ShowPipes.TabIndex = 16
        Me.FRA_ShowPipes.TabStop = False
        Me.FRA_ShowPipes.Text = "Pipe Se&lections"
        '
        'BTN_SelectPipes_All
        '
        Me.BTN_SelectPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_All.Location = New System.Drawing.Point(13, 266)
        Me.BTN_SelectPipes_All.Name = "BTN_SelectPipes_All"
        Me.BTN_SelectPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_All.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectPipes_All.TabIndex = 1
        Me.BTN_SelectPipes_All.Tag = "0"
        Me.BTN_SelectPipes_All.Text = "&All"
        Me.BTN_SelectPipes_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Invert
        '
        Me.BTN_SelectPipes_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Invert.Location = New System.Drawing.Point(101, 266)
        Me.BTN_SelectPipes_Invert.Name = "BTN_SelectPipes_Invert"
        Me.BTN_SelectPipes_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectPipes_Invert.TabIndex = 3
        Me.BTN_SelectPipes_Invert.Tag = "2"
        Me.BTN_SelectPipes_Invert.Text = "&Invert"
        Me.BTN_SelectPipes_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_None
        '
        Me.BTN_SelectPipes_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_None.Location = New System.Drawing.Point(57, 266)
        Me.BTN_SelectPipes_None.Name = "BTN_SelectPipes_None"
        Me.BTN_SelectPipes_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_None.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectPipes_None.TabIndex = 2
        Me.BTN_SelectPipes_None.Tag = "1"
        Me.BTN_SelectPipes_None.Text = "&None"
        Me.BTN_SelectPipes_None.UseVisualStyleBackColor = False
        '
        'LST_ShowPipes
        '
        Me.LST_ShowPipes.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowPipes.CheckOnClick = True
        Me.LST_ShowPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowPipes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowPipes.Location = New System.Drawing.Point(13, 18)
        Me.LST_ShowPipes.Name = "LST_ShowPipes"
        Me.LST_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowPipes.SelectedIndexLast = 0
        Me.LST_ShowPipes.Size = New System.Drawing.Size(267, 244)
        Me.LST_ShowPipes.TabIndex = 0
        '
        'LBL_PipeCount
        '
        Me.LBL_PipeCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeCount.Location = New System.Drawing.Point(12, 297)
        Me.LBL_PipeCount.Name = "LBL_PipeCount"
        Me.LBL_PipeCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeCount.Size = New System.Drawing.Size(264, 15)
        Me.LBL_PipeCount.TabIndex = 6
        Me.LBL_PipeCount.Text = "Selected:"
        '
        'FRA_ShowJcts
        '
        Me.FRA_ShowJcts.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowJcts.Controls.Add(Me.OPT_DisplayJcts_All)
        Me.FRA_ShowJcts.Controls.Add(Me.OPT_DisplayJcts_Selected)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_All)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Invert)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_None)
        Me.FRA_ShowJcts.Controls.Add(Me.LST_ShowJcts)
        Me.FRA_ShowJcts.Controls.Add(Me.LBL_JctCount)
        Me.FRA_ShowJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowJcts.Location = New System.Drawing.Point(326, 118)
        Me.FRA_ShowJcts.Name = "FRA_ShowJcts"
        Me.FRA_ShowJcts.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowJcts.Size = New System.Drawing.Size(294, 317)
        Me.FRA_ShowJcts.TabIndex = 19
        Me.FRA_ShowJcts.TabStop = False
        Me.FRA_ShowJcts.Text = "J&unction Selections"
        '
        'BTN_SelectJcts_All
        '
        Me.BTN_SelectJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_All.Location = New System.Drawing.Point(13, 266)
        Me.BTN_SelectJcts_All.Name = "BTN_SelectJcts_All"
        Me.BTN_SelectJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_All.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectJcts_All.TabIndex = 1
        Me.BTN_SelectJcts_All.Tag = "0"
        Me.BTN_SelectJcts_All.Text = "A&ll"
        Me.BTN_SelectJcts_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_Invert
        '
        Me.BTN_SelectJcts_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Invert.Location = New System.Drawing.Point(101, 266)
        Me.BTN_SelectJcts_Invert.Name = "BTN_SelectJcts_Invert"
        Me.BTN_SelectJcts_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectJcts_Invert.TabIndex = 3
        Me.BTN_SelectJcts_Invert.Tag = "2"
        Me.BTN_SelectJcts_Invert.Text = "In&vert"
        Me.BTN_SelectJcts_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_None
        '
        Me.BTN_SelectJcts_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_None.Location = New System.Drawing.Point(57, 266)
        Me.BTN_SelectJcts_None.Name = "BTN_SelectJcts_None"
        Me.BTN_SelectJcts_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_None.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectJcts_None.TabIndex = 2
        Me.BTN_SelectJcts_None.Tag = "1"
        Me.BTN_SelectJcts_None.Text = "Non&e"
        Me.BTN_SelectJcts_None.UseVisualStyleBackColor = False
        '
        'LST_ShowJcts
        '
        Me.LST_ShowJcts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowJcts.CheckOnClick = True
        Me.LST_ShowJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowJcts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowJcts.Location = New System.Drawing.Point(13, 18)
        Me.LST_ShowJcts.Name = "LST_ShowJcts"
        Me.LST_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowJcts.SelectedIndexLast = 0
        Me.LST_ShowJcts.Size = New System.Drawing.Size(267, 244)
        Me.LST_ShowJcts.TabIndex = 0
        '
        'LBL_JctCount
        '
        Me.LBL_JctCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_JctCount.Location = New System.Drawing.Point(12, 297)
        Me.LBL_JctCount.Name = "LBL_JctCount"
        Me.LBL_JctCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctCount.Size = New System.Drawing.Size(264, 15)
        Me.LBL_JctCount.TabIndex = 6
        Me.LBL_JctCount.Text = "Selected:"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(421, 439)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 21
        Me.BTN_Cancel.Text = "     &Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(531, 439)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 22
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'LBL_Comment
        '
        Me.LBL_Comment.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Comment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Comment.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Comment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Comment.Location = New System.Drawing.Point(395, 15)
        Me.LBL_Comment.Name = "LBL_Comment"
        Me.LBL_Comment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Comment.Size = New System.Drawing.Size(225, 68)
        Me.LBL_Comment.TabIndex = 13
        '
        'LBL_From
        '
        Me.LBL_From.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_From.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_From.Enabled = False
        Me.LBL_From.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_From.Location = New System.Drawing.Point(86, 66)
        Me.LBL_From.Name = "LBL_From"
        Me.LBL_From.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_From.Size = New System.Drawing.Size(34, 16)
        Me.LBL_From.TabIndex = 8
        Me.LBL_From.Text = "&From:"
        Me.LBL_From.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_Range
        '
        Me.LBL_Range.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Range.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Range.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Range.Location = New System.Drawing.Point(36, 66)
        Me.LBL_Range.Name = "LBL_Range"
        Me.LBL_Range.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Range.Size = New System.Drawing.Size(80, 17)
        Me.LBL_Range.TabIndex = 7
        Me.LBL_Range.Text = "Range:"
        '
        'LBL_SubSelectionType
        '
        Me.LBL_SubSelectionType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SubSelectionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SubSelectionType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SubSelectionType.Location = New System.Drawing.Point(36, 42)
        Me.LBL_SubSelectionType.Name = "LBL_SubSelectionType"
        Me.LBL_SubSelectionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SubSelectionType.Size = New System.Drawing.Size(93, 17)
        Me.LBL_SubSelectionType.TabIndex = 3
        Me.LBL_SubSelectionType.Text = "Junction Property:"
        '
        'LBL_SelectionType
        '
        Me.LBL_SelectionType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SelectionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SelectionType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SelectionType.Location = New System.Drawing.Point(24, 19)
        Me.LBL_SelectionType.Name = "LBL_SelectionType"
        Me.LBL_SelectionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SelectionType.Size = New System.Drawing.Size(97, 17)
        Me.LBL_SelectionType.TabIndex = 0
        Me.LBL_SelectionType.Text = "Selection T&ype:"
        '
        'LBL_To
        '
        Me.LBL_To.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_To.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_To.Enabled = False
        Me.LBL_To.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_To.Location = New System.Drawing.Point(186, 66)
        Me.LBL_To.Name = "LBL_To"
        Me.LBL_To.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_To.Size = New System.Drawing.Size(24, 16)
        Me.LBL_To.TabIndex = 10
        Me.LBL_To.Text = "To:"
        Me.LBL_To.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_PipeLineColor
        '
        Me.LBL_PipeLineColor.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PipeLineColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeLineColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PipeLineColor.Location = New System.Drawing.Point(27, 45)
        Me.LBL_PipeLineColor.Name = "LBL_PipeLineColor"
        Me.LBL_PipeLineColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeLineColor.Size = New System.Drawing.Size(82, 14)
        Me.LBL_PipeLineColor.TabIndex = 2
        Me.LBL_PipeLineColor.Text = "Pipe Line Color:"
        Me.LBL_PipeLineColor.Visible = False
        '
        'LBL_PipeColor
        '
        Me.LBL_PipeColor.BackColor = System.Drawing.SystemColors.Window
        Me.LBL_PipeColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_PipeColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_PipeColor.Location = New System.Drawing.Point(111, 42)
        Me.LBL_PipeColor.Name = "LBL_PipeColor"
        Me.LBL_PipeColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeColor.Size = New System.Drawing.Size(61, 18)
        Me.LBL_PipeColor.TabIndex = 4
        Me.LBL_PipeColor.Visible = False
        '
        'CMB_SelectionType
        '
        Me.CMB_SelectionType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SelectionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SelectionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SelectionType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SelectionType.Location = New System.Drawing.Point(111, 15)
        Me.CMB_SelectionType.Name = "CMB_SelectionType"
        Me.CMB_SelectionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SelectionType.Size = New System.Drawing.Size(276, 21)
        Me.CMB_SelectionType.TabIndex = 1
        '
        'CMB_SubSelectionType
        '
        Me.CMB_SubSelectionType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SubSelectionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SubSelectionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SubSelectionType.Enabled = False
        Me.CMB_SubSelectionType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SubSelectionType.Location = New System.Drawing.Point(126, 39)
        Me.CMB_SubSelectionType.Name = "CMB_SubSelectionType"
        Me.CMB_SubSelectionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SubSelectionType.Size = New System.Drawing.Size(261, 21)
        Me.CMB_SubSelectionType.Sorted = True
        Me.CMB_SubSelectionType.TabIndex = 5
        '
        'CMB_Units
        '
        Me.CMB_Units.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Units.Enabled = False
        Me.CMB_Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Units.Location = New System.Drawing.Point(284, 63)
        Me.CMB_Units.Name = "CMB_Units"
        Me.CMB_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Units.Size = New System.Drawing.Size(103, 21)
        Me.CMB_Units.TabIndex = 12
        '
        'TXT_NoteSearch
        '
        Me.TXT_NoteSearch.AcceptsReturn = True
        Me.TXT_NoteSearch.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_NoteSearch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_NoteSearch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_NoteSearch.Location = New System.Drawing.Point(89, 62)
        Me.TXT_NoteSearch.MaxLength = 0
        Me.TXT_NoteSearch.Name = "TXT_NoteSearch"
        Me.TXT_NoteSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_NoteSearch.Size = New System.Drawing.Size(298, 20)
        Me.TXT_NoteSearch.TabIndex = 23
        '
        'LBL_NoteSearch
        '
        Me.LBL_NoteSearch.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_NoteSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NoteSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NoteSearch.Location = New System.Drawing.Point(13, 65)
        Me.LBL_NoteSearch.Name = "LBL_NoteSearch"
        Me.LBL_NoteSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NoteSearch.Size = New System.Drawing.Size(70, 17)
        Me.LBL_NoteSearch.TabIndex = 24
        Me.LBL_NoteSearch.Text = "Search Note:"
        '
        'SelectSpecial_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(634, 471)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_SetColors)
        Me.Controls.Add(Me.LBL_PipeLineColor)
        Me.Controls.Add(Me.LBL_PipeColor)
        Me.Controls.Add(Me.BTN_Deselect_Junctions)
        Me.Controls.Add(Me.BTN_Select_Junctions)
        Me.Controls.Add(Me.CMB_SelectionType)
        Me.Controls.Add(Me.CMB_SubSelectionType)
        Me.Controls.Add(Me.TXT_To)
        Me.Controls.Add(Me.TXT_From)
        Me.Controls.Add(Me.BTN_Deselect_Pipes)
        Me.Controls.Add(Me.BTN_Select_Pipes)
        Me.Controls.Add(Me.CMB_Units)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.FRA_ShowPipes)
        Me.Controls.Add(Me.FRA_ShowJcts)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.LBL_Comment)
        Me.Controls.Add(Me.LBL_From)
        Me.Controls.Add(Me.LBL_Range)
        Me.Controls.Add(Me.LBL_SubSelectionType)
        Me.Controls.Add(Me.LBL_SelectionType)
        Me.Controls.Add(Me.LBL_To)
        Me.Controls.Add(Me.TXT_NoteSearch)
        Me.Controls.Add(Me.LBL_NoteSearch)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(158, 148)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectSpecial_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Special"
        Me.FRA_ShowPipes.ResumeLayout(False)
        Me.FRA_ShowJcts.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents BTN_SetColors As System.Windows.Forms.Button
    Public WithEvents LBL_PipeLineColor As System.Windows.Forms.Label
    Public WithEvents LBL_PipeColor As System.Windows.Forms.Label
    Public WithEvents TXT_NoteSearch As System.Windows.Forms.TextBox
    Public WithEvents LBL_NoteSearch As System.Windows.Forms.Label
#End Region
End Class
