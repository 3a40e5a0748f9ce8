<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_IterationsUC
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
	Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
	Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
	Public WithEvents SSTab_SolutionMethod As RENVEVIATabPage
	Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
	Public WithEvents SSTab_Tolerance As RENVEVIATabPage
	Public WithEvents TXT_AutoDetect As System.Windows.Forms.TextBox
	Public WithEvents TXT_MaxIterations As System.Windows.Forms.TextBox
	Public WithEvents TXT_LocalIterations As System.Windows.Forms.TextBox
	Public WithEvents LBL_AutoDetect As System.Windows.Forms.Label
	Public WithEvents LBL_MaxIterations As System.Windows.Forms.Label
	Public WithEvents LBL_LocalIterations As System.Windows.Forms.Label
	Public WithEvents FRM_MaxIterations As System.Windows.Forms.GroupBox
	Public WithEvents TXT_LocalIterationTolerance As System.Windows.Forms.TextBox
	Public WithEvents CMB_LocalIteration As RENVEVIAComboBox
	Public WithEvents LBL_LocalIterationTolerance As System.Windows.Forms.Label
	Public WithEvents LBL_LocalIteration As System.Windows.Forms.Label
	Public WithEvents FRM_LocalIteration As System.Windows.Forms.GroupBox
	Public WithEvents CMB_MatrixMethod As RENVEVIAComboBox
	Public WithEvents FRM_MatrixMethod As System.Windows.Forms.GroupBox
	Public WithEvents CHK_KeepHistory As System.Windows.Forms.CheckBox
	Public WithEvents TXT_ResistanceRelaxation As System.Windows.Forms.TextBox
	Public WithEvents CHK_UseAutoRelax As System.Windows.Forms.CheckBox
	Public WithEvents TXT_FlowRelaxation As System.Windows.Forms.TextBox
	Public WithEvents TXT_PressureRelaxation As System.Windows.Forms.TextBox
	Public WithEvents OPT_Relax_Automatic As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Relax_Fixed As System.Windows.Forms.RadioButton
	Public WithEvents LBL_ResistanceRelaxation As System.Windows.Forms.Label
	Public WithEvents LBL_PressureRelaxation As System.Windows.Forms.Label
	Public WithEvents LBL_FlowRelaxation As System.Windows.Forms.Label
	Public WithEvents FRM_Relax As System.Windows.Forms.GroupBox
	Public WithEvents CHK_NoEnergyBalance As System.Windows.Forms.CheckBox
	Public WithEvents CHK_NoFlowBalance As System.Windows.Forms.CheckBox
	Public WithEvents FRM_Disable As System.Windows.Forms.GroupBox
    Public WithEvents SSTab_General As RENVEVIATabPage
    Public WithEvents SSTab_OptimizationSpecific As RENVEVIATabPage
    Public WithEvents BTN_Help As Button
    Public WithEvents BTN_AppDefaults As Button
    Friend WithEvents cmData As ContextMenuStrip
    Friend WithEvents mToleranceData As ToolStripMenuItem
    Friend WithEvents mRelaxationData As ToolStripMenuItem
    Friend WithEvents mMaximumIterationData As ToolStripMenuItem
    Friend WithEvents mTemperatureLimitData As ToolStripMenuItem
    Friend WithEvents mAllData As ToolStripMenuItem
    Friend WithEvents SSTab_SpecialControls As RENVEVIATabPage
    Friend WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mSolutionMethodData As ToolStripMenuItem
    Friend WithEvents mOtherData As ToolStripMenuItem
    Friend WithEvents mAdvancedData As ToolStripMenuItem
