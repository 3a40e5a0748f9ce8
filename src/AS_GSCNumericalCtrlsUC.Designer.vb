Imports C1.Win.C1FlexGrid.Classic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AS_GSCNumericalCtrlsUC

    Public ToolTip1 As System.Windows.Forms.ToolTip
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TAB_Variables As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_Goals As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_TransientTables As CodeBase.RENVEVIATabPage
    Public WithEvents OPT_GoalWeighting_Normalize As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GoalWeighting_DoNotNormalize As System.Windows.Forms.RadioButton
    Public WithEvents LBL_GoalWeighting As System.Windows.Forms.Label
    Public WithEvents FRM_GoalWeighting As System.Windows.Forms.GroupBox
    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents TXT_DVScaledValue As System.Windows.Forms.TextBox
    Public WithEvents TXT_ObjScaledValue As System.Windows.Forms.TextBox
    Public WithEvents LBL_DVScaledValue As System.Windows.Forms.Label
    Public WithEvents LBL_ObjScaledValue As System.Windows.Forms.Label
    Public WithEvents FRM_Scaling As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Defaults As System.Windows.Forms.Button
    Public WithEvents CMB_IPRINT As RENVEVIAComboBox
    Public WithEvents CMB_DebugSeparator As RENVEVIAComboBox
    Public WithEvents CHK_IPRINT As System.Windows.Forms.CheckBox
    Public WithEvents CHK_TextDebug As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Print As System.Windows.Forms.GroupBox
    Public WithEvents TXT_MaxSubIterations As System.Windows.Forms.TextBox
    Public WithEvents TXT_ConsecutiveSubIterations As System.Windows.Forms.TextBox
    Public WithEvents TXT_MaxIterations As System.Windows.Forms.TextBox
    Public WithEvents TXT_ConsecutiveIterations As System.Windows.Forms.TextBox
    Public WithEvents LBL_MaxSubIterations As System.Windows.Forms.Label
    Public WithEvents LBL_ConsecutiveSubIterations As System.Windows.Forms.Label
    Public WithEvents LBL_MaxIterations As System.Windows.Forms.Label
    Public WithEvents LBL_ConsecutiveIterations As System.Windows.Forms.Label
    Public WithEvents FRM_Iterations As System.Windows.Forms.GroupBox
    Public WithEvents TXT_AbsoluteObjConvergence As System.Windows.Forms.TextBox
    Public WithEvents TXT_RelativeObjConvergence As System.Windows.Forms.TextBox
    Public WithEvents LBL_AbsoluteObjConvergence As System.Windows.Forms.Label
    Public WithEvents LBL_RelativeObjConvergence As System.Windows.Forms.Label
    Public WithEvents FRM_HardConvergence As System.Windows.Forms.GroupBox
    Public WithEvents CMB_GradientMethod As RENVEVIAComboBox
    Public WithEvents TXT_AbsoluteFiniteDifference As System.Windows.Forms.TextBox
    Public WithEvents TXT_RelativeFiniteDifference As System.Windows.Forms.TextBox
    Public WithEvents LBL_GradientMethod As System.Windows.Forms.Label
    Public WithEvents LBL_AbsoluteFiniteDifference As System.Windows.Forms.Label
    Public WithEvents LBL_RelativeFiniteDifference As System.Windows.Forms.Label
    Public WithEvents FRM_Gradient As System.Windows.Forms.GroupBox
    Public WithEvents LBL_NumericalInfo As System.Windows.Forms.Label
    Public WithEvents LBL_Description As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_NumericalControl As CodeBase.RENVEVIATabPage
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_GSCNumericalCtrlsUC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.TAB_Variables = New CodeBase.RENVEVIATabPage()
        Me.TAB_Goals = New CodeBase.RENVEVIATabPage()
        Me.TAB_TransientTables = New CodeBase.RENVEVIATabPage()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mVariables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mGoals = New System.Windows.Forms.ToolStripMenuItem()
        Me.mNumericalControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAllParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.TAB_NumericalControl = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.FRM_SearchMethod = New System.Windows.Forms.GroupBox()
        Me.TXT_BetaInitial = New System.Windows.Forms.TextBox()
        Me.OPT_BetaUser = New System.Windows.Forms.RadioButton()
        Me.OPT_BetaAuto = New System.Windows.Forms.RadioButton()
        Me.LBL_BetaInitial = New System.Windows.Forms.Label()
        Me.CMB_GoalSeekingMethod = New CodeBase.RENVEVIAComboBox()
        Me.LBL_GoalSeekingMethod = New System.Windows.Forms.Label()
        Me.CMB_SearchMethod = New CodeBase.RENVEVIAComboBox()
        Me.LBL_SearchMethod = New System.Windows.Forms.Label()
        Me.FRM_GoalWeighting = New System.Windows.Forms.GroupBox()
        Me.CHK_UseWeightFactorsOnGoals = New System.Windows.Forms.CheckBox()
        Me.OPT_GoalWeighting_Normalize = New System.Windows.Forms.RadioButton()
        Me.OPT_GoalWeighting_DoNotNormalize = New System.Windows.Forms.RadioButton()
        Me.LBL_GoalWeighting = New System.Windows.Forms.Label()
        Me.BTN_UserDefault = New System.Windows.Forms.Button()
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button()
        Me.FRM_Scaling = New System.Windows.Forms.GroupBox()
        Me.TXT_DVScaledValue = New System.Windows.Forms.TextBox()
        Me.TXT_ObjScaledValue = New System.Windows.Forms.TextBox()
        Me.LBL_DVScaledValue = New System.Windows.Forms.Label()
        Me.LBL_ObjScaledValue = New System.Windows.Forms.Label()
        Me.BTN_Defaults = New System.Windows.Forms.Button()
        Me.FRM_Print = New System.Windows.Forms.GroupBox()
        Me.CMB_IPRINT = New CodeBase.RENVEVIAComboBox()
        Me.CMB_DebugSeparator = New CodeBase.RENVEVIAComboBox()
        Me.CHK_IPRINT = New System.Windows.Forms.CheckBox()
        Me.CHK_TextDebug = New System.Windows.Forms.CheckBox()
        Me.FRM_Iterations = New System.Windows.Forms.GroupBox()
        Me.TXT_MaxSubIterations = New System.Windows.Forms.TextBox()
        Me.TXT_ConsecutiveSubIterations = New System.Windows.Forms.TextBox()
        Me.TXT_MaxIterations = New System.Windows.Forms.TextBox()
        Me.TXT_ConsecutiveIterations = New System.Windows.Forms.TextBox()
        Me.LBL_MaxSubIterations = New System.Windows.Forms.Label()
        Me.LBL_ConsecutiveSubIterations = New System.Windows.Forms.Label()
        Me.LBL_MaxIterations = New System.Windows.Forms.Label()
        Me.LBL_ConsecutiveIterations = New System.Windows.Forms.Label()
        Me.FRM_HardConvergence = New System.Windows.Forms.GroupBox()
        Me.TXT_AbsoluteObjConvergence = New System.Windows.Forms.TextBox()
        Me.TXT_RelativeObjConvergence = New System.Windows.Forms.TextBox()
        Me.LBL_AbsoluteObjConvergence = New System.Windows.Forms.Label()
        Me.LBL_RelativeObjConvergence = New System.Windows.Forms.Label()
        Me.FRM_Gradient = New System.Windows.Forms.GroupBox()
        Me.CMB_GradientMethod = New CodeBase.RENVEVIAComboBox()
        Me.TXT_AbsoluteFiniteDifference = New System.Windows.Forms.TextBox()
        Me.TXT_RelativeFiniteDifference = New System.Windows.Forms.TextBox()
        Me.LBL_GradientMethod = New System.Windows.Forms.Label()
        Me.LBL_AbsoluteFiniteDifference = New System.Windows.Forms.Label()
        Me.LBL_RelativeFiniteDifference = New System.Windows.Forms.Label()
        Me.LBL_NumericalInfo = New System.Windows.Forms.Label()
        Me.LBL_Description = New System.Windows.Forms.Label()
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit()
        Me.mEditGrid.SuspendLayout()
        Me.TAB_NumericalControl.SuspendLayout()
        Me.FRM_SearchMethod.SuspendLayout()
        Me.FRM_GoalWeighting.SuspendLayout()
        Me.FRM_Scaling.SuspendLayout()
        Me.FRM_Print.SuspendLayout()
        Me.FRM_Iterations.SuspendLayout()
        Me.FRM_HardConvergence.SuspendLayout()
        Me.FRM_Gradient.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(15, 465)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Help.TabIndex = 7
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'TAB_Variables
        '
        Me.TAB_Variables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Variables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Variables.Name = "TAB_Variables"
        Me.TAB_Variables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Variables.TabVisible = True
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
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mVariables, Me.mGoals, Me.mNumericalControl, Me.mAllParameters})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(173, 92)
        '
        'mVariables
        '
        Me.mVariables.Image = My.Resources.Resources.aft16_Paste
        Me.mVariables.Name = "mVariables"
        Me.mVariables.Size = New System.Drawing.Size(172, 22)
        Me.mVariables.Text = "Variables"
        '
        'mGoals
        '
        Me.mGoals.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mGoals.Name = "mGoals"
        Me.mGoals.Size = New System.Drawing.Size(172, 22)
        Me.mGoals.Text = "Goals"
        '
        'mNumericalControl
        '
        Me.mNumericalControl.Name = "mNumericalControl"
        Me.mNumericalControl.Size = New System.Drawing.Size(172, 22)
        Me.mNumericalControl.Text = "Numerical Control"
        '
        'mAllParameters
        '
        Me.mAllParameters.Image = My.Resources.Resources.aft16_Copy
        Me.mAllParameters.Name = "mAllParameters"
        Me.mAllParameters.Size = New System.Drawing.Size(172, 22)
        Me.mAllParameters.Text = "All Parameters"
        '
        'TAB_NumericalControl
        '
        Me.TAB_NumericalControl.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_NumericalControl.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_NumericalControl.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_NumericalControl.Name = "TAB_NumericalControl"
        Me.TAB_NumericalControl.Size = New System.Drawing.Size(923, 446)
        Me.TAB_NumericalControl.TabVisible = True
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_3.TabIndex = 0
        '
        'FRM_SearchMethod
        '
        Me.FRM_SearchMethod.Controls.Add(Me.TXT_BetaInitial)
        Me.FRM_SearchMethod.Controls.Add(Me.OPT_BetaUser)
        Me.FRM_SearchMethod.Controls.Add(Me.OPT_BetaAuto)
        Me.FRM_SearchMethod.Controls.Add(Me.LBL_BetaInitial)
        Me.FRM_SearchMethod.Controls.Add(Me.CMB_GoalSeekingMethod)
        Me.FRM_SearchMethod.Controls.Add(Me.LBL_GoalSeekingMethod)
        Me.FRM_SearchMethod.Controls.Add(Me.CMB_SearchMethod)
        Me.FRM_SearchMethod.Controls.Add(Me.LBL_SearchMethod)
        Me.FRM_SearchMethod.Location = New System.Drawing.Point(15, 266)
        Me.FRM_SearchMethod.Name = "FRM_SearchMethod"
        Me.FRM_SearchMethod.Size = New System.Drawing.Size(275, 95)
        Me.FRM_SearchMethod.TabIndex = 3
        Me.FRM_SearchMethod.TabStop = False
        Me.FRM_SearchMethod.Text = "Search Method"
        '
        'TXT_BetaInitial
        '
        Me.TXT_BetaInitial.AcceptsReturn = True
        Me.TXT_BetaInitial.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_BetaInitial.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_BetaInitial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_BetaInitial.Location = New System.Drawing.Point(225, 70)
        Me.TXT_BetaInitial.MaxLength = 0
        Me.TXT_BetaInitial.Name = "TXT_BetaInitial"
        Me.TXT_BetaInitial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_BetaInitial.Size = New System.Drawing.Size(38, 20)
        Me.TXT_BetaInitial.TabIndex = 7
        '
        'OPT_BetaUser
        '
        Me.OPT_BetaUser.AutoSize = True
        Me.OPT_BetaUser.Location = New System.Drawing.Point(177, 70)
        Me.OPT_BetaUser.Name = "OPT_BetaUser"
        Me.OPT_BetaUser.Size = New System.Drawing.Size(47, 17)
        Me.OPT_BetaUser.TabIndex = 6
        Me.OPT_BetaUser.TabStop = True
        Me.OPT_BetaUser.Text = "User"
        Me.OPT_BetaUser.UseVisualStyleBackColor = True
        '
        'OPT_BetaAuto
        '
        Me.OPT_BetaAuto.AutoSize = True
        Me.OPT_BetaAuto.Location = New System.Drawing.Point(104, 70)
        Me.OPT_BetaAuto.Name = "OPT_BetaAuto"
        Me.OPT_BetaAuto.Size = New System.Drawing.Size(72, 17)
        Me.OPT_BetaAuto.TabIndex = 5
        Me.OPT_BetaAuto.TabStop = True
        Me.OPT_BetaAuto.Text = "Automatic"
        Me.OPT_BetaAuto.UseVisualStyleBackColor = True
        '
        'LBL_BetaInitial
        '
        Me.LBL_BetaInitial.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BetaInitial.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BetaInitial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BetaInitial.Location = New System.Drawing.Point(14, 72)
        Me.LBL_BetaInitial.Name = "LBL_BetaInitial"
        Me.LBL_BetaInitial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BetaInitial.Size = New System.Drawing.Size(90, 18)
        Me.LBL_BetaInitial.TabIndex = 4
        Me.LBL_BetaInitial.Text = "Initial Beta Value:"
        '
        'CMB_GoalSeekingMethod
        '
        Me.CMB_GoalSeekingMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_GoalSeekingMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_GoalSeekingMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GoalSeekingMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_GoalSeekingMethod.Location = New System.Drawing.Point(62, 43)
        Me.CMB_GoalSeekingMethod.Name = "CMB_GoalSeekingMethod"
        Me.CMB_GoalSeekingMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_GoalSeekingMethod.Size = New System.Drawing.Size(202, 21)
        Me.CMB_GoalSeekingMethod.Sorted = True
        Me.CMB_GoalSeekingMethod.TabIndex = 3
        '
        'LBL_GoalSeekingMethod
        '
        Me.LBL_GoalSeekingMethod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GoalSeekingMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GoalSeekingMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GoalSeekingMethod.Location = New System.Drawing.Point(14, 47)
        Me.LBL_GoalSeekingMethod.Name = "LBL_GoalSeekingMethod"
        Me.LBL_GoalSeekingMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GoalSeekingMethod.Size = New System.Drawing.Size(50, 17)
        Me.LBL_GoalSeekingMethod.TabIndex = 2
        Me.LBL_GoalSeekingMethod.Text = "Goals:"
        '
        'CMB_SearchMethod
        '
        Me.CMB_SearchMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SearchMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SearchMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SearchMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SearchMethod.Location = New System.Drawing.Point(62, 19)
        Me.CMB_SearchMethod.Name = "CMB_SearchMethod"
        Me.CMB_SearchMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SearchMethod.Size = New System.Drawing.Size(202, 21)
        Me.CMB_SearchMethod.Sorted = True
        Me.CMB_SearchMethod.TabIndex = 1
        '
        'LBL_SearchMethod
        '
        Me.LBL_SearchMethod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SearchMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SearchMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SearchMethod.Location = New System.Drawing.Point(14, 23)
        Me.LBL_SearchMethod.Name = "LBL_SearchMethod"
        Me.LBL_SearchMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SearchMethod.Size = New System.Drawing.Size(50, 17)
        Me.LBL_SearchMethod.TabIndex = 0
        Me.LBL_SearchMethod.Text = "Search:"
        '
        'FRM_GoalWeighting
        '
        Me.FRM_GoalWeighting.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_GoalWeighting.Controls.Add(Me.CHK_UseWeightFactorsOnGoals)
        Me.FRM_GoalWeighting.Controls.Add(Me.OPT_GoalWeighting_Normalize)
        Me.FRM_GoalWeighting.Controls.Add(Me.OPT_GoalWeighting_DoNotNormalize)
        Me.FRM_GoalWeighting.Controls.Add(Me.LBL_GoalWeighting)
        Me.FRM_GoalWeighting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_GoalWeighting.Location = New System.Drawing.Point(302, 214)
        Me.FRM_GoalWeighting.Name = "FRM_GoalWeighting"
        Me.FRM_GoalWeighting.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_GoalWeighting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_GoalWeighting.Size = New System.Drawing.Size(278, 100)
        Me.FRM_GoalWeighting.TabIndex = 6
        Me.FRM_GoalWeighting.TabStop = False
        Me.FRM_GoalWeighting.Text = "Weighting Factors on Goals"
        '
        'CHK_UseWeightFactorsOnGoals
        '
        Me.CHK_UseWeightFactorsOnGoals.AutoSize = True
        Me.CHK_UseWeightFactorsOnGoals.Location = New System.Drawing.Point(11, 63)
        Me.CHK_UseWeightFactorsOnGoals.Name = "CHK_UseWeightFactorsOnGoals"
        Me.CHK_UseWeightFactorsOnGoals.Size = New System.Drawing.Size(220, 17)
        Me.CHK_UseWeightFactorsOnGoals.TabIndex = 2
        Me.CHK_UseWeightFactorsOnGoals.Text = "User Specify Weighting Factors on Goals"
        Me.CHK_UseWeightFactorsOnGoals.UseVisualStyleBackColor = True
        '
        'OPT_GoalWeighting_Normalize
        '
        Me.OPT_GoalWeighting_Normalize.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_GoalWeighting_Normalize.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_GoalWeighting_Normalize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_GoalWeighting_Normalize.Location = New System.Drawing.Point(11, 19)
        Me.OPT_GoalWeighting_Normalize.Name = "OPT_GoalWeighting_Normalize"
        Me.OPT_GoalWeighting_Normalize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_GoalWeighting_Normalize.Size = New System.Drawing.Size(252, 19)
        Me.OPT_GoalWeighting_Normalize.TabIndex = 0
        Me.OPT_GoalWeighting_Normalize.TabStop = True
        Me.OPT_GoalWeighting_Normalize.Tag = "0"
        Me.OPT_GoalWeighting_Normalize.Text = "Normalize All Goals"
        Me.OPT_GoalWeighting_Normalize.UseVisualStyleBackColor = False
        '
        'OPT_GoalWeighting_DoNotNormalize
        '
        Me.OPT_GoalWeighting_DoNotNormalize.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_GoalWeighting_DoNotNormalize.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_GoalWeighting_DoNotNormalize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_GoalWeighting_DoNotNormalize.Location = New System.Drawing.Point(11, 38)
        Me.OPT_GoalWeighting_DoNotNormalize.Name = "OPT_GoalWeighting_DoNotNormalize"
        Me.OPT_GoalWeighting_DoNotNormalize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_GoalWeighting_DoNotNormalize.Size = New System.Drawing.Size(252, 19)
        Me.OPT_GoalWeighting_DoNotNormalize.TabIndex = 1
        Me.OPT_GoalWeighting_DoNotNormalize.TabStop = True
        Me.OPT_GoalWeighting_DoNotNormalize.Tag = "1"
        Me.OPT_GoalWeighting_DoNotNormalize.Text = "Do Not Normalize Goals"
        Me.OPT_GoalWeighting_DoNotNormalize.UseVisualStyleBackColor = False
        '
        'LBL_GoalWeighting
        '
        Me.LBL_GoalWeighting.BackColor = System.Drawing.Color.Transparent
        Me.LBL_GoalWeighting.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GoalWeighting.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_GoalWeighting.Location = New System.Drawing.Point(28, 81)
        Me.LBL_GoalWeighting.Name = "LBL_GoalWeighting"
        Me.LBL_GoalWeighting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GoalWeighting.Size = New System.Drawing.Size(225, 16)
        Me.LBL_GoalWeighting.TabIndex = 3
        Me.LBL_GoalWeighting.Text = "Specify weighting factors on Goals tab"
        Me.LBL_GoalWeighting.Visible = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.AutoSize = True
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Location = New System.Drawing.Point(126, 367)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(100, 23)
        Me.BTN_UserDefault.TabIndex = 9
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'BTN_SetAsDefault
        '
        Me.BTN_SetAsDefault.AutoSize = True
        Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(235, 367)
        Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
        Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetAsDefault.Size = New System.Drawing.Size(101, 23)
        Me.BTN_SetAsDefault.TabIndex = 10
        Me.BTN_SetAsDefault.Text = "&Set as Default"
        Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
        '
        'FRM_Scaling
        '
        Me.FRM_Scaling.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Scaling.Controls.Add(Me.TXT_DVScaledValue)
        Me.FRM_Scaling.Controls.Add(Me.TXT_ObjScaledValue)
        Me.FRM_Scaling.Controls.Add(Me.LBL_DVScaledValue)
        Me.FRM_Scaling.Controls.Add(Me.LBL_ObjScaledValue)
        Me.FRM_Scaling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Scaling.Location = New System.Drawing.Point(15, 189)
        Me.FRM_Scaling.Name = "FRM_Scaling"
        Me.FRM_Scaling.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Scaling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Scaling.Size = New System.Drawing.Size(275, 71)
        Me.FRM_Scaling.TabIndex = 2
        Me.FRM_Scaling.TabStop = False
        Me.FRM_Scaling.Text = "Scaling Parameters"
        '
        'TXT_DVScaledValue
        '
        Me.TXT_DVScaledValue.AcceptsReturn = True
        Me.TXT_DVScaledValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DVScaledValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DVScaledValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DVScaledValue.Location = New System.Drawing.Point(211, 42)
        Me.TXT_DVScaledValue.MaxLength = 0
        Me.TXT_DVScaledValue.Name = "TXT_DVScaledValue"
        Me.TXT_DVScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DVScaledValue.Size = New System.Drawing.Size(52, 20)
        Me.TXT_DVScaledValue.TabIndex = 3
        '
        'TXT_ObjScaledValue
        '
        Me.TXT_ObjScaledValue.AcceptsReturn = True
        Me.TXT_ObjScaledValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ObjScaledValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ObjScaledValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ObjScaledValue.Location = New System.Drawing.Point(211, 19)
        Me.TXT_ObjScaledValue.MaxLength = 0
        Me.TXT_ObjScaledValue.Name = "TXT_ObjScaledValue"
        Me.TXT_ObjScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ObjScaledValue.Size = New System.Drawing.Size(52, 20)
        Me.TXT_ObjScaledValue.TabIndex = 1
        '
        'LBL_DVScaledValue
        '
        Me.LBL_DVScaledValue.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DVScaledValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DVScaledValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DVScaledValue.Location = New System.Drawing.Point(14, 45)
        Me.LBL_DVScaledValue.Name = "LBL_DVScaledValue"
        Me.LBL_DVScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DVScaledValue.Size = New System.Drawing.Size(202, 19)
        Me.LBL_DVScaledValue.TabIndex = 2
        Me.LBL_DVScaledValue.Text = "De&sired Design Variable Scaled Value:"
        '
        'LBL_ObjScaledValue
        '
        Me.LBL_ObjScaledValue.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ObjScaledValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ObjScaledValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ObjScaledValue.Location = New System.Drawing.Point(14, 23)
        Me.LBL_ObjScaledValue.Name = "LBL_ObjScaledValue"
        Me.LBL_ObjScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ObjScaledValue.Size = New System.Drawing.Size(177, 19)
        Me.LBL_ObjScaledValue.TabIndex = 0
        Me.LBL_ObjScaledValue.Text = "Desi&red Objective Scaled Value:"
        '
        'BTN_Defaults
        '
        Me.BTN_Defaults.AutoSize = True
        Me.BTN_Defaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Defaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Defaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Defaults.Location = New System.Drawing.Point(15, 367)
        Me.BTN_Defaults.Name = "BTN_Defaults"
        Me.BTN_Defaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Defaults.Size = New System.Drawing.Size(101, 23)
        Me.BTN_Defaults.TabIndex = 8
        Me.BTN_Defaults.Text = "Load &Defaults"
        Me.BTN_Defaults.UseVisualStyleBackColor = False
        '
        'FRM_Print
        '
        Me.FRM_Print.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Print.Controls.Add(Me.CMB_IPRINT)
        Me.FRM_Print.Controls.Add(Me.CMB_DebugSeparator)
        Me.FRM_Print.Controls.Add(Me.CHK_IPRINT)
        Me.FRM_Print.Controls.Add(Me.CHK_TextDebug)
        Me.FRM_Print.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Print.Location = New System.Drawing.Point(303, 140)
        Me.FRM_Print.Name = "FRM_Print"
        Me.FRM_Print.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Print.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Print.Size = New System.Drawing.Size(275, 69)
        Me.FRM_Print.TabIndex = 5
        Me.FRM_Print.TabStop = False
        Me.FRM_Print.Text = "Debug Reports"
        '
        'CMB_IPRINT
        '
        Me.CMB_IPRINT.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IPRINT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IPRINT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IPRINT.Enabled = False
        Me.CMB_IPRINT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IPRINT.Location = New System.Drawing.Point(190, 18)
        Me.CMB_IPRINT.Name = "CMB_IPRINT"
        Me.CMB_IPRINT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IPRINT.Size = New System.Drawing.Size(74, 21)
        Me.CMB_IPRINT.TabIndex = 1
        '
        'CMB_DebugSeparator
        '
        Me.CMB_DebugSeparator.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DebugSeparator.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DebugSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DebugSeparator.Enabled = False
        Me.CMB_DebugSeparator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DebugSeparator.Location = New System.Drawing.Point(151, 41)
        Me.CMB_DebugSeparator.Name = "CMB_DebugSeparator"
        Me.CMB_DebugSeparator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DebugSeparator.Size = New System.Drawing.Size(113, 21)
        Me.CMB_DebugSeparator.TabIndex = 3
        '
        'CHK_IPRINT
        '
        Me.CHK_IPRINT.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_IPRINT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_IPRINT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_IPRINT.Location = New System.Drawing.Point(12, 19)
        Me.CHK_IPRINT.Name = "CHK_IPRINT"
        Me.CHK_IPRINT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_IPRINT.Size = New System.Drawing.Size(148, 18)
        Me.CHK_IPRINT.TabIndex = 0
        Me.CHK_IPRINT.Text = "Print Optimi&zer Debug File"
        Me.CHK_IPRINT.UseVisualStyleBackColor = False
        '
        'CHK_TextDebug
        '
        Me.CHK_TextDebug.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_TextDebug.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_TextDebug.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_TextDebug.Location = New System.Drawing.Point(12, 42)
        Me.CHK_TextDebug.Name = "CHK_TextDebug"
        Me.CHK_TextDebug.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_TextDebug.Size = New System.Drawing.Size(133, 18)
        Me.CHK_TextDebug.TabIndex = 2
        Me.CHK_TextDebug.Text = "Print Te&xt Debug File"
        Me.CHK_TextDebug.UseVisualStyleBackColor = False
        '
        'FRM_Iterations
        '
        Me.FRM_Iterations.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Iterations.Controls.Add(Me.TXT_MaxSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.TXT_ConsecutiveSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.TXT_MaxIterations)
        Me.FRM_Iterations.Controls.Add(Me.TXT_ConsecutiveIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_MaxSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_ConsecutiveSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_MaxIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_ConsecutiveIterations)
        Me.FRM_Iterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Iterations.Location = New System.Drawing.Point(303, 14)
        Me.FRM_Iterations.Name = "FRM_Iterations"
        Me.FRM_Iterations.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Iterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Iterations.Size = New System.Drawing.Size(275, 121)
        Me.FRM_Iterations.TabIndex = 4
        Me.FRM_Iterations.TabStop = False
        Me.FRM_Iterations.Text = "Optimizer Iterations"
        '
        'TXT_MaxSubIterations
        '
        Me.TXT_MaxSubIterations.AcceptsReturn = True
        Me.TXT_MaxSubIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxSubIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxSubIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxSubIterations.Location = New System.Drawing.Point(211, 62)
        Me.TXT_MaxSubIterations.MaxLength = 0
        Me.TXT_MaxSubIterations.Name = "TXT_MaxSubIterations"
        Me.TXT_MaxSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxSubIterations.Size = New System.Drawing.Size(52, 20)
        Me.TXT_MaxSubIterations.TabIndex = 5
        '
        'TXT_ConsecutiveSubIterations
        '
        Me.TXT_ConsecutiveSubIterations.AcceptsReturn = True
        Me.TXT_ConsecutiveSubIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConsecutiveSubIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConsecutiveSubIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConsecutiveSubIterations.Location = New System.Drawing.Point(211, 84)
        Me.TXT_ConsecutiveSubIterations.MaxLength = 0
        Me.TXT_ConsecutiveSubIterations.Name = "TXT_ConsecutiveSubIterations"
        Me.TXT_ConsecutiveSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConsecutiveSubIterations.Size = New System.Drawing.Size(52, 20)
        Me.TXT_ConsecutiveSubIterations.TabIndex = 7
        '
        'TXT_MaxIterations
        '
        Me.TXT_MaxIterations.AcceptsReturn = True
        Me.TXT_MaxIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxIterations.Location = New System.Drawing.Point(211, 19)
        Me.TXT_MaxIterations.MaxLength = 0
        Me.TXT_MaxIterations.Name = "TXT_MaxIterations"
        Me.TXT_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxIterations.Size = New System.Drawing.Size(52, 20)
        Me.TXT_MaxIterations.TabIndex = 1
        '
        'TXT_ConsecutiveIterations
        '
        Me.TXT_ConsecutiveIterations.AcceptsReturn = True
        Me.TXT_ConsecutiveIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConsecutiveIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConsecutiveIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConsecutiveIterations.Location = New System.Drawing.Point(211, 41)
        Me.TXT_ConsecutiveIterations.MaxLength = 0
        Me.TXT_ConsecutiveIterations.Name = "TXT_ConsecutiveIterations"
        Me.TXT_ConsecutiveIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConsecutiveIterations.Size = New System.Drawing.Size(52, 20)
        Me.TXT_ConsecutiveIterations.TabIndex = 3
        '
        'LBL_MaxSubIterations
        '
        Me.LBL_MaxSubIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxSubIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxSubIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxSubIterations.Location = New System.Drawing.Point(14, 66)
        Me.LBL_MaxSubIterations.Name = "LBL_MaxSubIterations"
        Me.LBL_MaxSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxSubIterations.Size = New System.Drawing.Size(177, 19)
        Me.LBL_MaxSubIterations.TabIndex = 4
        Me.LBL_MaxSubIterations.Text = "Maxim&um Sub-Problem Iterations:"
        '
        'LBL_ConsecutiveSubIterations
        '
        Me.LBL_ConsecutiveSubIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConsecutiveSubIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConsecutiveSubIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConsecutiveSubIterations.Location = New System.Drawing.Point(14, 87)
        Me.LBL_ConsecutiveSubIterations.Name = "LBL_ConsecutiveSubIterations"
        Me.LBL_ConsecutiveSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConsecutiveSubIterations.Size = New System.Drawing.Size(195, 29)
        Me.LBL_ConsecutiveSubIterations.TabIndex = 6
        Me.LBL_ConsecutiveSubIterations.Text = "Consecutive Sub-&Problem Iterations for Convergence:"
        '
        'LBL_MaxIterations
        '
        Me.LBL_MaxIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxIterations.Location = New System.Drawing.Point(14, 23)
        Me.LBL_MaxIterations.Name = "LBL_MaxIterations"
        Me.LBL_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxIterations.Size = New System.Drawing.Size(177, 19)
        Me.LBL_MaxIterations.TabIndex = 0
        Me.LBL_MaxIterations.Text = "&Maximum Iterations:"
        '
        'LBL_ConsecutiveIterations
        '
        Me.LBL_ConsecutiveIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConsecutiveIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConsecutiveIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConsecutiveIterations.Location = New System.Drawing.Point(14, 45)
        Me.LBL_ConsecutiveIterations.Name = "LBL_ConsecutiveIterations"
        Me.LBL_ConsecutiveIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConsecutiveIterations.Size = New System.Drawing.Size(198, 19)
        Me.LBL_ConsecutiveIterations.TabIndex = 2
        Me.LBL_ConsecutiveIterations.Text = "&Consecutive Iterations for Convergence:"
        '
        'FRM_HardConvergence
        '
        Me.FRM_HardConvergence.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_HardConvergence.Controls.Add(Me.TXT_AbsoluteObjConvergence)
        Me.FRM_HardConvergence.Controls.Add(Me.TXT_RelativeObjConvergence)
        Me.FRM_HardConvergence.Controls.Add(Me.LBL_AbsoluteObjConvergence)
        Me.FRM_HardConvergence.Controls.Add(Me.LBL_RelativeObjConvergence)
        Me.FRM_HardConvergence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_HardConvergence.Location = New System.Drawing.Point(15, 115)
        Me.FRM_HardConvergence.Name = "FRM_HardConvergence"
        Me.FRM_HardConvergence.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_HardConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_HardConvergence.Size = New System.Drawing.Size(275, 69)
        Me.FRM_HardConvergence.TabIndex = 1
        Me.FRM_HardConvergence.TabStop = False
        Me.FRM_HardConvergence.Text = "Hard Convergence"
        '
        'TXT_AbsoluteObjConvergence
        '
        Me.TXT_AbsoluteObjConvergence.AcceptsReturn = True
        Me.TXT_AbsoluteObjConvergence.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AbsoluteObjConvergence.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AbsoluteObjConvergence.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AbsoluteObjConvergence.Location = New System.Drawing.Point(211, 42)
        Me.TXT_AbsoluteObjConvergence.MaxLength = 0
        Me.TXT_AbsoluteObjConvergence.Name = "TXT_AbsoluteObjConvergence"
        Me.TXT_AbsoluteObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AbsoluteObjConvergence.Size = New System.Drawing.Size(52, 20)
        Me.TXT_AbsoluteObjConvergence.TabIndex = 3
        '
        'TXT_RelativeObjConvergence
        '
        Me.TXT_RelativeObjConvergence.AcceptsReturn = True
        Me.TXT_RelativeObjConvergence.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RelativeObjConvergence.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RelativeObjConvergence.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RelativeObjConvergence.Location = New System.Drawing.Point(211, 19)
        Me.TXT_RelativeObjConvergence.MaxLength = 0
        Me.TXT_RelativeObjConvergence.Name = "TXT_RelativeObjConvergence"
        Me.TXT_RelativeObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RelativeObjConvergence.Size = New System.Drawing.Size(52, 20)
        Me.TXT_RelativeObjConvergence.TabIndex = 1
        '
        'LBL_AbsoluteObjConvergence
        '
        Me.LBL_AbsoluteObjConvergence.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AbsoluteObjConvergence.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AbsoluteObjConvergence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AbsoluteObjConvergence.Location = New System.Drawing.Point(14, 45)
        Me.LBL_AbsoluteObjConvergence.Name = "LBL_AbsoluteObjConvergence"
        Me.LBL_AbsoluteObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AbsoluteObjConvergence.Size = New System.Drawing.Size(177, 19)
        Me.LBL_AbsoluteObjConvergence.TabIndex = 2
        Me.LBL_AbsoluteObjConvergence.Text = "Absolute Objective Conver&gence:"
        '
        'LBL_RelativeObjConvergence
        '
        Me.LBL_RelativeObjConvergence.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RelativeObjConvergence.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RelativeObjConvergence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RelativeObjConvergence.Location = New System.Drawing.Point(14, 23)
        Me.LBL_RelativeObjConvergence.Name = "LBL_RelativeObjConvergence"
        Me.LBL_RelativeObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RelativeObjConvergence.Size = New System.Drawing.Size(177, 19)
        Me.LBL_RelativeObjConvergence.TabIndex = 0
        Me.LBL_RelativeObjConvergence.Text = "Relative Ob&jective Convergence:"
        '
        'FRM_Gradient
        '
        Me.FRM_Gradient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Gradient.Controls.Add(Me.CMB_GradientMethod)
        Me.FRM_Gradient.Controls.Add(Me.TXT_AbsoluteFiniteDifference)
        Me.FRM_Gradient.Controls.Add(Me.TXT_RelativeFiniteDifference)
        Me.FRM_Gradient.Controls.Add(Me.LBL_GradientMethod)
        Me.FRM_Gradient.Controls.Add(Me.LBL_AbsoluteFiniteDifference)
        Me.FRM_Gradient.Controls.Add(Me.LBL_RelativeFiniteDifference)
        Me.FRM_Gradient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Gradient.Location = New System.Drawing.Point(15, 14)
        Me.FRM_Gradient.Name = "FRM_Gradient"
        Me.FRM_Gradient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Gradient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Gradient.Size = New System.Drawing.Size(275, 96)
        Me.FRM_Gradient.TabIndex = 0
        Me.FRM_Gradient.TabStop = False
        Me.FRM_Gradient.Text = "Gradient Calculation"
        '
        'CMB_GradientMethod
        '
        Me.CMB_GradientMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_GradientMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_GradientMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GradientMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_GradientMethod.Location = New System.Drawing.Point(114, 19)
        Me.CMB_GradientMethod.Name = "CMB_GradientMethod"
        Me.CMB_GradientMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_GradientMethod.Size = New System.Drawing.Size(150, 21)
        Me.CMB_GradientMethod.Sorted = True
        Me.CMB_GradientMethod.TabIndex = 1
        '
        'TXT_AbsoluteFiniteDifference
        '
        Me.TXT_AbsoluteFiniteDifference.AcceptsReturn = True
        Me.TXT_AbsoluteFiniteDifference.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AbsoluteFiniteDifference.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AbsoluteFiniteDifference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AbsoluteFiniteDifference.Location = New System.Drawing.Point(211, 67)
        Me.TXT_AbsoluteFiniteDifference.MaxLength = 0
        Me.TXT_AbsoluteFiniteDifference.Name = "TXT_AbsoluteFiniteDifference"
        Me.TXT_AbsoluteFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AbsoluteFiniteDifference.Size = New System.Drawing.Size(52, 20)
        Me.TXT_AbsoluteFiniteDifference.TabIndex = 5
        '
        'TXT_RelativeFiniteDifference
        '
        Me.TXT_RelativeFiniteDifference.AcceptsReturn = True
        Me.TXT_RelativeFiniteDifference.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RelativeFiniteDifference.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RelativeFiniteDifference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RelativeFiniteDifference.Location = New System.Drawing.Point(211, 44)
        Me.TXT_RelativeFiniteDifference.MaxLength = 0
        Me.TXT_RelativeFiniteDifference.Name = "TXT_RelativeFiniteDifference"
        Me.TXT_RelativeFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RelativeFiniteDifference.Size = New System.Drawing.Size(52, 20)
        Me.TXT_RelativeFiniteDifference.TabIndex = 3
        '
        'LBL_GradientMethod
        '
        Me.LBL_GradientMethod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GradientMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GradientMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GradientMethod.Location = New System.Drawing.Point(14, 23)
        Me.LBL_GradientMethod.Name = "LBL_GradientMethod"
        Me.LBL_GradientMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GradientMethod.Size = New System.Drawing.Size(101, 17)
        Me.LBL_GradientMethod.TabIndex = 0
        Me.LBL_GradientMethod.Text = "Me&thod:"
        '
        'LBL_AbsoluteFiniteDifference
        '
        Me.LBL_AbsoluteFiniteDifference.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AbsoluteFiniteDifference.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AbsoluteFiniteDifference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AbsoluteFiniteDifference.Location = New System.Drawing.Point(14, 71)
        Me.LBL_AbsoluteFiniteDifference.Name = "LBL_AbsoluteFiniteDifference"
        Me.LBL_AbsoluteFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AbsoluteFiniteDifference.Size = New System.Drawing.Size(186, 19)
        Me.LBL_AbsoluteFiniteDifference.TabIndex = 4
        Me.LBL_AbsoluteFiniteDifference.Text = "A&bsolute Finite Difference Step Size:"
        '
        'LBL_RelativeFiniteDifference
        '
        Me.LBL_RelativeFiniteDifference.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RelativeFiniteDifference.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RelativeFiniteDifference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RelativeFiniteDifference.Location = New System.Drawing.Point(14, 47)
        Me.LBL_RelativeFiniteDifference.Name = "LBL_RelativeFiniteDifference"
        Me.LBL_RelativeFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RelativeFiniteDifference.Size = New System.Drawing.Size(177, 19)
        Me.LBL_RelativeFiniteDifference.TabIndex = 2
        Me.LBL_RelativeFiniteDifference.Text = "Rela&tive Finite Difference Step Size:"
        '
        'LBL_NumericalInfo
        '
        Me.LBL_NumericalInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumericalInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_NumericalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumericalInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_NumericalInfo.Location = New System.Drawing.Point(15, 397)
        Me.LBL_NumericalInfo.Name = "LBL_NumericalInfo"
        Me.LBL_NumericalInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumericalInfo.Size = New System.Drawing.Size(565, 31)
        Me.LBL_NumericalInfo.TabIndex = 11
        Me.LBL_NumericalInfo.Text = resources.GetString("LBL_NumericalInfo.Text")
        '
        'LBL_Description
        '
        Me.LBL_Description.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Description.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Description.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Description.Location = New System.Drawing.Point(300, 317)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Description.Size = New System.Drawing.Size(445, 44)
        Me.LBL_Description.TabIndex = 7
        Me.LBL_Description.Text = "Description: "
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.ContextMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(15, 436)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.TabIndex = 132
        Me.BTN_SameAsParent.Text = "          Same As Parent "
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
        '
        'AS_GSCNumericalCtrlsUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.FRM_SearchMethod)
        Me.Controls.Add(Me.FRM_GoalWeighting)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.BTN_UserDefault)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_SetAsDefault)
        Me.Controls.Add(Me.FRM_Scaling)
        Me.Controls.Add(Me.FRM_Gradient)
        Me.Controls.Add(Me.BTN_Defaults)
        Me.Controls.Add(Me.LBL_Description)
        Me.Controls.Add(Me.FRM_Print)
        Me.Controls.Add(Me.LBL_NumericalInfo)
        Me.Controls.Add(Me.FRM_Iterations)
        Me.Controls.Add(Me.FRM_HardConvergence)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "AS_GSCNumericalCtrlsUC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(604, 500)
        Me.mEditGrid.ResumeLayout(False)
        Me.TAB_NumericalControl.ResumeLayout(False)
        Me.FRM_SearchMethod.ResumeLayout(False)
        Me.FRM_SearchMethod.PerformLayout()
        Me.FRM_GoalWeighting.ResumeLayout(False)
        Me.FRM_GoalWeighting.PerformLayout()
        Me.FRM_Scaling.ResumeLayout(False)
        Me.FRM_Scaling.PerformLayout()
        Me.FRM_Print.ResumeLayout(False)
        Me.FRM_Iterations.ResumeLayout(False)
        Me.FRM_Iterations.PerformLayout()
        Me.FRM_HardConvergence.ResumeLayout(False)
        Me.FRM_HardConvergence.PerformLayout()
        Me.FRM_Gradient.ResumeLayout(False)
        Me.FRM_Gradient.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mVariables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mGoals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mNumericalControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAllParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CHK_UseWeightFactorsOnGoals As System.Windows.Forms.CheckBox
    Friend WithEvents FRM_SearchMethod As System.Windows.Forms.GroupBox
    Public WithEvents LBL_BetaInitial As System.Windows.Forms.Label
    Public WithEvents CMB_GoalSeekingMethod As RENVEVIAComboBox
    Public WithEvents LBL_GoalSeekingMethod As System.Windows.Forms.Label
    Public WithEvents CMB_SearchMethod As RENVEVIAComboBox
    Public WithEvents LBL_SearchMethod As System.Windows.Forms.Label
    Public WithEvents TXT_BetaInitial As System.Windows.Forms.TextBox
    Friend WithEvents OPT_BetaUser As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_BetaAuto As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
#End Region

End Class
