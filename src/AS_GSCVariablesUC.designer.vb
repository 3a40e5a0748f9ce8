<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_GSCVariablesUC
	Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub

	'UserControl overrides dispose to clean up the component list.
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
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents OPT_DisplayVariables_All As System.Windows.Forms.RadioButton
	Public WithEvents OPT_DisplayVariables_Selected As System.Windows.Forms.RadioButton
	Public WithEvents BTN_DuplicateVariable As System.Windows.Forms.Button
	Public WithEvents BTN_DeleteAllVariables As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGridVariable_Invert As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGridVariable_None As System.Windows.Forms.Button
	Public WithEvents BTN_SelectGridVariable_All As System.Windows.Forms.Button
	Public WithEvents BTN_DeleteVariable As System.Windows.Forms.Button
	Public WithEvents BTN_NewVariable As System.Windows.Forms.Button
	Public WithEvents GRD_Variables As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Public WithEvents LBL_VariableInfo As System.Windows.Forms.Label
	Public WithEvents LBL_Variables As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_Variables As RENVEVIATabPage
    Public WithEvents TAB_Goals As RENVEVIATabPage
    Public WithEvents TAB_TransientTables As RENVEVIATabPage
    Public WithEvents TAB_NumericalControl As RENVEVIATabPage
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_GSCVariablesUC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_MoveVariable_Down = New System.Windows.Forms.Button()
        Me.BTN_MoveVariable_Up = New System.Windows.Forms.Button()
        Me.OPT_DisplayVariables_All = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayVariables_Selected = New System.Windows.Forms.RadioButton()
        Me.PIC_Undefined = New System.Windows.Forms.PictureBox()
        Me.BTN_SelectGridVariable_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectGridVariable_None = New System.Windows.Forms.Button()
        Me.BTN_SelectGridVariable_All = New System.Windows.Forms.Button()
        Me.GRD_Variables = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_VariableInfo = New System.Windows.Forms.Label()
        Me.LBL_Variables = New System.Windows.Forms.Label()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mVariables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mGoals = New System.Windows.Forms.ToolStripMenuItem()
        Me.mNumericalControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAllParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMB_VariableEditor = New System.Windows.Forms.ComboBox()
        Me.BTN_DuplicateVariable = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_DeleteAllVariables = New System.Windows.Forms.Button()
        Me.BTN_NewVariable = New System.Windows.Forms.Button()
        Me.BTN_DeleteVariable = New System.Windows.Forms.Button()
        Me.PNL_NoPipesJcts = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PNL_Errors = New System.Windows.Forms.Panel()
        Me.LBL_Errors = New System.Windows.Forms.Label()
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit()
        Me.TAB_Variables = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.TAB_Goals = New CodeBase.RENVEVIATabPage()
        Me.TAB_TransientTables = New CodeBase.RENVEVIATabPage()
        Me.TAB_NumericalControl = New CodeBase.RENVEVIATabPage()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_Variables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mEditGrid.SuspendLayout()
        Me.PNL_NoPipesJcts.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Errors.SuspendLayout()
        Me.TAB_Variables.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_MoveVariable_Down
        '
        Me.BTN_MoveVariable_Down.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_MoveVariable_Down.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveVariable_Down.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveVariable_Down.Enabled = False
        Me.BTN_MoveVariable_Down.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveVariable_Down.Image = CType(resources.GetObject("BTN_MoveVariable_Down.Image"), System.Drawing.Image)
        Me.BTN_MoveVariable_Down.Location = New System.Drawing.Point(220, 415)
        Me.BTN_MoveVariable_Down.Name = "BTN_MoveVariable_Down"
        Me.BTN_MoveVariable_Down.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveVariable_Down.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveVariable_Down.TabIndex = 11
        Me.BTN_MoveVariable_Down.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveVariable_Down, "Move Scenario Down the Tree")
        Me.BTN_MoveVariable_Down.UseVisualStyleBackColor = False
        '
        'BTN_MoveVariable_Up
        '
        Me.BTN_MoveVariable_Up.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_MoveVariable_Up.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveVariable_Up.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveVariable_Up.Enabled = False
        Me.BTN_MoveVariable_Up.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveVariable_Up.Image = CType(resources.GetObject("BTN_MoveVariable_Up.Image"), System.Drawing.Image)
        Me.BTN_MoveVariable_Up.Location = New System.Drawing.Point(197, 415)
        Me.BTN_MoveVariable_Up.Name = "BTN_MoveVariable_Up"
        Me.BTN_MoveVariable_Up.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveVariable_Up.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveVariable_Up.TabIndex = 10
        Me.BTN_MoveVariable_Up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveVariable_Up, "Move Scenario Up the Tree")
        Me.BTN_MoveVariable_Up.UseVisualStyleBackColor = False
        '
        'OPT_DisplayVariables_All
        '
        Me.OPT_DisplayVariables_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OPT_DisplayVariables_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayVariables_All.AutoSize = True
        Me.OPT_DisplayVariables_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayVariables_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayVariables_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayVariables_All.Image = CType(resources.GetObject("OPT_DisplayVariables_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayVariables_All.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayVariables_All.Location = New System.Drawing.Point(147, 416)
        Me.OPT_DisplayVariables_All.Name = "OPT_DisplayVariables_All"
        Me.OPT_DisplayVariables_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayVariables_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayVariables_All.TabIndex = 8
        Me.OPT_DisplayVariables_All.TabStop = True
        Me.OPT_DisplayVariables_All.Tag = "0"
        Me.OPT_DisplayVariables_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayVariables_All, "Show All Variables")
        Me.OPT_DisplayVariables_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplayVariables_Selected
        '
        Me.OPT_DisplayVariables_Selected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OPT_DisplayVariables_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayVariables_Selected.AutoSize = True
        Me.OPT_DisplayVariables_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayVariables_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayVariables_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayVariables_Selected.Image = CType(resources.GetObject("OPT_DisplayVariables_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayVariables_Selected.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayVariables_Selected.Location = New System.Drawing.Point(169, 416)
        Me.OPT_DisplayVariables_Selected.Name = "OPT_DisplayVariables_Selected"
        Me.OPT_DisplayVariables_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayVariables_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayVariables_Selected.TabIndex = 9
        Me.OPT_DisplayVariables_Selected.TabStop = True
        Me.OPT_DisplayVariables_Selected.Tag = "1"
        Me.OPT_DisplayVariables_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayVariables_Selected, "Show Applied Variables Only")
        Me.OPT_DisplayVariables_Selected.UseVisualStyleBackColor = False
        '
        'PIC_Undefined
        '
        Me.PIC_Undefined.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_Undefined.Location = New System.Drawing.Point(1, 4)
        Me.PIC_Undefined.Name = "PIC_Undefined"
        Me.PIC_Undefined.Size = New System.Drawing.Size(16, 16)
        Me.PIC_Undefined.TabIndex = 138
        Me.PIC_Undefined.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_Undefined, "Sectioning must be defined in order to calculate Step Size and complete Simulatio" & _
        "n Duration")
        '
        'BTN_SelectGridVariable_Invert
        '
        Me.BTN_SelectGridVariable_Invert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectGridVariable_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridVariable_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridVariable_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridVariable_Invert.Location = New System.Drawing.Point(97, 415)
        Me.BTN_SelectGridVariable_Invert.Name = "BTN_SelectGridVariable_Invert"
        Me.BTN_SelectGridVariable_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridVariable_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectGridVariable_Invert.TabIndex = 7
        Me.BTN_SelectGridVariable_Invert.Text = "Invert"
        Me.BTN_SelectGridVariable_Invert.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridVariable_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridVariable_None
        '
        Me.BTN_SelectGridVariable_None.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectGridVariable_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridVariable_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridVariable_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridVariable_None.Location = New System.Drawing.Point(54, 415)
        Me.BTN_SelectGridVariable_None.Name = "BTN_SelectGridVariable_None"
        Me.BTN_SelectGridVariable_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridVariable_None.Size = New System.Drawing.Size(43, 22)
        Me.BTN_SelectGridVariable_None.TabIndex = 6
        Me.BTN_SelectGridVariable_None.Text = "&None"
        Me.BTN_SelectGridVariable_None.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridVariable_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridVariable_All
        '
        Me.BTN_SelectGridVariable_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectGridVariable_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridVariable_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridVariable_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridVariable_All.Location = New System.Drawing.Point(11, 415)
        Me.BTN_SelectGridVariable_All.Name = "BTN_SelectGridVariable_All"
        Me.BTN_SelectGridVariable_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridVariable_All.Size = New System.Drawing.Size(43, 22)
        Me.BTN_SelectGridVariable_All.TabIndex = 5
        Me.BTN_SelectGridVariable_All.Text = "&All"
        Me.BTN_SelectGridVariable_All.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridVariable_All.UseVisualStyleBackColor = False
        '
        'GRD_Variables
        '
        Me.GRD_Variables.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_Variables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GRD_Variables.AutoResize = True
        Me.GRD_Variables.ColumnInfo = resources.GetString("GRD_Variables.ColumnInfo")
        Me.GRD_Variables.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Variables.EditOptions = CType((((C1.Win.C1FlexGrid.EditFlags.MultiCheck Or C1.Win.C1FlexGrid.EditFlags.UseNumericEditor) _
            Or C1.Win.C1FlexGrid.EditFlags.ExitOnLeftRightKeys) _
            Or C1.Win.C1FlexGrid.EditFlags.EditOnRequest), C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_Variables.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Variables.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_Variables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_Variables.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_Variables.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_Variables.Location = New System.Drawing.Point(9, 59)
        Me.GRD_Variables.Name = "GRD_Variables"
        Me.GRD_Variables.NodeClosedPicture = Nothing
        Me.GRD_Variables.NodeOpenPicture = Nothing
        Me.GRD_Variables.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarNone
        Me.GRD_Variables.OutlineCol = 0
        Me.GRD_Variables.Rows = 101
        Me.GRD_Variables.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.GRD_Variables.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Variables.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Variables.Size = New System.Drawing.Size(899, 355)
        Me.GRD_Variables.StyleInfo = resources.GetString("GRD_Variables.StyleInfo")
        Me.GRD_Variables.TabIndex = 13
        Me.GRD_Variables.Tree.Column = 0
        Me.GRD_Variables.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.GRD_Variables.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_VariableInfo
        '
        Me.LBL_VariableInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_VariableInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_VariableInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_VariableInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_VariableInfo.Location = New System.Drawing.Point(250, 414)
        Me.LBL_VariableInfo.Name = "LBL_VariableInfo"
        Me.LBL_VariableInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_VariableInfo.Size = New System.Drawing.Size(607, 28)
        Me.LBL_VariableInfo.TabIndex = 12
        Me.LBL_VariableInfo.Text = resources.GetString("LBL_VariableInfo.Text")
        '
        'LBL_Variables
        '
        Me.LBL_Variables.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Variables.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Variables.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Variables.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Variables.Location = New System.Drawing.Point(452, 30)
        Me.LBL_Variables.Name = "LBL_Variables"
        Me.LBL_Variables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Variables.Size = New System.Drawing.Size(234, 16)
        Me.LBL_Variables.TabIndex = 4
        Me.LBL_Variables.Text = "Parameters to vary in order to reach goals"
        Me.LBL_Variables.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mEditGrid
        '
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mVariables, Me.mGoals, Me.mNumericalControl, Me.mAllParameters})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(204, 108)
        '
        'mVariables
        '
        Me.mVariables.Image = My.Resources.Resources.aft16_Paste
        Me.mVariables.Name = "mVariables"
        Me.mVariables.Size = New System.Drawing.Size(203, 26)
        Me.mVariables.Text = "Variables"
        '
        'mGoals
        '
        Me.mGoals.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mGoals.Name = "mGoals"
        Me.mGoals.Size = New System.Drawing.Size(203, 26)
        Me.mGoals.Text = "Goals"
        '
        'mNumericalControl
        '
        Me.mNumericalControl.Name = "mNumericalControl"
        Me.mNumericalControl.Size = New System.Drawing.Size(203, 26)
        Me.mNumericalControl.Text = "Numerical Control"
        '
        'mAllParameters
        '
        Me.mAllParameters.Image = My.Resources.Resources.aft16_Copy
        Me.mAllParameters.Name = "mAllParameters"
        Me.mAllParameters.Size = New System.Drawing.Size(203, 26)
        Me.mAllParameters.Text = "All Parameters"
        '
        'CMB_VariableEditor
        '
        Me.CMB_VariableEditor.FormattingEnabled = True
        Me.CMB_VariableEditor.Location = New System.Drawing.Point(128, 441)
        Me.CMB_VariableEditor.Name = "CMB_VariableEditor"
        Me.CMB_VariableEditor.Size = New System.Drawing.Size(137, 25)
        Me.CMB_VariableEditor.TabIndex = 2
        '
        'BTN_DuplicateVariable
        '
        Me.BTN_DuplicateVariable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DuplicateVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DuplicateVariable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DuplicateVariable.Image = CType(resources.GetObject("BTN_DuplicateVariable.Image"), System.Drawing.Image)
        Me.BTN_DuplicateVariable.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DuplicateVariable.Location = New System.Drawing.Point(114, 12)
        Me.BTN_DuplicateVariable.Name = "BTN_DuplicateVariable"
        Me.BTN_DuplicateVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DuplicateVariable.Size = New System.Drawing.Size(103, 36)
        Me.BTN_DuplicateVariable.TabIndex = 1
        Me.BTN_DuplicateVariable.Text = "D&uplicate Variable"
        Me.BTN_DuplicateVariable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DuplicateVariable.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(658, 443)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Help.TabIndex = 7
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'BTN_DeleteAllVariables
        '
        Me.BTN_DeleteAllVariables.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteAllVariables.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteAllVariables.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteAllVariables.Image = CType(resources.GetObject("BTN_DeleteAllVariables.Image"), System.Drawing.Image)
        Me.BTN_DeleteAllVariables.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteAllVariables.Location = New System.Drawing.Point(327, 12)
        Me.BTN_DeleteAllVariables.Name = "BTN_DeleteAllVariables"
        Me.BTN_DeleteAllVariables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteAllVariables.Size = New System.Drawing.Size(108, 36)
        Me.BTN_DeleteAllVariables.TabIndex = 3
        Me.BTN_DeleteAllVariables.Text = "De&lete All Variables"
        Me.BTN_DeleteAllVariables.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteAllVariables.UseVisualStyleBackColor = False
        '
        'BTN_NewVariable
        '
        Me.BTN_NewVariable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_NewVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NewVariable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NewVariable.Image = CType(resources.GetObject("BTN_NewVariable.Image"), System.Drawing.Image)
        Me.BTN_NewVariable.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_NewVariable.Location = New System.Drawing.Point(9, 12)
        Me.BTN_NewVariable.Name = "BTN_NewVariable"
        Me.BTN_NewVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NewVariable.Size = New System.Drawing.Size(99, 36)
        Me.BTN_NewVariable.TabIndex = 0
        Me.BTN_NewVariable.Text = "Ne&w Variable"
        Me.BTN_NewVariable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_NewVariable.UseVisualStyleBackColor = False
        '
        'BTN_DeleteVariable
        '
        Me.BTN_DeleteVariable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteVariable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteVariable.Image = CType(resources.GetObject("BTN_DeleteVariable.Image"), System.Drawing.Image)
        Me.BTN_DeleteVariable.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteVariable.Location = New System.Drawing.Point(222, 12)
        Me.BTN_DeleteVariable.Name = "BTN_DeleteVariable"
        Me.BTN_DeleteVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteVariable.Size = New System.Drawing.Size(99, 36)
        Me.BTN_DeleteVariable.TabIndex = 2
        Me.BTN_DeleteVariable.Text = "Dele&te Variable"
        Me.BTN_DeleteVariable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteVariable.UseVisualStyleBackColor = False
        '
        'PNL_NoPipesJcts
        '
        Me.PNL_NoPipesJcts.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_NoPipesJcts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_NoPipesJcts.Controls.Add(Me.Label1)
        Me.PNL_NoPipesJcts.Location = New System.Drawing.Point(452, 442)
        Me.PNL_NoPipesJcts.Name = "PNL_NoPipesJcts"
        Me.PNL_NoPipesJcts.Size = New System.Drawing.Size(200, 68)
        Me.PNL_NoPipesJcts.TabIndex = 136
        Me.PNL_NoPipesJcts.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(33, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 34)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "At least 1 pipe AND at least 1 junction " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are required to creat" & _
    "e GSC Variables."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(822, 448)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 135
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'PNL_Errors
        '
        Me.PNL_Errors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PNL_Errors.Controls.Add(Me.LBL_Errors)
        Me.PNL_Errors.Controls.Add(Me.PIC_Undefined)
        Me.PNL_Errors.Location = New System.Drawing.Point(11, 467)
        Me.PNL_Errors.Name = "PNL_Errors"
        Me.PNL_Errors.Size = New System.Drawing.Size(329, 26)
        Me.PNL_Errors.TabIndex = 141
        Me.PNL_Errors.Visible = False
        '
        'LBL_Errors
        '
        Me.LBL_Errors.AutoSize = True
        Me.LBL_Errors.ForeColor = System.Drawing.Color.Red
        Me.LBL_Errors.Location = New System.Drawing.Point(24, 6)
        Me.LBL_Errors.Name = "LBL_Errors"
        Me.LBL_Errors.Size = New System.Drawing.Size(219, 17)
        Me.LBL_Errors.TabIndex = 139
        Me.LBL_Errors.Text = "Errors exist. Click here for details."
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SameAsParent.ContextMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(658, 472)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.TabIndex = 132
        Me.BTN_SameAsParent.Text = "          Same As Parent "
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
        '
        'TAB_Variables
        '
        Me.TAB_Variables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Variables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Variables.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_Variables.Name = "TAB_Variables"
        Me.TAB_Variables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Variables.TabVisible = True
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_0.TabIndex = 0
        '
        'TAB_Goals
        '
        Me.TAB_Goals.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Goals.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Goals.Name = "TAB_Goals"
        Me.TAB_Goals.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Goals.TabVisible = True
        '
        'TAB_TransientTables
        '
        Me.TAB_TransientTables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientTables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientTables.Name = "TAB_TransientTables"
        Me.TAB_TransientTables.PageVisible = False
        Me.TAB_TransientTables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_TransientTables.TabVisible = False
        '
        'TAB_NumericalControl
        '
        Me.TAB_NumericalControl.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_NumericalControl.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_NumericalControl.Name = "TAB_NumericalControl"
        Me.TAB_NumericalControl.Size = New System.Drawing.Size(923, 446)
        Me.TAB_NumericalControl.TabVisible = True
        '
        'AS_GSCVariablesUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PNL_Errors)
        Me.Controls.Add(Me.GRD_Variables)
        Me.Controls.Add(Me.LBL_VariableInfo)
        Me.Controls.Add(Me.PNL_NoPipesJcts)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BTN_MoveVariable_Down)
        Me.Controls.Add(Me.BTN_MoveVariable_Up)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.OPT_DisplayVariables_All)
        Me.Controls.Add(Me.OPT_DisplayVariables_Selected)
        Me.Controls.Add(Me.CMB_VariableEditor)
        Me.Controls.Add(Me.BTN_DuplicateVariable)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_DeleteAllVariables)
        Me.Controls.Add(Me.BTN_SelectGridVariable_Invert)
        Me.Controls.Add(Me.BTN_NewVariable)
        Me.Controls.Add(Me.BTN_SelectGridVariable_None)
        Me.Controls.Add(Me.LBL_Variables)
        Me.Controls.Add(Me.BTN_SelectGridVariable_All)
        Me.Controls.Add(Me.BTN_DeleteVariable)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MinimumSize = New System.Drawing.Size(925, 500)
        Me.Name = "AS_GSCVariablesUC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(925, 512)
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_Variables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mEditGrid.ResumeLayout(False)
        Me.PNL_NoPipesJcts.ResumeLayout(False)
        Me.PNL_NoPipesJcts.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Errors.ResumeLayout(False)
        Me.PNL_Errors.PerformLayout()
        Me.TAB_Variables.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mVariables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mGoals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mNumericalControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAllParameters As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BTN_MoveVariable_Down As System.Windows.Forms.Button
    Public WithEvents BTN_MoveVariable_Up As System.Windows.Forms.Button
    Friend WithEvents CMB_VariableEditor As System.Windows.Forms.ComboBox
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
    Friend WithEvents PNL_NoPipesJcts As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PNL_Errors As System.Windows.Forms.Panel
    Friend WithEvents LBL_Errors As System.Windows.Forms.Label
    Friend WithEvents PIC_Undefined As System.Windows.Forms.PictureBox
End Class