#End Region
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.BTN_SetAsDefault = New System.Windows.Forms.Button
		Me.BTN_UserDefault = New System.Windows.Forms.Button
        Me.SSTab_SolutionMethod = New RENVEVIATabPage
        Me.SSTab_Tolerance = New RENVEVIATabPage
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
        Me.SSTab_General = New RENVEVIATabPage
        Me.FRM_MaxIterations = New System.Windows.Forms.GroupBox
        Me.TXT_AutoDetect = New System.Windows.Forms.TextBox
        Me.TXT_MaxIterations = New System.Windows.Forms.TextBox
        Me.TXT_LocalIterations = New System.Windows.Forms.TextBox
        Me.LBL_AutoDetect = New System.Windows.Forms.Label
        Me.LBL_MaxIterations = New System.Windows.Forms.Label
        Me.LBL_LocalIterations = New System.Windows.Forms.Label
        Me.FRM_LocalIteration = New System.Windows.Forms.GroupBox
        Me.TXT_LocalIterationTolerance = New System.Windows.Forms.TextBox
        Me.CMB_LocalIteration = New RENVEVIAComboBox
        Me.LBL_LocalIterationTolerance = New System.Windows.Forms.Label
        Me.LBL_LocalIteration = New System.Windows.Forms.Label
        Me.FRM_MatrixMethod = New System.Windows.Forms.GroupBox
        Me.CMB_MatrixMethod = New RENVEVIAComboBox
        Me.CHK_KeepHistory = New System.Windows.Forms.CheckBox
        Me.FRM_Relax = New System.Windows.Forms.GroupBox
        Me.TXT_ResistanceRelaxation = New System.Windows.Forms.TextBox
        Me.CHK_UseAutoRelax = New System.Windows.Forms.CheckBox
        Me.TXT_FlowRelaxation = New System.Windows.Forms.TextBox
        Me.TXT_PressureRelaxation = New System.Windows.Forms.TextBox
        Me.OPT_Relax_Automatic = New System.Windows.Forms.RadioButton
        Me.OPT_Relax_Fixed = New System.Windows.Forms.RadioButton
        Me.LBL_ResistanceRelaxation = New System.Windows.Forms.Label
        Me.LBL_PressureRelaxation = New System.Windows.Forms.Label
        Me.LBL_FlowRelaxation = New System.Windows.Forms.Label
        Me.FRM_Disable = New System.Windows.Forms.GroupBox
        Me.CHK_NoEnergyBalance = New System.Windows.Forms.CheckBox
        Me.CHK_NoFlowBalance = New System.Windows.Forms.CheckBox
        Me.SSTab_OptimizationSpecific = New RENVEVIATabPage
        Me.SSTab_SpecialControls = New RENVEVIATabPage
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.BTN_AppDefaults = New System.Windows.Forms.Button
        Me.cmData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mSolutionMethodData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mToleranceData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mRelaxationData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mMaximumIterationData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mTemperatureLimitData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mOtherData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAdvancedData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAllData = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_SameAsParent = New AFTButtonSplit
        Me.SSTab_Tolerance.SuspendLayout()
        Me.FRM_MaxIterations.SuspendLayout()
        Me.FRM_LocalIteration.SuspendLayout()
        Me.FRM_MatrixMethod.SuspendLayout()
        Me.FRM_Relax.SuspendLayout()
        Me.FRM_Disable.SuspendLayout()
        Me.SSTab_SpecialControls.SuspendLayout()
        Me.cmData.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_SetAsDefault
        '
		Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetAsDefault.Location = New System.Drawing.Point(132, 311)
		Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
		Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetAsDefault.Size = New System.Drawing.Size(110, 27)
		Me.BTN_SetAsDefault.TabIndex = 3
		Me.BTN_SetAsDefault.Text = "&Set as Default"
		Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
		'
		'BTN_UserDefault
		'
		Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_UserDefault.Location = New System.Drawing.Point(16, 311)
		Me.BTN_UserDefault.Name = "BTN_UserDefault"
		Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 27)
		Me.BTN_UserDefault.TabIndex = 2
		Me.BTN_UserDefault.Text = "&User Default"
		Me.BTN_UserDefault.UseVisualStyleBackColor = False
		'
		'SSTab_SolutionMethod
		'
		Me.SSTab_SolutionMethod.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_SolutionMethod.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_SolutionMethod.Name = "SSTab_SolutionMethod"
		Me.SSTab_SolutionMethod.Size = New System.Drawing.Size(770, 275)
		Me.SSTab_SolutionMethod.TabVisible = True
		'
		'SSTab_Tolerance
		'
		Me.SSTab_Tolerance.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_Tolerance.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_Tolerance.Controls.Add(Me._FRM_TabFolder_1)
		Me.SSTab_Tolerance.Name = "SSTab_Tolerance"
		Me.SSTab_Tolerance.Size = New System.Drawing.Size(770, 275)
		Me.SSTab_Tolerance.TabVisible = True
		'
		'_FRM_TabFolder_1
		'
		Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
		Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_1.Size = New System.Drawing.Size(770, 275)
		Me._FRM_TabFolder_1.TabIndex = 0
		'
		'SSTab_General
		'
		Me.SSTab_General.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_General.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_General.Name = "SSTab_General"
		Me.SSTab_General.Size = New System.Drawing.Size(770, 275)
		Me.SSTab_General.TabVisible = True
		'
		'FRM_MaxIterations
		'
		Me.FRM_MaxIterations.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_MaxIterations.Controls.Add(Me.TXT_AutoDetect)
		Me.FRM_MaxIterations.Controls.Add(Me.TXT_MaxIterations)
		Me.FRM_MaxIterations.Controls.Add(Me.TXT_LocalIterations)
		Me.FRM_MaxIterations.Controls.Add(Me.LBL_AutoDetect)
		Me.FRM_MaxIterations.Controls.Add(Me.LBL_MaxIterations)
		Me.FRM_MaxIterations.Controls.Add(Me.LBL_LocalIterations)
		Me.FRM_MaxIterations.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_MaxIterations.Location = New System.Drawing.Point(16, 170)
		Me.FRM_MaxIterations.Name = "FRM_MaxIterations"
		Me.FRM_MaxIterations.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_MaxIterations.Size = New System.Drawing.Size(262, 102)
		Me.FRM_MaxIterations.TabIndex = 3
		Me.FRM_MaxIterations.TabStop = False
		Me.FRM_MaxIterations.Text = "Iteration Limit"
		'
		'TXT_AutoDetect
		'
		Me.TXT_AutoDetect.AcceptsReturn = True
		Me.TXT_AutoDetect.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_AutoDetect.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_AutoDetect.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_AutoDetect.Location = New System.Drawing.Point(168, 46)
		Me.TXT_AutoDetect.MaxLength = 0
		Me.TXT_AutoDetect.Name = "TXT_AutoDetect"
		Me.TXT_AutoDetect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_AutoDetect.Size = New System.Drawing.Size(63, 20)
		Me.TXT_AutoDetect.TabIndex = 3
		'
		'TXT_MaxIterations
		'
		Me.TXT_MaxIterations.AcceptsReturn = True
		Me.TXT_MaxIterations.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_MaxIterations.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_MaxIterations.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_MaxIterations.Location = New System.Drawing.Point(168, 20)
		Me.TXT_MaxIterations.MaxLength = 0
		Me.TXT_MaxIterations.Name = "TXT_MaxIterations"
		Me.TXT_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_MaxIterations.Size = New System.Drawing.Size(63, 20)
		Me.TXT_MaxIterations.TabIndex = 1
		'
		'TXT_LocalIterations
		'
		Me.TXT_LocalIterations.AcceptsReturn = True
		Me.TXT_LocalIterations.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_LocalIterations.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_LocalIterations.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_LocalIterations.Location = New System.Drawing.Point(168, 72)
		Me.TXT_LocalIterations.MaxLength = 0
		Me.TXT_LocalIterations.Name = "TXT_LocalIterations"
		Me.TXT_LocalIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_LocalIterations.Size = New System.Drawing.Size(63, 20)
		Me.TXT_LocalIterations.TabIndex = 5
		'
		'LBL_AutoDetect
		'
		Me.LBL_AutoDetect.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_AutoDetect.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_AutoDetect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_AutoDetect.Location = New System.Drawing.Point(14, 50)
		Me.LBL_AutoDetect.Name = "LBL_AutoDetect"
		Me.LBL_AutoDetect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_AutoDetect.Size = New System.Drawing.Size(148, 15)
		Me.LBL_AutoDetect.TabIndex = 2
		Me.LBL_AutoDetect.Text = "Iteration Span for AutoDetect:"
		'
		'LBL_MaxIterations
		'
		Me.LBL_MaxIterations.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_MaxIterations.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_MaxIterations.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_MaxIterations.Location = New System.Drawing.Point(14, 24)
		Me.LBL_MaxIterations.Name = "LBL_MaxIterations"
		Me.LBL_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_MaxIterations.Size = New System.Drawing.Size(103, 14)
		Me.LBL_MaxIterations.TabIndex = 0
		Me.LBL_MaxIterations.Text = "Glo&bal Iterations:"
		'
		'LBL_LocalIterations
		'
		Me.LBL_LocalIterations.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LocalIterations.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LocalIterations.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LocalIterations.Location = New System.Drawing.Point(14, 76)
		Me.LBL_LocalIterations.Name = "LBL_LocalIterations"
		Me.LBL_LocalIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LocalIterations.Size = New System.Drawing.Size(103, 14)
		Me.LBL_LocalIterations.TabIndex = 4
		Me.LBL_LocalIterations.Text = "Local &Iterations:"
		'
		'FRM_LocalIteration
		'
		Me.FRM_LocalIteration.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_LocalIteration.Controls.Add(Me.TXT_LocalIterationTolerance)
		Me.FRM_LocalIteration.Controls.Add(Me.CMB_LocalIteration)
		Me.FRM_LocalIteration.Controls.Add(Me.LBL_LocalIterationTolerance)
		Me.FRM_LocalIteration.Controls.Add(Me.LBL_LocalIteration)
		Me.FRM_LocalIteration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_LocalIteration.Location = New System.Drawing.Point(295, 65)
		Me.FRM_LocalIteration.Name = "FRM_LocalIteration"
		Me.FRM_LocalIteration.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_LocalIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_LocalIteration.Size = New System.Drawing.Size(212, 129)
		Me.FRM_LocalIteration.TabIndex = 5
		Me.FRM_LocalIteration.TabStop = False
		Me.FRM_LocalIteration.Text = "Local Iteration Control"
		'
		'TXT_LocalIterationTolerance
		'
		Me.TXT_LocalIterationTolerance.AcceptsReturn = True
		Me.TXT_LocalIterationTolerance.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_LocalIterationTolerance.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_LocalIterationTolerance.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_LocalIterationTolerance.Location = New System.Drawing.Point(27, 97)
		Me.TXT_LocalIterationTolerance.MaxLength = 0
		Me.TXT_LocalIterationTolerance.Name = "TXT_LocalIterationTolerance"
		Me.TXT_LocalIterationTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_LocalIterationTolerance.Size = New System.Drawing.Size(55, 20)
		Me.TXT_LocalIterationTolerance.TabIndex = 3
		'
		'CMB_LocalIteration
		'
		Me.CMB_LocalIteration.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_LocalIteration.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_LocalIteration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_LocalIteration.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_LocalIteration.Location = New System.Drawing.Point(27, 51)
		Me.CMB_LocalIteration.Name = "CMB_LocalIteration"
		Me.CMB_LocalIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_LocalIteration.Size = New System.Drawing.Size(55, 21)
		Me.CMB_LocalIteration.TabIndex = 1
		'
		'LBL_LocalIterationTolerance
		'
		Me.LBL_LocalIterationTolerance.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LocalIterationTolerance.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LocalIterationTolerance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LocalIterationTolerance.Location = New System.Drawing.Point(8, 83)
		Me.LBL_LocalIterationTolerance.Name = "LBL_LocalIterationTolerance"
		Me.LBL_LocalIterationTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LocalIterationTolerance.Size = New System.Drawing.Size(198, 18)
		Me.LBL_LocalIterationTolerance.TabIndex = 2
		Me.LBL_LocalIterationTolerance.Text = "Factor on Allowable Tolerance Violation:"
		'
		'LBL_LocalIteration
		'
		Me.LBL_LocalIteration.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_LocalIteration.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LocalIteration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_LocalIteration.Location = New System.Drawing.Point(8, 23)
		Me.LBL_LocalIteration.Name = "LBL_LocalIteration"
		Me.LBL_LocalIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LocalIteration.Size = New System.Drawing.Size(194, 35)
		Me.LBL_LocalIteration.TabIndex = 0
		Me.LBL_LocalIteration.Text = "Max Number of Retries After Incomplete Local Con&vergence:"
		'
		'FRM_MatrixMethod
		'
		Me.FRM_MatrixMethod.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_MatrixMethod.Controls.Add(Me.CMB_MatrixMethod)
		Me.FRM_MatrixMethod.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_MatrixMethod.Location = New System.Drawing.Point(295, 12)
		Me.FRM_MatrixMethod.Name = "FRM_MatrixMethod"
		Me.FRM_MatrixMethod.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_MatrixMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_MatrixMethod.Size = New System.Drawing.Size(262, 47)
		Me.FRM_MatrixMethod.TabIndex = 2
		Me.FRM_MatrixMethod.TabStop = False
		Me.FRM_MatrixMethod.Text = "Matrix Method"
		'
		'CMB_MatrixMethod
		'
		Me.CMB_MatrixMethod.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_MatrixMethod.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_MatrixMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_MatrixMethod.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_MatrixMethod.Location = New System.Drawing.Point(14, 19)
		Me.CMB_MatrixMethod.Name = "CMB_MatrixMethod"
		Me.CMB_MatrixMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_MatrixMethod.Size = New System.Drawing.Size(237, 21)
		Me.CMB_MatrixMethod.Sorted = True
		Me.CMB_MatrixMethod.TabIndex = 0
		'
		'CHK_KeepHistory
		'
		Me.CHK_KeepHistory.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_KeepHistory.Checked = True
		Me.CHK_KeepHistory.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_KeepHistory.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_KeepHistory.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_KeepHistory.Location = New System.Drawing.Point(16, 278)
		Me.CHK_KeepHistory.Name = "CHK_KeepHistory"
		Me.CHK_KeepHistory.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_KeepHistory.Size = New System.Drawing.Size(183, 27)
		Me.CHK_KeepHistory.TabIndex = 7
		Me.CHK_KeepHistory.Text = "&Keep Track of Iteration History"
		Me.CHK_KeepHistory.UseVisualStyleBackColor = False
		'
		'FRM_Relax
		'
		Me.FRM_Relax.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Relax.Controls.Add(Me.TXT_ResistanceRelaxation)
		Me.FRM_Relax.Controls.Add(Me.CHK_UseAutoRelax)
		Me.FRM_Relax.Controls.Add(Me.TXT_FlowRelaxation)
		Me.FRM_Relax.Controls.Add(Me.TXT_PressureRelaxation)
		Me.FRM_Relax.Controls.Add(Me.OPT_Relax_Automatic)
		Me.FRM_Relax.Controls.Add(Me.OPT_Relax_Fixed)
		Me.FRM_Relax.Controls.Add(Me.LBL_ResistanceRelaxation)
		Me.FRM_Relax.Controls.Add(Me.LBL_PressureRelaxation)
		Me.FRM_Relax.Controls.Add(Me.LBL_FlowRelaxation)
		Me.FRM_Relax.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Relax.Location = New System.Drawing.Point(16, 12)
		Me.FRM_Relax.Name = "FRM_Relax"
		Me.FRM_Relax.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Relax.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Relax.Size = New System.Drawing.Size(262, 152)
		Me.FRM_Relax.TabIndex = 0
		Me.FRM_Relax.TabStop = False
		Me.FRM_Relax.Text = "Relaxation"
		'
		'TXT_ResistanceRelaxation
		'
		Me.TXT_ResistanceRelaxation.AcceptsReturn = True
		Me.TXT_ResistanceRelaxation.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ResistanceRelaxation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ResistanceRelaxation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ResistanceRelaxation.Location = New System.Drawing.Point(152, 102)
		Me.TXT_ResistanceRelaxation.MaxLength = 0
		Me.TXT_ResistanceRelaxation.Name = "TXT_ResistanceRelaxation"
		Me.TXT_ResistanceRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ResistanceRelaxation.Size = New System.Drawing.Size(67, 20)
		Me.TXT_ResistanceRelaxation.TabIndex = 7
		'
		'CHK_UseAutoRelax
		'
		Me.CHK_UseAutoRelax.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_UseAutoRelax.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_UseAutoRelax.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_UseAutoRelax.Location = New System.Drawing.Point(26, 128)
		Me.CHK_UseAutoRelax.Name = "CHK_UseAutoRelax"
		Me.CHK_UseAutoRelax.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_UseAutoRelax.Size = New System.Drawing.Size(201, 17)
		Me.CHK_UseAutoRelax.TabIndex = 8
		Me.CHK_UseAutoRelax.Text = "Use Automatic Relaxation Reduction"
		Me.CHK_UseAutoRelax.UseVisualStyleBackColor = False
		'
		'TXT_FlowRelaxation
		'
		Me.TXT_FlowRelaxation.AcceptsReturn = True
		Me.TXT_FlowRelaxation.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_FlowRelaxation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_FlowRelaxation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_FlowRelaxation.Location = New System.Drawing.Point(152, 57)
		Me.TXT_FlowRelaxation.MaxLength = 0
		Me.TXT_FlowRelaxation.Name = "TXT_FlowRelaxation"
		Me.TXT_FlowRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_FlowRelaxation.Size = New System.Drawing.Size(67, 20)
		Me.TXT_FlowRelaxation.TabIndex = 3
		'
		'TXT_PressureRelaxation
		'
		Me.TXT_PressureRelaxation.AcceptsReturn = True
		Me.TXT_PressureRelaxation.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_PressureRelaxation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_PressureRelaxation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_PressureRelaxation.Location = New System.Drawing.Point(152, 80)
		Me.TXT_PressureRelaxation.MaxLength = 0
		Me.TXT_PressureRelaxation.Name = "TXT_PressureRelaxation"
		Me.TXT_PressureRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_PressureRelaxation.Size = New System.Drawing.Size(67, 20)
		Me.TXT_PressureRelaxation.TabIndex = 5
		'
		'OPT_Relax_Automatic
		'
		Me.OPT_Relax_Automatic.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Relax_Automatic.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Relax_Automatic.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Relax_Automatic.Location = New System.Drawing.Point(10, 19)
		Me.OPT_Relax_Automatic.Name = "OPT_Relax_Automatic"
		Me.OPT_Relax_Automatic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Relax_Automatic.Size = New System.Drawing.Size(95, 19)
		Me.OPT_Relax_Automatic.TabIndex = 0
		Me.OPT_Relax_Automatic.TabStop = True
		Me.OPT_Relax_Automatic.Tag = "0"
		Me.OPT_Relax_Automatic.Text = "&Automatic"
		Me.OPT_Relax_Automatic.UseVisualStyleBackColor = False
		'
		'OPT_Relax_Fixed
		'
		Me.OPT_Relax_Fixed.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Relax_Fixed.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Relax_Fixed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Relax_Fixed.Location = New System.Drawing.Point(10, 37)
		Me.OPT_Relax_Fixed.Name = "OPT_Relax_Fixed"
		Me.OPT_Relax_Fixed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Relax_Fixed.Size = New System.Drawing.Size(109, 19)
		Me.OPT_Relax_Fixed.TabIndex = 1
		Me.OPT_Relax_Fixed.TabStop = True
		Me.OPT_Relax_Fixed.Tag = "1"
		Me.OPT_Relax_Fixed.Text = "&Fixed"
		Me.OPT_Relax_Fixed.UseVisualStyleBackColor = False
		'
		'LBL_ResistanceRelaxation
		'
		Me.LBL_ResistanceRelaxation.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ResistanceRelaxation.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ResistanceRelaxation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ResistanceRelaxation.Location = New System.Drawing.Point(28, 104)
		Me.LBL_ResistanceRelaxation.Name = "LBL_ResistanceRelaxation"
		Me.LBL_ResistanceRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ResistanceRelaxation.Size = New System.Drawing.Size(118, 15)
		Me.LBL_ResistanceRelaxation.TabIndex = 6
		Me.LBL_ResistanceRelaxation.Text = "Resistance Re&laxation:"
		'
		'LBL_PressureRelaxation
		'
		Me.LBL_PressureRelaxation.BackColor = System.Drawing.Color.Transparent
		Me.LBL_PressureRelaxation.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PressureRelaxation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_PressureRelaxation.Location = New System.Drawing.Point(28, 82)
		Me.LBL_PressureRelaxation.Name = "LBL_PressureRelaxation"
		Me.LBL_PressureRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PressureRelaxation.Size = New System.Drawing.Size(118, 15)
		Me.LBL_PressureRelaxation.TabIndex = 4
		Me.LBL_PressureRelaxation.Text = "&Pressure Relaxation:"
		'
		'LBL_FlowRelaxation
		'
		Me.LBL_FlowRelaxation.BackColor = System.Drawing.Color.Transparent
		Me.LBL_FlowRelaxation.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_FlowRelaxation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_FlowRelaxation.Location = New System.Drawing.Point(28, 60)
		Me.LBL_FlowRelaxation.Name = "LBL_FlowRelaxation"
		Me.LBL_FlowRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_FlowRelaxation.Size = New System.Drawing.Size(118, 15)
		Me.LBL_FlowRelaxation.TabIndex = 2
		Me.LBL_FlowRelaxation.Text = "Flow &Rate Relaxation:"
		'
		'FRM_Disable
		'
		Me.FRM_Disable.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Disable.Controls.Add(Me.CHK_NoEnergyBalance)
		Me.FRM_Disable.Controls.Add(Me.CHK_NoFlowBalance)
		Me.FRM_Disable.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Disable.Location = New System.Drawing.Point(295, 200)
		Me.FRM_Disable.Name = "FRM_Disable"
		Me.FRM_Disable.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Disable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Disable.Size = New System.Drawing.Size(212, 76)
		Me.FRM_Disable.TabIndex = 6
		Me.FRM_Disable.TabStop = False
		Me.FRM_Disable.Text = "Global Balance"
		'
		'CHK_NoEnergyBalance
		'
		Me.CHK_NoEnergyBalance.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_NoEnergyBalance.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_NoEnergyBalance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_NoEnergyBalance.Location = New System.Drawing.Point(13, 40)
		Me.CHK_NoEnergyBalance.Name = "CHK_NoEnergyBalance"
		Me.CHK_NoEnergyBalance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_NoEnergyBalance.Size = New System.Drawing.Size(173, 24)
		Me.CHK_NoEnergyBalance.TabIndex = 1
		Me.CHK_NoEnergyBalance.Text = "Disable Global Energy Balance"
		Me.CHK_NoEnergyBalance.UseVisualStyleBackColor = False
		'
		'CHK_NoFlowBalance
		'
		Me.CHK_NoFlowBalance.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_NoFlowBalance.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_NoFlowBalance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_NoFlowBalance.Location = New System.Drawing.Point(13, 19)
		Me.CHK_NoFlowBalance.Name = "CHK_NoFlowBalance"
		Me.CHK_NoFlowBalance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_NoFlowBalance.Size = New System.Drawing.Size(173, 24)
		Me.CHK_NoFlowBalance.TabIndex = 0
		Me.CHK_NoFlowBalance.Text = "Disabl&e Global Mass Balance"
		Me.CHK_NoFlowBalance.UseVisualStyleBackColor = False
		'
		'SSTab_OptimizationSpecific
		'
		Me.SSTab_OptimizationSpecific.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_OptimizationSpecific.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_OptimizationSpecific.Name = "SSTab_OptimizationSpecific"
		Me.SSTab_OptimizationSpecific.Size = New System.Drawing.Size(770, 275)
		Me.SSTab_OptimizationSpecific.TabVisible = True
		'
		'SSTab_SpecialControls
		'
		Me.SSTab_SpecialControls.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.SSTab_SpecialControls.Appearance.PageClient.Options.UseBackColor = True
		Me.SSTab_SpecialControls.Controls.Add(Me._FRM_TabFolder_4)
		Me.SSTab_SpecialControls.Name = "SSTab_SpecialControls"
		Me.SSTab_SpecialControls.Size = New System.Drawing.Size(770, 275)
		Me.SSTab_SpecialControls.TabVisible = True
		'
		'_FRM_TabFolder_4
		'
		Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
		Me._FRM_TabFolder_4.Size = New System.Drawing.Size(770, 275)
		Me._FRM_TabFolder_4.TabIndex = 0
		'
		'BTN_Help
		'
		Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(439, 315)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(110, 27)
		Me.BTN_Help.TabIndex = 5
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		Me.BTN_Help.Visible = False
		'
		'BTN_AppDefaults
		'
		Me.BTN_AppDefaults.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_AppDefaults.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_AppDefaults.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_AppDefaults.Location = New System.Drawing.Point(248, 311)
		Me.BTN_AppDefaults.Name = "BTN_AppDefaults"
		Me.BTN_AppDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_AppDefaults.Size = New System.Drawing.Size(110, 27)
		Me.BTN_AppDefaults.TabIndex = 4
		Me.BTN_AppDefaults.Text = "Arrow &Defaults"
		Me.BTN_AppDefaults.UseVisualStyleBackColor = False
		'
		'cmData
		'
		Me.cmData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mSolutionMethodData, Me.mToleranceData, Me.mRelaxationData, Me.mMaximumIterationData, Me.mTemperatureLimitData, Me.mOtherData, Me.mAdvancedData, Me.ToolStripSeparator1, Me.mAllData})
		Me.cmData.Name = "cmData"
		Me.cmData.Size = New System.Drawing.Size(204, 186)
		'
		'mSolutionMethodData
		'
		Me.mSolutionMethodData.Name = "mSolutionMethodData"
		Me.mSolutionMethodData.Size = New System.Drawing.Size(203, 22)
		Me.mSolutionMethodData.Text = "Solution Method Data"
		'
		'mToleranceData
		'
		Me.mToleranceData.Name = "mToleranceData"
		Me.mToleranceData.Size = New System.Drawing.Size(203, 22)
		Me.mToleranceData.Text = "Tolerance Data"
		'
		'mRelaxationData
		'
		Me.mRelaxationData.Name = "mRelaxationData"
		Me.mRelaxationData.Size = New System.Drawing.Size(203, 22)
		Me.mRelaxationData.Text = "Relaxation Data"
		'
		'mMaximumIterationData
		'
		Me.mMaximumIterationData.Name = "mMaximumIterationData"
		Me.mMaximumIterationData.Size = New System.Drawing.Size(203, 22)
		Me.mMaximumIterationData.Text = "Maximum Iteration Data"
		'
		'mTemperatureLimitData
		'
		Me.mTemperatureLimitData.Name = "mTemperatureLimitData"
		Me.mTemperatureLimitData.Size = New System.Drawing.Size(203, 22)
		Me.mTemperatureLimitData.Text = "Temperature Limit Data"
		'
		'mOtherData
		'
		Me.mOtherData.Name = "mOtherData"
		Me.mOtherData.Size = New System.Drawing.Size(203, 22)
		Me.mOtherData.Text = "Other Data"
		'
		'mAdvancedData
		'
		Me.mAdvancedData.Name = "mAdvancedData"
		Me.mAdvancedData.Size = New System.Drawing.Size(203, 22)
		Me.mAdvancedData.Text = "Advanced Setting Data"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
		'
		'mAllData
		'
		Me.mAllData.Name = "mAllData"
		Me.mAllData.Size = New System.Drawing.Size(203, 22)
		Me.mAllData.Text = "All Data"
		'
		'BTN_SameAsParent
		'
		Me.BTN_SameAsParent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BTN_SameAsParent.AutoSize = True
		Me.BTN_SameAsParent.ContextMenuStrip = Me.cmData
		Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
		Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_SameAsParent.Location = New System.Drawing.Point(416, 286)
		Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
		Me.BTN_SameAsParent.Size = New System.Drawing.Size(141, 23)
		Me.BTN_SameAsParent.SplitMenu = Nothing
		Me.BTN_SameAsParent.SplitMenuStrip = Me.cmData
		Me.BTN_SameAsParent.TabIndex = 150
		Me.BTN_SameAsParent.Text = "          Same As Parent"
		Me.BTN_SameAsParent.UseVisualStyleBackColor = True
		Me.BTN_SameAsParent.Visible = False
		'
		'AS_IterationsUC
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Controls.Add(Me.FRM_MaxIterations)
		Me.Controls.Add(Me.CHK_KeepHistory)
		Me.Controls.Add(Me.FRM_Disable)
		Me.Controls.Add(Me.FRM_LocalIteration)
		Me.Controls.Add(Me.BTN_SameAsParent)
		Me.Controls.Add(Me.BTN_SetAsDefault)
		Me.Controls.Add(Me.FRM_MatrixMethod)
		Me.Controls.Add(Me.BTN_UserDefault)
		Me.Controls.Add(Me.FRM_Relax)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.BTN_AppDefaults)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Location = New System.Drawing.Point(169, 151)
		Me.MinimumSize = New System.Drawing.Size(550, 350)
		Me.Name = "AS_IterationsUC"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Size = New System.Drawing.Size(561, 350)
		Me.SSTab_Tolerance.ResumeLayout(False)
		Me.FRM_MaxIterations.ResumeLayout(False)
		Me.FRM_MaxIterations.PerformLayout()
		Me.FRM_LocalIteration.ResumeLayout(False)
		Me.FRM_LocalIteration.PerformLayout()
		Me.FRM_MatrixMethod.ResumeLayout(False)
		Me.FRM_Relax.ResumeLayout(False)
		Me.FRM_Relax.PerformLayout()
		Me.FRM_Disable.ResumeLayout(False)
		Me.SSTab_SpecialControls.ResumeLayout(False)
		Me.cmData.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

End Sub
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
End Class
