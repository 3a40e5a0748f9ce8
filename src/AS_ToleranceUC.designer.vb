<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_ToleranceUC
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
    Public WithEvents OPT_EnthalpyToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents OPT_EnthalpyToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Enthalpy_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents CMB_Enthalpy_AbsToleranceUnits As UnitComboBox
    Public WithEvents OPT_EnthalpyToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents OPT_EnthalpyToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Enthalpy_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents LBL_Enthalpy_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents LBL_Enthalpy_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents FRM_EnthalpyTolerance As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Concentration_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents OPT_ConcentrationToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ConcentrationToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Concentration_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents OPT_ConcentrationToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ConcentrationToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Concentration_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents LBL_Concentration_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents Label5 As Label
    Public WithEvents Label6 As Label
    Public WithEvents FRM_ConcentrationTolerance As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Flowrate_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents OPT_FlowToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents OPT_FlowToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents CMB_Flowrate_AbsToleranceUnits As UnitComboBox
    Public WithEvents TXT_Flowrate_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents OPT_FlowToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_FlowToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Flowrate_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents LBL_Flowrate_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents Label7 As Label
    Public WithEvents FRM_Flowrate As System.Windows.Forms.GroupBox
    Public WithEvents CHK_UseExhaustivePressureTolerance As System.Windows.Forms.CheckBox
    Public WithEvents CMB_Pressure_AbsToleranceUnits As UnitComboBox
    Public WithEvents TXT_Pressure_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents OPT_PressureToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PressureToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Pressure_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents OPT_PressureToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PressureToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Pressure_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents LBL_Pressure_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents FRM_Pressure As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents SSTab_Tolerance As RENVEVIATabPage
    Public WithEvents SSTab_General As RENVEVIATabPage
    Public WithEvents SSTab_OptimizationSpecific As RENVEVIATabPage
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_AppDefaults As System.Windows.Forms.Button
    Friend WithEvents cmData As ContextMenuStrip
    Friend WithEvents mToleranceData As ToolStripMenuItem
    Friend WithEvents mRelaxationData As ToolStripMenuItem
    Friend WithEvents mMaximumIterationData As ToolStripMenuItem
    Friend WithEvents mTemperatureLimitData As ToolStripMenuItem
    Friend WithEvents mAllData As ToolStripMenuItem
    Friend WithEvents SSTab_SpecialControls As RENVEVIATabPage
    Friend WithEvents _FRM_TabFolder_4 As Panel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mSolutionMethodData As ToolStripMenuItem
    Friend WithEvents mOtherData As ToolStripMenuItem
    Friend WithEvents mAdvancedData As ToolStripMenuItem
    Friend WithEvents FRM_SSPulTol As GroupBox
    Friend WithEvents TXT_SSPulsationTolerance As TextBox
    Public WithEvents LBL_SSPulRelTol As Label
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
    Friend WithEvents PNL_Buttons As Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button()
        Me.BTN_UserDefault = New System.Windows.Forms.Button()
        Me.FRM_EnthalpyTolerance = New System.Windows.Forms.GroupBox()
        Me.OPT_EnthalpyToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.OPT_EnthalpyToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.TXT_Enthalpy_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.CMB_Enthalpy_AbsToleranceUnits = New UnitComboBox()
        Me.OPT_EnthalpyToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.OPT_EnthalpyToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.TXT_Enthalpy_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LBL_Enthalpy_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.LBL_Enthalpy_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.FRM_ConcentrationTolerance = New System.Windows.Forms.GroupBox()
        Me.TXT_Concentration_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.OPT_ConcentrationToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.OPT_ConcentrationToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.TXT_Concentration_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.OPT_ConcentrationToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_ConcentrationToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.LBL_Concentration_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.LBL_Concentration_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FRM_Flowrate = New System.Windows.Forms.GroupBox()
        Me.TXT_Flowrate_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.OPT_FlowToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.OPT_FlowToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.CMB_Flowrate_AbsToleranceUnits = New UnitComboBox()
        Me.TXT_Flowrate_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.OPT_FlowToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_FlowToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.LBL_Flowrate_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.LBL_Flowrate_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FRM_Pressure = New System.Windows.Forms.GroupBox()
        Me.CHK_UseExhaustivePressureTolerance = New System.Windows.Forms.CheckBox()
        Me.CMB_Pressure_AbsToleranceUnits = New UnitComboBox()
        Me.TXT_Pressure_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.OPT_PressureToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_PressureToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.TXT_Pressure_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.OPT_PressureToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.OPT_PressureToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.LBL_Pressure_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.LBL_Pressure_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_AppDefaults = New System.Windows.Forms.Button()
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
        Me.PNL_Buttons = New System.Windows.Forms.Panel()
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit()
        Me.SSTab_SolutionMethod = New CodeBase.RENVEVIATabPage()
        Me.SSTab_Tolerance = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.SSTab_General = New CodeBase.RENVEVIATabPage()
        Me.SSTab_OptimizationSpecific = New CodeBase.RENVEVIATabPage()
        Me.SSTab_SpecialControls = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.FRM_EnthalpyTolerance.SuspendLayout()
        Me.FRM_ConcentrationTolerance.SuspendLayout()
        Me.FRM_Flowrate.SuspendLayout()
        Me.FRM_Pressure.SuspendLayout()
        Me.cmData.SuspendLayout()
        Me.PNL_Buttons.SuspendLayout()
        Me.SSTab_Tolerance.SuspendLayout()
        Me.SSTab_SpecialControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_SetAsDefault
        '
        Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(119, 3)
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
        Me.BTN_UserDefault.Location = New System.Drawing.Point(3, 3)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 27)
        Me.BTN_UserDefault.TabIndex = 2
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'FRM_EnthalpyTolerance
        '
        Me.FRM_EnthalpyTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Absolute)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Relative)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.TXT_Enthalpy_Tolerance_Relative)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.CMB_Enthalpy_AbsToleranceUnits)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Either)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Both)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.TXT_Enthalpy_Tolerance_Absolute)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.Label4)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.LBL_Enthalpy_Tolerance_Absolute)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.LBL_Enthalpy_Tolerance_Relative)
        Me.FRM_EnthalpyTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EnthalpyTolerance.Location = New System.Drawing.Point(394, 14)
        Me.FRM_EnthalpyTolerance.Name = "FRM_EnthalpyTolerance"
        Me.FRM_EnthalpyTolerance.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_EnthalpyTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EnthalpyTolerance.Size = New System.Drawing.Size(176, 235)
        Me.FRM_EnthalpyTolerance.TabIndex = 3
        Me.FRM_EnthalpyTolerance.TabStop = False
        Me.FRM_EnthalpyTolerance.Text = "Enthalpy Tolerance"
        '
        'OPT_EnthalpyToleranceType_Absolute
        '
        Me.OPT_EnthalpyToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_EnthalpyToleranceType_Absolute.Name = "OPT_EnthalpyToleranceType_Absolute"
        Me.OPT_EnthalpyToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Absolute.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Absolute.TabIndex = 0
        Me.OPT_EnthalpyToleranceType_Absolute.TabStop = True
        Me.OPT_EnthalpyToleranceType_Absolute.Tag = "0"
        Me.OPT_EnthalpyToleranceType_Absolute.Text = "Abso&lute"
        Me.OPT_EnthalpyToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'OPT_EnthalpyToleranceType_Relative
        '
        Me.OPT_EnthalpyToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Relative.Location = New System.Drawing.Point(9, 39)
        Me.OPT_EnthalpyToleranceType_Relative.Name = "OPT_EnthalpyToleranceType_Relative"
        Me.OPT_EnthalpyToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Relative.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Relative.TabIndex = 1
        Me.OPT_EnthalpyToleranceType_Relative.TabStop = True
        Me.OPT_EnthalpyToleranceType_Relative.Tag = "1"
        Me.OPT_EnthalpyToleranceType_Relative.Text = "Relativ&e"
        Me.OPT_EnthalpyToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'TXT_Enthalpy_Tolerance_Relative
        '
        Me.TXT_Enthalpy_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Enthalpy_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Enthalpy_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Enthalpy_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Enthalpy_Tolerance_Relative.Location = New System.Drawing.Point(9, 183)
        Me.TXT_Enthalpy_Tolerance_Relative.MaxLength = 0
        Me.TXT_Enthalpy_Tolerance_Relative.Name = "TXT_Enthalpy_Tolerance_Relative"
        Me.TXT_Enthalpy_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Enthalpy_Tolerance_Relative.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Enthalpy_Tolerance_Relative.TabIndex = 9
        '
        'CMB_Enthalpy_AbsToleranceUnits
        '
        Me.CMB_Enthalpy_AbsToleranceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Enthalpy_AbsToleranceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Enthalpy_AbsToleranceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Enthalpy_AbsToleranceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Enthalpy_AbsToleranceUnits.Location = New System.Drawing.Point(83, 142)
        Me.CMB_Enthalpy_AbsToleranceUnits.Name = "CMB_Enthalpy_AbsToleranceUnits"
        Me.CMB_Enthalpy_AbsToleranceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Enthalpy_AbsToleranceUnits.Size = New System.Drawing.Size(85, 21)
        Me.CMB_Enthalpy_AbsToleranceUnits.TabIndex = 7
        '
        'OPT_EnthalpyToleranceType_Either
        '
        Me.OPT_EnthalpyToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Either.Location = New System.Drawing.Point(9, 59)
        Me.OPT_EnthalpyToleranceType_Either.Name = "OPT_EnthalpyToleranceType_Either"
        Me.OPT_EnthalpyToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Either.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Either.TabIndex = 2
        Me.OPT_EnthalpyToleranceType_Either.TabStop = True
        Me.OPT_EnthalpyToleranceType_Either.Tag = "2"
        Me.OPT_EnthalpyToleranceType_Either.Text = "Either Absol&ute or Relative"
        Me.OPT_EnthalpyToleranceType_Either.UseVisualStyleBackColor = False
        '
        'OPT_EnthalpyToleranceType_Both
        '
        Me.OPT_EnthalpyToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Both.Location = New System.Drawing.Point(9, 80)
        Me.OPT_EnthalpyToleranceType_Both.Name = "OPT_EnthalpyToleranceType_Both"
        Me.OPT_EnthalpyToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Both.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Both.TabIndex = 3
        Me.OPT_EnthalpyToleranceType_Both.TabStop = True
        Me.OPT_EnthalpyToleranceType_Both.Tag = "3"
        Me.OPT_EnthalpyToleranceType_Both.Text = "Bot&h Absolute and Relative"
        Me.OPT_EnthalpyToleranceType_Both.UseVisualStyleBackColor = False
        '
        'TXT_Enthalpy_Tolerance_Absolute
        '
        Me.TXT_Enthalpy_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Enthalpy_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Enthalpy_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Enthalpy_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Enthalpy_Tolerance_Absolute.Location = New System.Drawing.Point(9, 142)
        Me.TXT_Enthalpy_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Enthalpy_Tolerance_Absolute.Name = "TXT_Enthalpy_Tolerance_Absolute"
        Me.TXT_Enthalpy_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Enthalpy_Tolerance_Absolute.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Enthalpy_Tolerance_Absolute.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(7, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(96, 17)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Setting"
        '
        'LBL_Enthalpy_Tolerance_Absolute
        '
        Me.LBL_Enthalpy_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Enthalpy_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Enthalpy_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Enthalpy_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Enthalpy_Tolerance_Absolute.Name = "LBL_Enthalpy_Tolerance_Absolute"
        Me.LBL_Enthalpy_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Enthalpy_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Enthalpy_Tolerance_Absolute.TabIndex = 5
        Me.LBL_Enthalpy_Tolerance_Absolute.Text = "Abolute Tolerance:"
        '
        'LBL_Enthalpy_Tolerance_Relative
        '
        Me.LBL_Enthalpy_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Enthalpy_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Enthalpy_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Enthalpy_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Enthalpy_Tolerance_Relative.Name = "LBL_Enthalpy_Tolerance_Relative"
        Me.LBL_Enthalpy_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Enthalpy_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Enthalpy_Tolerance_Relative.TabIndex = 8
        Me.LBL_Enthalpy_Tolerance_Relative.Text = "Relative Tolerance:"
        '
        'FRM_ConcentrationTolerance
        '
        Me.FRM_ConcentrationTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.TXT_Concentration_Tolerance_Absolute)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Both)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Either)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.TXT_Concentration_Tolerance_Relative)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Relative)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Absolute)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.LBL_Concentration_Tolerance_Relative)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.LBL_Concentration_Tolerance_Absolute)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.Label5)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.Label6)
        Me.FRM_ConcentrationTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ConcentrationTolerance.Location = New System.Drawing.Point(582, 14)
        Me.FRM_ConcentrationTolerance.Name = "FRM_ConcentrationTolerance"
        Me.FRM_ConcentrationTolerance.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ConcentrationTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ConcentrationTolerance.Size = New System.Drawing.Size(176, 235)
        Me.FRM_ConcentrationTolerance.TabIndex = 4
        Me.FRM_ConcentrationTolerance.TabStop = False
        Me.FRM_ConcentrationTolerance.Text = "Concentration Tolerance"
        '
        'TXT_Concentration_Tolerance_Absolute
        '
        Me.TXT_Concentration_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Concentration_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Concentration_Tolerance_Absolute.Location = New System.Drawing.Point(20, 142)
        Me.TXT_Concentration_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Concentration_Tolerance_Absolute.Name = "TXT_Concentration_Tolerance_Absolute"
        Me.TXT_Concentration_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Tolerance_Absolute.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Concentration_Tolerance_Absolute.TabIndex = 6
        '
        'OPT_ConcentrationToleranceType_Both
        '
        Me.OPT_ConcentrationToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Both.Location = New System.Drawing.Point(9, 80)
        Me.OPT_ConcentrationToleranceType_Both.Name = "OPT_ConcentrationToleranceType_Both"
        Me.OPT_ConcentrationToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Both.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Both.TabIndex = 3
        Me.OPT_ConcentrationToleranceType_Both.TabStop = True
        Me.OPT_ConcentrationToleranceType_Both.Tag = "3"
        Me.OPT_ConcentrationToleranceType_Both.Text = "Both Abso&lute and Relative"
        Me.OPT_ConcentrationToleranceType_Both.UseVisualStyleBackColor = False
        '
        'OPT_ConcentrationToleranceType_Either
        '
        Me.OPT_ConcentrationToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Either.Location = New System.Drawing.Point(9, 59)
        Me.OPT_ConcentrationToleranceType_Either.Name = "OPT_ConcentrationToleranceType_Either"
        Me.OPT_ConcentrationToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Either.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Either.TabIndex = 2
        Me.OPT_ConcentrationToleranceType_Either.TabStop = True
        Me.OPT_ConcentrationToleranceType_Either.Tag = "2"
        Me.OPT_ConcentrationToleranceType_Either.Text = "Eithe&r Absolute or Relative"
        Me.OPT_ConcentrationToleranceType_Either.UseVisualStyleBackColor = False
        '
        'TXT_Concentration_Tolerance_Relative
        '
        Me.TXT_Concentration_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Concentration_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Concentration_Tolerance_Relative.Location = New System.Drawing.Point(20, 183)
        Me.TXT_Concentration_Tolerance_Relative.MaxLength = 0
        Me.TXT_Concentration_Tolerance_Relative.Name = "TXT_Concentration_Tolerance_Relative"
        Me.TXT_Concentration_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Tolerance_Relative.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Concentration_Tolerance_Relative.TabIndex = 9
        '
        'OPT_ConcentrationToleranceType_Relative
        '
        Me.OPT_ConcentrationToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Relative.Location = New System.Drawing.Point(9, 39)
        Me.OPT_ConcentrationToleranceType_Relative.Name = "OPT_ConcentrationToleranceType_Relative"
        Me.OPT_ConcentrationToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Relative.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Relative.TabIndex = 1
        Me.OPT_ConcentrationToleranceType_Relative.TabStop = True
        Me.OPT_ConcentrationToleranceType_Relative.Tag = "1"
        Me.OPT_ConcentrationToleranceType_Relative.Text = "Rel&ative"
        Me.OPT_ConcentrationToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'OPT_ConcentrationToleranceType_Absolute
        '
        Me.OPT_ConcentrationToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_ConcentrationToleranceType_Absolute.Name = "OPT_ConcentrationToleranceType_Absolute"
        Me.OPT_ConcentrationToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Absolute.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Absolute.TabIndex = 0
        Me.OPT_ConcentrationToleranceType_Absolute.TabStop = True
        Me.OPT_ConcentrationToleranceType_Absolute.Tag = "0"
        Me.OPT_ConcentrationToleranceType_Absolute.Text = "Ab&solute"
        Me.OPT_ConcentrationToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'LBL_Concentration_Tolerance_Relative
        '
        Me.LBL_Concentration_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Concentration_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Concentration_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Concentration_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Concentration_Tolerance_Relative.Name = "LBL_Concentration_Tolerance_Relative"
        Me.LBL_Concentration_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Concentration_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Concentration_Tolerance_Relative.TabIndex = 8
        Me.LBL_Concentration_Tolerance_Relative.Text = "Relative Tolerance:"
        '
        'LBL_Concentration_Tolerance_Absolute
        '
        Me.LBL_Concentration_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Concentration_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Concentration_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Concentration_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Concentration_Tolerance_Absolute.Name = "LBL_Concentration_Tolerance_Absolute"
        Me.LBL_Concentration_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Concentration_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Concentration_Tolerance_Absolute.TabIndex = 5
        Me.LBL_Concentration_Tolerance_Absolute.Text = "Absolute Tolerance:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(7, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(96, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Setting"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(92, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(71, 15)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "(%)"
        '
        'FRM_Flowrate
        '
        Me.FRM_Flowrate.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Flowrate.Controls.Add(Me.TXT_Flowrate_Tolerance_Absolute)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Both)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Either)
        Me.FRM_Flowrate.Controls.Add(Me.CMB_Flowrate_AbsToleranceUnits)
        Me.FRM_Flowrate.Controls.Add(Me.TXT_Flowrate_Tolerance_Relative)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Relative)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Absolute)
        Me.FRM_Flowrate.Controls.Add(Me.LBL_Flowrate_Tolerance_Relative)
        Me.FRM_Flowrate.Controls.Add(Me.LBL_Flowrate_Tolerance_Absolute)
        Me.FRM_Flowrate.Controls.Add(Me.Label7)
        Me.FRM_Flowrate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Flowrate.Location = New System.Drawing.Point(205, 14)
        Me.FRM_Flowrate.Name = "FRM_Flowrate"
        Me.FRM_Flowrate.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Flowrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Flowrate.Size = New System.Drawing.Size(176, 235)
        Me.FRM_Flowrate.TabIndex = 2
        Me.FRM_Flowrate.TabStop = False
        Me.FRM_Flowrate.Text = "Flow Rate Tolerance"
        '
        'TXT_Flowrate_Tolerance_Absolute
        '
        Me.TXT_Flowrate_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Flowrate_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Flowrate_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Flowrate_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Flowrate_Tolerance_Absolute.Location = New System.Drawing.Point(9, 142)
        Me.TXT_Flowrate_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Flowrate_Tolerance_Absolute.Name = "TXT_Flowrate_Tolerance_Absolute"
        Me.TXT_Flowrate_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Flowrate_Tolerance_Absolute.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Flowrate_Tolerance_Absolute.TabIndex = 6
        '
        'OPT_FlowToleranceType_Both
        '
        Me.OPT_FlowToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Both.Location = New System.Drawing.Point(9, 81)
        Me.OPT_FlowToleranceType_Both.Name = "OPT_FlowToleranceType_Both"
        Me.OPT_FlowToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Both.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Both.TabIndex = 3
        Me.OPT_FlowToleranceType_Both.TabStop = True
        Me.OPT_FlowToleranceType_Both.Tag = "3"
        Me.OPT_FlowToleranceType_Both.Text = "B&oth Absolute and Relative"
        Me.OPT_FlowToleranceType_Both.UseVisualStyleBackColor = False
        '
        'OPT_FlowToleranceType_Either
        '
        Me.OPT_FlowToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Either.Location = New System.Drawing.Point(9, 60)
        Me.OPT_FlowToleranceType_Either.Name = "OPT_FlowToleranceType_Either"
        Me.OPT_FlowToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Either.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Either.TabIndex = 2
        Me.OPT_FlowToleranceType_Either.TabStop = True
        Me.OPT_FlowToleranceType_Either.Tag = "2"
        Me.OPT_FlowToleranceType_Either.Text = "E&ither Absolute or Relative"
        Me.OPT_FlowToleranceType_Either.UseVisualStyleBackColor = False
        '
        'CMB_Flowrate_AbsToleranceUnits
        '
        Me.CMB_Flowrate_AbsToleranceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Flowrate_AbsToleranceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Flowrate_AbsToleranceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Flowrate_AbsToleranceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Flowrate_AbsToleranceUnits.Location = New System.Drawing.Point(83, 142)
        Me.CMB_Flowrate_AbsToleranceUnits.Name = "CMB_Flowrate_AbsToleranceUnits"
        Me.CMB_Flowrate_AbsToleranceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Flowrate_AbsToleranceUnits.Size = New System.Drawing.Size(85, 21)
        Me.CMB_Flowrate_AbsToleranceUnits.TabIndex = 7
        '
        'TXT_Flowrate_Tolerance_Relative
        '
        Me.TXT_Flowrate_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Flowrate_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Flowrate_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Flowrate_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Flowrate_Tolerance_Relative.Location = New System.Drawing.Point(9, 183)
        Me.TXT_Flowrate_Tolerance_Relative.MaxLength = 0
        Me.TXT_Flowrate_Tolerance_Relative.Name = "TXT_Flowrate_Tolerance_Relative"
        Me.TXT_Flowrate_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Flowrate_Tolerance_Relative.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Flowrate_Tolerance_Relative.TabIndex = 9
        '
        'OPT_FlowToleranceType_Relative
        '
        Me.OPT_FlowToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Relative.Location = New System.Drawing.Point(9, 39)
        Me.OPT_FlowToleranceType_Relative.Name = "OPT_FlowToleranceType_Relative"
        Me.OPT_FlowToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Relative.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Relative.TabIndex = 1
        Me.OPT_FlowToleranceType_Relative.TabStop = True
        Me.OPT_FlowToleranceType_Relative.Tag = "1"
        Me.OPT_FlowToleranceType_Relative.Text = "Relati&ve"
        Me.OPT_FlowToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'OPT_FlowToleranceType_Absolute
        '
        Me.OPT_FlowToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_FlowToleranceType_Absolute.Name = "OPT_FlowToleranceType_Absolute"
        Me.OPT_FlowToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Absolute.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Absolute.TabIndex = 0
        Me.OPT_FlowToleranceType_Absolute.TabStop = True
        Me.OPT_FlowToleranceType_Absolute.Tag = "0"
        Me.OPT_FlowToleranceType_Absolute.Text = "A&bsolute"
        Me.OPT_FlowToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'LBL_Flowrate_Tolerance_Relative
        '
        Me.LBL_Flowrate_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Flowrate_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Flowrate_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Flowrate_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Flowrate_Tolerance_Relative.Name = "LBL_Flowrate_Tolerance_Relative"
        Me.LBL_Flowrate_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Flowrate_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Flowrate_Tolerance_Relative.TabIndex = 8
        Me.LBL_Flowrate_Tolerance_Relative.Text = "Relative Tolerance:"
        '
        'LBL_Flowrate_Tolerance_Absolute
        '
        Me.LBL_Flowrate_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Flowrate_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Flowrate_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Flowrate_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Flowrate_Tolerance_Absolute.Name = "LBL_Flowrate_Tolerance_Absolute"
        Me.LBL_Flowrate_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Flowrate_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Flowrate_Tolerance_Absolute.TabIndex = 5
        Me.LBL_Flowrate_Tolerance_Absolute.Text = "Absolute Tolerance:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(7, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(96, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Setting"
        '
        'FRM_Pressure
        '
        Me.FRM_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Pressure.Controls.Add(Me.CHK_UseExhaustivePressureTolerance)
        Me.FRM_Pressure.Controls.Add(Me.CMB_Pressure_AbsToleranceUnits)
        Me.FRM_Pressure.Controls.Add(Me.TXT_Pressure_Tolerance_Relative)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Relative)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Absolute)
        Me.FRM_Pressure.Controls.Add(Me.TXT_Pressure_Tolerance_Absolute)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Either)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Both)
        Me.FRM_Pressure.Controls.Add(Me.LBL_Pressure_Tolerance_Absolute)
        Me.FRM_Pressure.Controls.Add(Me.LBL_Pressure_Tolerance_Relative)
        Me.FRM_Pressure.Controls.Add(Me.Label3)
        Me.FRM_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Pressure.Location = New System.Drawing.Point(16, 14)
        Me.FRM_Pressure.Name = "FRM_Pressure"
        Me.FRM_Pressure.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Pressure.Size = New System.Drawing.Size(176, 235)
        Me.FRM_Pressure.TabIndex = 0
        Me.FRM_Pressure.TabStop = False
        Me.FRM_Pressure.Text = "Pressure Tolerance"
        '
        'CHK_UseExhaustivePressureTolerance
        '
        Me.CHK_UseExhaustivePressureTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_UseExhaustivePressureTolerance.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_UseExhaustivePressureTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_UseExhaustivePressureTolerance.Location = New System.Drawing.Point(9, 210)
        Me.CHK_UseExhaustivePressureTolerance.Name = "CHK_UseExhaustivePressureTolerance"
        Me.CHK_UseExhaustivePressureTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_UseExhaustivePressureTolerance.Size = New System.Drawing.Size(163, 19)
        Me.CHK_UseExhaustivePressureTolerance.TabIndex = 10
        Me.CHK_UseExhaustivePressureTolerance.Text = "E&xhaustive Tolerance Criteria"
        Me.CHK_UseExhaustivePressureTolerance.UseVisualStyleBackColor = False
        '
        'CMB_Pressure_AbsToleranceUnits
        '
        Me.CMB_Pressure_AbsToleranceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Pressure_AbsToleranceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Pressure_AbsToleranceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Pressure_AbsToleranceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Pressure_AbsToleranceUnits.Location = New System.Drawing.Point(83, 142)
        Me.CMB_Pressure_AbsToleranceUnits.Name = "CMB_Pressure_AbsToleranceUnits"
        Me.CMB_Pressure_AbsToleranceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Pressure_AbsToleranceUnits.Size = New System.Drawing.Size(85, 21)
        Me.CMB_Pressure_AbsToleranceUnits.TabIndex = 7
        '
        'TXT_Pressure_Tolerance_Relative
        '
        Me.TXT_Pressure_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Pressure_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Pressure_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Pressure_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Pressure_Tolerance_Relative.Location = New System.Drawing.Point(9, 183)
        Me.TXT_Pressure_Tolerance_Relative.MaxLength = 0
        Me.TXT_Pressure_Tolerance_Relative.Name = "TXT_Pressure_Tolerance_Relative"
        Me.TXT_Pressure_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Pressure_Tolerance_Relative.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Pressure_Tolerance_Relative.TabIndex = 9
        '
        'OPT_PressureToleranceType_Relative
        '
        Me.OPT_PressureToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Relative.Location = New System.Drawing.Point(9, 38)
        Me.OPT_PressureToleranceType_Relative.Name = "OPT_PressureToleranceType_Relative"
        Me.OPT_PressureToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Relative.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Relative.TabIndex = 1
        Me.OPT_PressureToleranceType_Relative.TabStop = True
        Me.OPT_PressureToleranceType_Relative.Tag = "1"
        Me.OPT_PressureToleranceType_Relative.Text = "&Relative"
        Me.OPT_PressureToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'OPT_PressureToleranceType_Absolute
        '
        Me.OPT_PressureToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_PressureToleranceType_Absolute.Name = "OPT_PressureToleranceType_Absolute"
        Me.OPT_PressureToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Absolute.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Absolute.TabIndex = 0
        Me.OPT_PressureToleranceType_Absolute.TabStop = True
        Me.OPT_PressureToleranceType_Absolute.Tag = "0"
        Me.OPT_PressureToleranceType_Absolute.Text = "&Absolute"
        Me.OPT_PressureToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'TXT_Pressure_Tolerance_Absolute
        '
        Me.TXT_Pressure_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Pressure_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Pressure_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Pressure_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Pressure_Tolerance_Absolute.Location = New System.Drawing.Point(9, 142)
        Me.TXT_Pressure_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Pressure_Tolerance_Absolute.Name = "TXT_Pressure_Tolerance_Absolute"
        Me.TXT_Pressure_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Pressure_Tolerance_Absolute.Size = New System.Drawing.Size(69, 20)
        Me.TXT_Pressure_Tolerance_Absolute.TabIndex = 6
        '
        'OPT_PressureToleranceType_Either
        '
        Me.OPT_PressureToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Either.Location = New System.Drawing.Point(9, 58)
        Me.OPT_PressureToleranceType_Either.Name = "OPT_PressureToleranceType_Either"
        Me.OPT_PressureToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Either.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Either.TabIndex = 2
        Me.OPT_PressureToleranceType_Either.TabStop = True
        Me.OPT_PressureToleranceType_Either.Tag = "2"
        Me.OPT_PressureToleranceType_Either.Text = "&Either Absolute or Relative"
        Me.OPT_PressureToleranceType_Either.UseVisualStyleBackColor = False
        '
        'OPT_PressureToleranceType_Both
        '
        Me.OPT_PressureToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Both.Location = New System.Drawing.Point(9, 78)
        Me.OPT_PressureToleranceType_Both.Name = "OPT_PressureToleranceType_Both"
        Me.OPT_PressureToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Both.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Both.TabIndex = 3
        Me.OPT_PressureToleranceType_Both.TabStop = True
        Me.OPT_PressureToleranceType_Both.Tag = "3"
        Me.OPT_PressureToleranceType_Both.Text = "&Both Absolute and Relative"
        Me.OPT_PressureToleranceType_Both.UseVisualStyleBackColor = False
        '
        'LBL_Pressure_Tolerance_Absolute
        '
        Me.LBL_Pressure_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Pressure_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Pressure_Tolerance_Absolute.Name = "LBL_Pressure_Tolerance_Absolute"
        Me.LBL_Pressure_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Pressure_Tolerance_Absolute.TabIndex = 5
        Me.LBL_Pressure_Tolerance_Absolute.Text = "Absolute Tolerance:"
        '
        'LBL_Pressure_Tolerance_Relative
        '
        Me.LBL_Pressure_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Pressure_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Pressure_Tolerance_Relative.Name = "LBL_Pressure_Tolerance_Relative"
        Me.LBL_Pressure_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Pressure_Tolerance_Relative.TabIndex = 8
        Me.LBL_Pressure_Tolerance_Relative.Text = "Relative Tolerance:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(7, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(96, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Setting"
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(648, 286)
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
        Me.BTN_AppDefaults.Location = New System.Drawing.Point(235, 3)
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
        'PNL_Buttons
        '
        Me.PNL_Buttons.Controls.Add(Me.BTN_UserDefault)
        Me.PNL_Buttons.Controls.Add(Me.BTN_AppDefaults)
        Me.PNL_Buttons.Controls.Add(Me.BTN_SetAsDefault)
        Me.PNL_Buttons.Location = New System.Drawing.Point(13, 263)
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.PNL_Buttons.Size = New System.Drawing.Size(347, 40)
        Me.PNL_Buttons.TabIndex = 151
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.AutoSize = True
        Me.BTN_SameAsParent.ContextMenuStrip = Me.cmData
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(16, 265)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(141, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.cmData
        Me.BTN_SameAsParent.TabIndex = 150
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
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
        'AS_ToleranceUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PNL_Buttons)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.FRM_EnthalpyTolerance)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.FRM_ConcentrationTolerance)
        Me.Controls.Add(Me.FRM_Flowrate)
        Me.Controls.Add(Me.FRM_Pressure)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Location = New System.Drawing.Point(169, 151)
        Me.MinimumSize = New System.Drawing.Size(170, 150)
        Me.Name = "AS_ToleranceUC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(772, 328)
        Me.FRM_EnthalpyTolerance.ResumeLayout(False)
        Me.FRM_EnthalpyTolerance.PerformLayout()
        Me.FRM_ConcentrationTolerance.ResumeLayout(False)
        Me.FRM_ConcentrationTolerance.PerformLayout()
        Me.FRM_Flowrate.ResumeLayout(False)
        Me.FRM_Flowrate.PerformLayout()
        Me.FRM_Pressure.ResumeLayout(False)
        Me.FRM_Pressure.PerformLayout()
        Me.cmData.ResumeLayout(False)
        Me.PNL_Buttons.ResumeLayout(False)
        Me.SSTab_Tolerance.ResumeLayout(False)
        Me.SSTab_SpecialControls.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
