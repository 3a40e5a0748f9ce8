<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_EnvironmentalProperties_GasUC
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents TXT_Gravity As System.Windows.Forms.TextBox
	Public WithEvents OPT_AccerelerationType_Gravitational As System.Windows.Forms.RadioButton
	Public WithEvents OPT_AccerelerationType_Rotational As System.Windows.Forms.RadioButton
	Public WithEvents LBL_Gravity As System.Windows.Forms.Label
	Public WithEvents LBL_AccelerationComment As System.Windows.Forms.Label
    Public WithEvents FRM_Environment As System.Windows.Forms.GroupBox
	Public WithEvents TXT_AtmosphericPressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_AtmosphericPressureUnits As CodeBase.UnitComboBox
    Public WithEvents CMB_STPTemperatureUnits As CodeBase.UnitComboBox
	Public WithEvents TXT_STPTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_STPPressureUnits As CodeBase.UnitComboBox
	Public WithEvents TXT_STPPressure As System.Windows.Forms.TextBox
	Public WithEvents LBL_Temperature As System.Windows.Forms.Label
	Public WithEvents LBL_Pressure As System.Windows.Forms.Label
    Public WithEvents FRM_StandardConditions As System.Windows.Forms.GroupBox
	Public WithEvents TXT_Laminar As System.Windows.Forms.TextBox
	Public WithEvents TXT_Turbulent As System.Windows.Forms.TextBox
	Public WithEvents LBL_Laminar As System.Windows.Forms.Label
	Public WithEvents LBL_Turbulent As System.Windows.Forms.Label
    Public WithEvents FRM_Transition As System.Windows.Forms.GroupBox
	Public WithEvents LBL_AtmosphericPressure As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents IML_Icons As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
        Me.FRM_Environment = New System.Windows.Forms.GroupBox
        Me.TXT_Gravity = New System.Windows.Forms.TextBox
        Me.OPT_AccerelerationType_Gravitational = New System.Windows.Forms.RadioButton
        Me.OPT_AccerelerationType_Rotational = New System.Windows.Forms.RadioButton
        Me.LBL_Gravity = New System.Windows.Forms.Label
        Me.LBL_AccelerationComment = New System.Windows.Forms.Label
        Me.TXT_AtmosphericPressure = New System.Windows.Forms.TextBox
        Me.CMB_AtmosphericPressureUnits = New CodeBase.UnitComboBox
        Me.FRM_StandardConditions = New System.Windows.Forms.GroupBox
        Me.CMB_STPTemperatureUnits = New CodeBase.UnitComboBox
        Me.TXT_STPTemperature = New System.Windows.Forms.TextBox
        Me.CMB_STPPressureUnits = New CodeBase.UnitComboBox
        Me.TXT_STPPressure = New System.Windows.Forms.TextBox
        Me.LBL_Temperature = New System.Windows.Forms.Label
        Me.LBL_Pressure = New System.Windows.Forms.Label
        Me.FRM_Transition = New System.Windows.Forms.GroupBox
        Me.TXT_Laminar = New System.Windows.Forms.TextBox
        Me.TXT_Turbulent = New System.Windows.Forms.TextBox
        Me.LBL_Laminar = New System.Windows.Forms.Label
        Me.LBL_Turbulent = New System.Windows.Forms.Label
        Me.LBL_AtmosphericPressure = New System.Windows.Forms.Label
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.IML_Icons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mFluidData = New System.Windows.Forms.ToolStripMenuItem
        Me.mSystemData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mAllData = New System.Windows.Forms.ToolStripMenuItem
        Me.LBL_ReadOnly = New System.Windows.Forms.Label
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_Environment.SuspendLayout()
        Me.FRM_StandardConditions.SuspendLayout()
        Me.FRM_Transition.SuspendLayout()
        Me.cmData.SuspendLayout()
        Me.SuspendLayout()
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Environment)
        Me._FRM_TabFolder_1.Controls.Add(Me.TXT_AtmosphericPressure)
        Me._FRM_TabFolder_1.Controls.Add(Me.CMB_AtmosphericPressureUnits)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_StandardConditions)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Transition)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_AtmosphericPressure)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(396, 366)
        Me._FRM_TabFolder_1.TabIndex = 18
        '
        'FRM_Environment
        '
        Me.FRM_Environment.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Environment.Controls.Add(Me.TXT_Gravity)
        Me.FRM_Environment.Controls.Add(Me.OPT_AccerelerationType_Gravitational)
        Me.FRM_Environment.Controls.Add(Me.OPT_AccerelerationType_Rotational)
        Me.FRM_Environment.Controls.Add(Me.LBL_Gravity)
        Me.FRM_Environment.Controls.Add(Me.LBL_AccelerationComment)
        Me.FRM_Environment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Environment.Location = New System.Drawing.Point(27, 63)
        Me.FRM_Environment.Name = "FRM_Environment"
        Me.FRM_Environment.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Environment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Environment.Size = New System.Drawing.Size(351, 124)
        Me.FRM_Environment.TabIndex = 50
        Me.FRM_Environment.TabStop = False
        Me.FRM_Environment.Text = "Acceleration Properties"
        '
        'TXT_Gravity
        '
        Me.TXT_Gravity.AcceptsReturn = True
        Me.TXT_Gravity.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Gravity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Gravity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Gravity.Location = New System.Drawing.Point(196, 55)
        Me.TXT_Gravity.MaxLength = 0
        Me.TXT_Gravity.Name = "TXT_Gravity"
        Me.TXT_Gravity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Gravity.Size = New System.Drawing.Size(67, 20)
        Me.TXT_Gravity.TabIndex = 54
        '
        'OPT_AccerelerationType_Gravitational
        '
        Me.OPT_AccerelerationType_Gravitational.AutoSize = True
        Me.OPT_AccerelerationType_Gravitational.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AccerelerationType_Gravitational.Checked = True
        Me.OPT_AccerelerationType_Gravitational.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AccerelerationType_Gravitational.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AccerelerationType_Gravitational.Location = New System.Drawing.Point(16, 17)
        Me.OPT_AccerelerationType_Gravitational.Name = "OPT_AccerelerationType_Gravitational"
        Me.OPT_AccerelerationType_Gravitational.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AccerelerationType_Gravitational.Size = New System.Drawing.Size(84, 17)
        Me.OPT_AccerelerationType_Gravitational.TabIndex = 51
        Me.OPT_AccerelerationType_Gravitational.TabStop = True
        Me.OPT_AccerelerationType_Gravitational.Tag = "0"
        Me.OPT_AccerelerationType_Gravitational.Text = "&Gravitational"
        Me.OPT_AccerelerationType_Gravitational.UseVisualStyleBackColor = False
        '
        'OPT_AccerelerationType_Rotational
        '
        Me.OPT_AccerelerationType_Rotational.AutoSize = True
        Me.OPT_AccerelerationType_Rotational.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AccerelerationType_Rotational.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AccerelerationType_Rotational.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AccerelerationType_Rotational.Location = New System.Drawing.Point(16, 37)
        Me.OPT_AccerelerationType_Rotational.Name = "OPT_AccerelerationType_Rotational"
        Me.OPT_AccerelerationType_Rotational.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AccerelerationType_Rotational.Size = New System.Drawing.Size(73, 17)
        Me.OPT_AccerelerationType_Rotational.TabIndex = 52
        Me.OPT_AccerelerationType_Rotational.TabStop = True
        Me.OPT_AccerelerationType_Rotational.Tag = "1"
        Me.OPT_AccerelerationType_Rotational.Text = "&Rotational"
        Me.OPT_AccerelerationType_Rotational.UseVisualStyleBackColor = False
        '
        'LBL_Gravity
        '
        Me.LBL_Gravity.AutoSize = True
        Me.LBL_Gravity.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Gravity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Gravity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Gravity.Location = New System.Drawing.Point(32, 59)
        Me.LBL_Gravity.Name = "LBL_Gravity"
        Me.LBL_Gravity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Gravity.Size = New System.Drawing.Size(153, 13)
        Me.LBL_Gravity.TabIndex = 53
        Me.LBL_Gravity.Text = "Gra&vitational Acceleration (g's):"
        '
        'LBL_AccelerationComment
        '
        Me.LBL_AccelerationComment.BackColor = System.Drawing.Color.Transparent
        Me.LBL_AccelerationComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AccelerationComment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_AccelerationComment.Location = New System.Drawing.Point(17, 82)
        Me.LBL_AccelerationComment.Name = "LBL_AccelerationComment"
        Me.LBL_AccelerationComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AccelerationComment.Size = New System.Drawing.Size(321, 40)
        Me.LBL_AccelerationComment.TabIndex = 55
        Me.LBL_AccelerationComment.Text = "With the gravitational acceleration option, all junction elevations are vertical " & _
            "with respect to the direction of the gravity force."
        '
        'TXT_AtmosphericPressure
        '
        Me.TXT_AtmosphericPressure.AcceptsReturn = True
        Me.TXT_AtmosphericPressure.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AtmosphericPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AtmosphericPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AtmosphericPressure.Location = New System.Drawing.Point(149, 27)
        Me.TXT_AtmosphericPressure.MaxLength = 0
        Me.TXT_AtmosphericPressure.Name = "TXT_AtmosphericPressure"
        Me.TXT_AtmosphericPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AtmosphericPressure.Size = New System.Drawing.Size(67, 20)
        Me.TXT_AtmosphericPressure.TabIndex = 48
        '
        'CMB_AtmosphericPressureUnits
        '
        Me.CMB_AtmosphericPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AtmosphericPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AtmosphericPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AtmosphericPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AtmosphericPressureUnits.Location = New System.Drawing.Point(220, 27)
        Me.CMB_AtmosphericPressureUnits.Name = "CMB_AtmosphericPressureUnits"
        Me.CMB_AtmosphericPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AtmosphericPressureUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_AtmosphericPressureUnits.TabIndex = 49
        '
        'FRM_StandardConditions
        '
        Me.FRM_StandardConditions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_StandardConditions.Controls.Add(Me.CMB_STPTemperatureUnits)
        Me.FRM_StandardConditions.Controls.Add(Me.TXT_STPTemperature)
        Me.FRM_StandardConditions.Controls.Add(Me.CMB_STPPressureUnits)
        Me.FRM_StandardConditions.Controls.Add(Me.TXT_STPPressure)
        Me.FRM_StandardConditions.Controls.Add(Me.LBL_Temperature)
        Me.FRM_StandardConditions.Controls.Add(Me.LBL_Pressure)
        Me.FRM_StandardConditions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_StandardConditions.Location = New System.Drawing.Point(27, 193)
        Me.FRM_StandardConditions.Name = "FRM_StandardConditions"
        Me.FRM_StandardConditions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_StandardConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_StandardConditions.Size = New System.Drawing.Size(351, 77)
        Me.FRM_StandardConditions.TabIndex = 56
        Me.FRM_StandardConditions.TabStop = False
        Me.FRM_StandardConditions.Text = "Standard Conditions (STP)"
        '
        'CMB_STPTemperatureUnits
        '
        Me.CMB_STPTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_STPTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_STPTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_STPTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_STPTemperatureUnits.Location = New System.Drawing.Point(181, 21)
        Me.CMB_STPTemperatureUnits.Name = "CMB_STPTemperatureUnits"
        Me.CMB_STPTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_STPTemperatureUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_STPTemperatureUnits.TabIndex = 59
        '
        'TXT_STPTemperature
        '
        Me.TXT_STPTemperature.AcceptsReturn = True
        Me.TXT_STPTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_STPTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_STPTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_STPTemperature.Location = New System.Drawing.Point(107, 23)
        Me.TXT_STPTemperature.MaxLength = 0
        Me.TXT_STPTemperature.Name = "TXT_STPTemperature"
        Me.TXT_STPTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_STPTemperature.Size = New System.Drawing.Size(67, 20)
        Me.TXT_STPTemperature.TabIndex = 58
        '
        'CMB_STPPressureUnits
        '
        Me.CMB_STPPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_STPPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_STPPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_STPPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_STPPressureUnits.Location = New System.Drawing.Point(181, 47)
        Me.CMB_STPPressureUnits.Name = "CMB_STPPressureUnits"
        Me.CMB_STPPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_STPPressureUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_STPPressureUnits.TabIndex = 62
        '
        'TXT_STPPressure
        '
        Me.TXT_STPPressure.AcceptsReturn = True
        Me.TXT_STPPressure.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_STPPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_STPPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_STPPressure.Location = New System.Drawing.Point(107, 47)
        Me.TXT_STPPressure.MaxLength = 0
        Me.TXT_STPPressure.Name = "TXT_STPPressure"
        Me.TXT_STPPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_STPPressure.Size = New System.Drawing.Size(67, 20)
        Me.TXT_STPPressure.TabIndex = 61
        '
        'LBL_Temperature
        '
        Me.LBL_Temperature.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Temperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Temperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Temperature.Location = New System.Drawing.Point(16, 27)
        Me.LBL_Temperature.Name = "LBL_Temperature"
        Me.LBL_Temperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Temperature.Size = New System.Drawing.Size(74, 13)
        Me.LBL_Temperature.TabIndex = 57
        Me.LBL_Temperature.Text = "Te&mperature:"
        '
        'LBL_Pressure
        '
        Me.LBL_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure.Location = New System.Drawing.Point(16, 50)
        Me.LBL_Pressure.Name = "LBL_Pressure"
        Me.LBL_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure.Size = New System.Drawing.Size(101, 13)
        Me.LBL_Pressure.TabIndex = 60
        Me.LBL_Pressure.Text = "&Pressure:"
        '
        'FRM_Transition
        '
        Me.FRM_Transition.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Transition.Controls.Add(Me.TXT_Laminar)
        Me.FRM_Transition.Controls.Add(Me.TXT_Turbulent)
        Me.FRM_Transition.Controls.Add(Me.LBL_Laminar)
        Me.FRM_Transition.Controls.Add(Me.LBL_Turbulent)
        Me.FRM_Transition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Transition.Location = New System.Drawing.Point(27, 277)
        Me.FRM_Transition.Name = "FRM_Transition"
        Me.FRM_Transition.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Transition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Transition.Size = New System.Drawing.Size(351, 77)
        Me.FRM_Transition.TabIndex = 63
        Me.FRM_Transition.TabStop = False
        Me.FRM_Transition.Text = "Transition Reynolds Numbers"
        '
        'TXT_Laminar
        '
        Me.TXT_Laminar.AcceptsReturn = True
        Me.TXT_Laminar.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Laminar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Laminar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Laminar.Location = New System.Drawing.Point(268, 19)
        Me.TXT_Laminar.MaxLength = 0
        Me.TXT_Laminar.Name = "TXT_Laminar"
        Me.TXT_Laminar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Laminar.Size = New System.Drawing.Size(67, 20)
        Me.TXT_Laminar.TabIndex = 65
        '
        'TXT_Turbulent
        '
        Me.TXT_Turbulent.AcceptsReturn = True
        Me.TXT_Turbulent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Turbulent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Turbulent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Turbulent.Location = New System.Drawing.Point(268, 45)
        Me.TXT_Turbulent.MaxLength = 0
        Me.TXT_Turbulent.Name = "TXT_Turbulent"
        Me.TXT_Turbulent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Turbulent.Size = New System.Drawing.Size(67, 20)
        Me.TXT_Turbulent.TabIndex = 67
        '
        'LBL_Laminar
        '
        Me.LBL_Laminar.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Laminar.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Laminar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Laminar.Location = New System.Drawing.Point(16, 24)
        Me.LBL_Laminar.Name = "LBL_Laminar"
        Me.LBL_Laminar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Laminar.Size = New System.Drawing.Size(243, 17)
        Me.LBL_Laminar.TabIndex = 64
        Me.LBL_Laminar.Text = "&Laminar Flow for Reynolds Number Less Than:"
        '
        'LBL_Turbulent
        '
        Me.LBL_Turbulent.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Turbulent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Turbulent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Turbulent.Location = New System.Drawing.Point(16, 48)
        Me.LBL_Turbulent.Name = "LBL_Turbulent"
        Me.LBL_Turbulent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Turbulent.Size = New System.Drawing.Size(260, 17)
        Me.LBL_Turbulent.TabIndex = 66
        Me.LBL_Turbulent.Text = "T&urbulent Flow for Reynolds Number Greater Than:"
        '
        'LBL_AtmosphericPressure
        '
        Me.LBL_AtmosphericPressure.AutoSize = True
        Me.LBL_AtmosphericPressure.BackColor = System.Drawing.Color.Transparent
        Me.LBL_AtmosphericPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AtmosphericPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AtmosphericPressure.Location = New System.Drawing.Point(27, 29)
        Me.LBL_AtmosphericPressure.Name = "LBL_AtmosphericPressure"
        Me.LBL_AtmosphericPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AtmosphericPressure.Size = New System.Drawing.Size(112, 13)
        Me.LBL_AtmosphericPressure.TabIndex = 47
        Me.LBL_AtmosphericPressure.Text = "&Atmospheric Pressure:"
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(306, 372)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 2
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'IML_Icons
        '
        Me.IML_Icons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IML_Icons.ImageSize = New System.Drawing.Size(16, 16)
        Me.IML_Icons.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmData
        '
        Me.cmData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mFluidData, Me.mSystemData, Me.ToolStripSeparator1, Me.mAllData})
        Me.cmData.Name = "cmData"
        Me.cmData.Size = New System.Drawing.Size(140, 76)
        '
        'mFluidData
        '
        Me.mFluidData.Name = "mFluidData"
        Me.mFluidData.Size = New System.Drawing.Size(139, 22)
        Me.mFluidData.Text = "Fluid Data"
        '
        'mSystemData
        '
        Me.mSystemData.Name = "mSystemData"
        Me.mSystemData.Size = New System.Drawing.Size(139, 22)
        Me.mSystemData.Text = "System Data"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'mAllData
        '
        Me.mAllData.Name = "mAllData"
        Me.mAllData.Size = New System.Drawing.Size(139, 22)
        Me.mAllData.Text = "All Data"
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(214, 371)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 71
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.ContextMenuStrip = Me.cmData
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(27, 370)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.cmData
        Me.BTN_SameAsParent.TabIndex = 152
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
        '
        'AS_EnvironmentalProperties_GasUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me._FRM_TabFolder_1)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MinimumSize = New System.Drawing.Size(400, 410)
        Me.Name = "AS_EnvironmentalProperties_GasUC"
        Me.Size = New System.Drawing.Size(404, 410)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me._FRM_TabFolder_1.PerformLayout()
        Me.FRM_Environment.ResumeLayout(False)
        Me.FRM_Environment.PerformLayout()
        Me.FRM_StandardConditions.ResumeLayout(False)
        Me.FRM_StandardConditions.PerformLayout()
        Me.FRM_Transition.ResumeLayout(False)
        Me.FRM_Transition.PerformLayout()
        Me.cmData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mFluidData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSystemData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mAllData As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Friend WithEvents BTN_SameAsParent As CodeBase.AFTButtonSplit
End Class
