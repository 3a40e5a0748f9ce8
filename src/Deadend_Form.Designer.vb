<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Deadend_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			Static fTerminateCalled As Boolean
			If Not fTerminateCalled Then
				fTerminateCalled = True
			End If
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CMB_SameAs As RENVEVIAComboBox
	Public WithEvents CMB_CustomList As RENVEVIAComboBox
	Public WithEvents BTN_Jump As System.Windows.Forms.Button
	Public WithEvents CMB_Name As RENVEVIAComboBox
	Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
	Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
	Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
	Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
	Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
	Public WithEvents CMB_ElevationUnits As UnitComboBox
	Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
	Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
	Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
	Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
	Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
	Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
	Public WithEvents CMB_InitialPressureUnits As UnitComboBox
	Public WithEvents OPT_InitialPressure_Pressure As System.Windows.Forms.RadioButton
	Public WithEvents OPT_InitialPressure_Head As System.Windows.Forms.RadioButton
	Public WithEvents CMB_InitialTemperatureUnits As UnitComboBox
	Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
	Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
	Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
	Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
	Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
	Public WithEvents CMB_IconSize As RENVEVIAComboBox
	Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
	Public WithEvents LBL_IconSize As System.Windows.Forms.Label
	Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
	Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
	Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
	Public WithEvents TAB_Optional As RENVEVIATabPage
	Public WithEvents LST_CostsInfo As RENVEVIAListBox
	Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
	Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
	Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
	Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
	Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
	Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
	Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
	Public WithEvents TAB_Sizing As RENVEVIATabPage
	Public WithEvents BTN_ClearText As System.Windows.Forms.Button
	Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
	Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
	Public WithEvents TAB_Notes As RENVEVIATabPage
	Public WithEvents LST_Undefined As RENVEVIAListBox
	Public WithEvents LBL_Undefined As System.Windows.Forms.Label
	Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
	Public WithEvents TAB_Status As RENVEVIATabPage
	Public WithEvents TAB_Specs As RENVEVIATab
	Public WithEvents LBL_SameAs As System.Windows.Forms.Label
	Public WithEvents LBL_CustomList As System.Windows.Forms.Label
	Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
	Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
	Public WithEvents LBL_Name As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CMB_SameAs = New RENVEVIAComboBox()
		Me.CMB_CustomList = New RENVEVIAComboBox()
		Me.BTN_Jump = New System.Windows.Forms.Button()
		Me.CMB_Name = New RENVEVIAComboBox()
		Me.FRM_Pipes = New System.Windows.Forms.GroupBox()
		Me.LBL_UpstreamPipe = New System.Windows.Forms.Label()
		Me.LBL_DownstreamPipe = New System.Windows.Forms.Label()
		Me.LBL_ConnectedPipe_Upstream = New System.Windows.Forms.Label()
		Me.LBL_ConnectedPipe_Downstream = New System.Windows.Forms.Label()
		Me.BTN_OK = New System.Windows.Forms.Button()
		Me.BTN_Cancel = New System.Windows.Forms.Button()
		Me.BTN_Help = New System.Windows.Forms.Button()
		Me.TXT_JctNumber = New System.Windows.Forms.TextBox()
		Me.FRM_Elevation = New System.Windows.Forms.GroupBox()
		Me.CMB_ElevationUnits = New UnitComboBox()
		Me.TXT_Elevation = New System.Windows.Forms.TextBox()
		Me.TAB_Specs = New RENVEVIATab()
		Me.TAB_Optional = New RENVEVIATabPage()
		Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
		Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel()
		Me.FRM_Display = New System.Windows.Forms.GroupBox()
		Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
		Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
		Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox()
		Me.TXT_InitialPressure = New System.Windows.Forms.TextBox()
		Me.CMB_InitialPressureUnits = New UnitComboBox()
		Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton()
		Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton()
		Me.CMB_InitialTemperatureUnits = New UnitComboBox()
		Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox()
		Me.LBL_InitialPressure = New System.Windows.Forms.Label()
		Me.LBL_InitialTemperature = New System.Windows.Forms.Label()
		Me.FRM_Icon = New System.Windows.Forms.GroupBox()
		Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
		Me.CMB_IconSize = New RENVEVIAComboBox()
		Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
		Me.LBL_IconSize = New System.Windows.Forms.Label()
		Me.IMG_Icon = New System.Windows.Forms.PictureBox()
		Me.TAB_DesignAlerts = New RENVEVIATabPage()
		Me._FRM_DesignAlerts = New System.Windows.Forms.Panel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.BTN_DAInvert = New System.Windows.Forms.Button()
		Me.BTN_DAAll = New System.Windows.Forms.Button()
		Me.BTN_DANone = New System.Windows.Forms.Button()
		Me.BTN_DAManager = New System.Windows.Forms.Button()
		Me.LST_DesignAlerts = New RENVEVIACheckedListBox()
		Me.TAB_Sizing = New RENVEVIATabPage()
		Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
		Me.LST_CostsInfo = New RENVEVIAListBox()
		Me.BTN_SetJctCost = New System.Windows.Forms.Button()
		Me.FRM_Sizing = New System.Windows.Forms.GroupBox()
		Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton()
		Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton()
		Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton()
		Me.LBL_CostDBDesc = New System.Windows.Forms.Label()
		Me.TAB_Notes = New RENVEVIATabPage()
		Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
		Me.BTN_ClearText = New System.Windows.Forms.Button()
		Me.TXT_Notes = New System.Windows.Forms.TextBox()
		Me.TAB_Status = New RENVEVIATabPage()
		Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
		Me.LST_Undefined = New RENVEVIAListBox()
		Me.LBL_Undefined = New System.Windows.Forms.Label()
		Me.LBL_SameAs = New System.Windows.Forms.Label()
		Me.LBL_CustomList = New System.Windows.Forms.Label()
		Me.LBL_ReadOnly = New System.Windows.Forms.Label()
		Me.LBL_JctNumber = New System.Windows.Forms.Label()
		Me.LBL_Name = New System.Windows.Forms.Label()
		Me.TTP_InputInvalid = New System.Windows.Forms.ToolTip(Me.components)
		Me.FRM_Pipes.SuspendLayout()
		Me.FRM_Elevation.SuspendLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Specs.SuspendLayout()
		Me.TAB_Optional.SuspendLayout()
		Me._FRM_TabFolder_0.SuspendLayout()
		Me.FRM_Display.SuspendLayout()
		Me.FRM_InitialPressure.SuspendLayout()
		Me.FRM_Icon.SuspendLayout()
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_DesignAlerts.SuspendLayout()
		Me._FRM_DesignAlerts.SuspendLayout()
		Me.TAB_Sizing.SuspendLayout()
		Me._FRM_TabFolder_1.SuspendLayout()
		Me.FRM_Sizing.SuspendLayout()
		Me.TAB_Notes.SuspendLayout()
		Me._FRM_TabFolder_2.SuspendLayout()
		Me.TAB_Status.SuspendLayout()
		Me._FRM_TabFolder_3.SuspendLayout()
		Me.SuspendLayout()
		'
		'CMB_SameAs
		'
		Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SameAs.Location = New System.Drawing.Point(128, 81)
		Me.CMB_SameAs.Name = "CMB_SameAs"
		Me.CMB_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SameAs.Size = New System.Drawing.Size(210, 21)
		Me.CMB_SameAs.TabIndex = 12
		'
		'CMB_CustomList
		'
		Me.CMB_CustomList.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_CustomList.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_CustomList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_CustomList.Location = New System.Drawing.Point(128, 57)
		Me.CMB_CustomList.Name = "CMB_CustomList"
		Me.CMB_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_CustomList.Size = New System.Drawing.Size(210, 21)
		Me.CMB_CustomList.Sorted = True
		Me.CMB_CustomList.TabIndex = 10
		'
		'BTN_Jump
		'
		Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
		Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Jump.Location = New System.Drawing.Point(536, 62)
		Me.BTN_Jump.Name = "BTN_Jump"
		Me.BTN_Jump.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Jump.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Jump.TabIndex = 2
		Me.BTN_Jump.Text = "     &Jump..."
		Me.BTN_Jump.UseVisualStyleBackColor = False
		'
		'CMB_Name
		'
		Me.CMB_Name.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_Name.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_Name.Location = New System.Drawing.Point(128, 34)
		Me.CMB_Name.Name = "CMB_Name"
		Me.CMB_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_Name.Size = New System.Drawing.Size(210, 21)
		Me.CMB_Name.Sorted = True
		Me.CMB_Name.TabIndex = 8
		'
		'FRM_Pipes
		'
		Me.FRM_Pipes.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Pipes.Controls.Add(Me.LBL_UpstreamPipe)
		Me.FRM_Pipes.Controls.Add(Me.LBL_DownstreamPipe)
		Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Upstream)
		Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Downstream)
		Me.FRM_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Pipes.Location = New System.Drawing.Point(343, 2)
		Me.FRM_Pipes.Name = "FRM_Pipes"
		Me.FRM_Pipes.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Pipes.Size = New System.Drawing.Size(187, 48)
		Me.FRM_Pipes.TabIndex = 13
		Me.FRM_Pipes.TabStop = False
		'
		'LBL_UpstreamPipe
		'
		Me.LBL_UpstreamPipe.AutoSize = True
		Me.LBL_UpstreamPipe.BackColor = System.Drawing.Color.Transparent
		Me.LBL_UpstreamPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_UpstreamPipe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_UpstreamPipe.Location = New System.Drawing.Point(7, 11)
		Me.LBL_UpstreamPipe.Name = "LBL_UpstreamPipe"
		Me.LBL_UpstreamPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_UpstreamPipe.Size = New System.Drawing.Size(79, 13)
		Me.LBL_UpstreamPipe.TabIndex = 0
		Me.LBL_UpstreamPipe.Text = "Upstream Pipe:"
		'
		'LBL_DownstreamPipe
		'
		Me.LBL_DownstreamPipe.AutoSize = True
		Me.LBL_DownstreamPipe.BackColor = System.Drawing.Color.Transparent
		Me.LBL_DownstreamPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_DownstreamPipe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_DownstreamPipe.Location = New System.Drawing.Point(7, 29)
		Me.LBL_DownstreamPipe.Name = "LBL_DownstreamPipe"
		Me.LBL_DownstreamPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_DownstreamPipe.Size = New System.Drawing.Size(93, 13)
		Me.LBL_DownstreamPipe.TabIndex = 2
		Me.LBL_DownstreamPipe.Text = "Downstream Pipe:"
		'
		'LBL_ConnectedPipe_Upstream
		'
		Me.LBL_ConnectedPipe_Upstream.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ConnectedPipe_Upstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConnectedPipe_Upstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConnectedPipe_Upstream.Location = New System.Drawing.Point(137, 11)
		Me.LBL_ConnectedPipe_Upstream.Name = "LBL_ConnectedPipe_Upstream"
		Me.LBL_ConnectedPipe_Upstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConnectedPipe_Upstream.Size = New System.Drawing.Size(43, 14)
		Me.LBL_ConnectedPipe_Upstream.TabIndex = 1
		Me.LBL_ConnectedPipe_Upstream.Text = "1"
		Me.LBL_ConnectedPipe_Upstream.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LBL_ConnectedPipe_Downstream
		'
		Me.LBL_ConnectedPipe_Downstream.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ConnectedPipe_Downstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConnectedPipe_Downstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConnectedPipe_Downstream.Location = New System.Drawing.Point(137, 29)
		Me.LBL_ConnectedPipe_Downstream.Name = "LBL_ConnectedPipe_Downstream"
		Me.LBL_ConnectedPipe_Downstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConnectedPipe_Downstream.Size = New System.Drawing.Size(43, 14)
		Me.LBL_ConnectedPipe_Downstream.TabIndex = 3
		Me.LBL_ConnectedPipe_Downstream.Text = "2"
		Me.LBL_ConnectedPipe_Downstream.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'BTN_OK
		'
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(536, 6)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
		Me.BTN_OK.TabIndex = 0
		Me.BTN_OK.Text = "&OK"
		Me.BTN_OK.UseVisualStyleBackColor = False
		'
		'BTN_Cancel
		'
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(536, 34)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Cancel.TabIndex = 1
		Me.BTN_Cancel.Text = "     Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		'
		'BTN_Help
		'
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(536, 90)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Help.TabIndex = 3
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		'
		'TXT_JctNumber
		'
		Me.TXT_JctNumber.AcceptsReturn = True
		Me.TXT_JctNumber.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_JctNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_JctNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_JctNumber.Location = New System.Drawing.Point(128, 12)
		Me.TXT_JctNumber.MaxLength = 0
		Me.TXT_JctNumber.Name = "TXT_JctNumber"
		Me.TXT_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_JctNumber.Size = New System.Drawing.Size(65, 20)
		Me.TXT_JctNumber.TabIndex = 5
		'
		'FRM_Elevation
		'
		Me.FRM_Elevation.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
		Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
		Me.FRM_Elevation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Elevation.Location = New System.Drawing.Point(343, 52)
		Me.FRM_Elevation.Name = "FRM_Elevation"
		Me.FRM_Elevation.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Elevation.Size = New System.Drawing.Size(187, 47)
		Me.FRM_Elevation.TabIndex = 14
		Me.FRM_Elevation.TabStop = False
		Me.FRM_Elevation.Text = "Ele&vation"
		'
		'CMB_ElevationUnits
		'
		Me.CMB_ElevationUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ElevationUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ElevationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ElevationUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ElevationUnits.Location = New System.Drawing.Point(80, 19)
		Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
		Me.CMB_ElevationUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ElevationUnits.Size = New System.Drawing.Size(91, 21)
		Me.CMB_ElevationUnits.TabIndex = 1
		'
		'TXT_Elevation
		'
		Me.TXT_Elevation.AcceptsReturn = True
		Me.TXT_Elevation.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Elevation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Elevation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Elevation.Location = New System.Drawing.Point(12, 19)
		Me.TXT_Elevation.MaxLength = 0
		Me.TXT_Elevation.Name = "TXT_Elevation"
		Me.TXT_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Elevation.Size = New System.Drawing.Size(63, 20)
		Me.TXT_Elevation.TabIndex = 0
		'
		'TAB_Specs
		'
		Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
		Me.TAB_Specs.Controls.Add(Me.TAB_Optional)
		Me.TAB_Specs.Controls.Add(Me.TAB_DesignAlerts)
		Me.TAB_Specs.Controls.Add(Me.TAB_Sizing)
		Me.TAB_Specs.Controls.Add(Me.TAB_Notes)
		Me.TAB_Specs.Controls.Add(Me.TAB_Status)
		Me.TAB_Specs.ImageList = Nothing
		Me.TAB_Specs.Location = New System.Drawing.Point(10, 122)
		Me.TAB_Specs.Name = "TAB_Specs"
		Me.TAB_Specs.SelectedIndex = 0
		Me.TAB_Specs.SelectedTab = Me.TAB_Optional
		Me.TAB_Specs.SelectedTabPage = Me.TAB_Optional
		Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_Specs.ShowTabs = True
		Me.TAB_Specs.Size = New System.Drawing.Size(611, 299)
		Me.TAB_Specs.TabIndex = 15
		Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Optional, Me.TAB_DesignAlerts, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status})
		Me.TAB_Specs.TabsSpacing = 0
		'
		'TAB_Optional
		'
		Me.TAB_Optional.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Optional.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_0)
		Me.TAB_Optional.Name = "TAB_Optional"
		Me.TAB_Optional.Size = New System.Drawing.Size(609, 274)
		Me.TAB_Optional.TabVisible = True
		Me.TAB_Optional.Text = "O&ptional"
		'
		'_FRM_TabFolder_0
		'
		Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_0.Controls.Add(Me.LBL_LayersInfoHelp)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_Display)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_InitialPressure)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_Icon)
		Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
		Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_0.Size = New System.Drawing.Size(609, 274)
		Me._FRM_TabFolder_0.TabIndex = 0
		Me._FRM_TabFolder_0.Text = "Frame1"
		'
		'LBL_LayersInfoHelp
		'
		Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
		Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
		Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(224, 19)
		Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
		Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(234, 42)
		Me.LBL_LayersInfoHelp.TabIndex = 18
		Me.LBL_LayersInfoHelp.TabStop = True
		Me.LBL_LayersInfoHelp.Text = "The settings for junction color, size, name, etc. are now defined on Workspace La" &
    "yers. Click here for more information."
		Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
		'
		'FRM_Display
		'
		Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
		Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
		Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Display.Location = New System.Drawing.Point(224, 81)
		Me.FRM_Display.Name = "FRM_Display"
		Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Display.Size = New System.Drawing.Size(149, 72)
		Me.FRM_Display.TabIndex = 2
		Me.FRM_Display.TabStop = False
		Me.FRM_Display.Text = "Display on Workspace"
		Me.FRM_Display.Visible = False
		'
		'CHK_DisplayName
		'
		Me.CHK_DisplayName.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayName.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayName.Location = New System.Drawing.Point(16, 45)
		Me.CHK_DisplayName.Name = "CHK_DisplayName"
		Me.CHK_DisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayName.Size = New System.Drawing.Size(127, 19)
		Me.CHK_DisplayName.TabIndex = 1
		Me.CHK_DisplayName.Text = "J&unction Name"
		Me.CHK_DisplayName.UseVisualStyleBackColor = False
		'
		'CHK_DisplayNumber
		'
		Me.CHK_DisplayNumber.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DisplayNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DisplayNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DisplayNumber.Location = New System.Drawing.Point(16, 20)
		Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
		Me.CHK_DisplayNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DisplayNumber.Size = New System.Drawing.Size(127, 19)
		Me.CHK_DisplayNumber.TabIndex = 0
		Me.CHK_DisplayNumber.Text = "Junction Numb&er"
		Me.CHK_DisplayNumber.UseVisualStyleBackColor = False
		'
		'FRM_InitialPressure
		'
		Me.FRM_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialPressureUnits)
		Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Pressure)
		Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Head)
		Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialTemperatureUnits)
		Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialTemperature)
		Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialTemperature)
		Me.FRM_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_InitialPressure.Location = New System.Drawing.Point(14, 8)
		Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
		Me.FRM_InitialPressure.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_InitialPressure.Size = New System.Drawing.Size(204, 102)
		Me.FRM_InitialPressure.TabIndex = 0
		Me.FRM_InitialPressure.TabStop = False
		Me.FRM_InitialPressure.Text = "Initial Guesses"
		'
		'TXT_InitialPressure
		'
		Me.TXT_InitialPressure.AcceptsReturn = True
		Me.TXT_InitialPressure.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InitialPressure.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InitialPressure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InitialPressure.Location = New System.Drawing.Point(14, 35)
		Me.TXT_InitialPressure.MaxLength = 0
		Me.TXT_InitialPressure.Name = "TXT_InitialPressure"
		Me.TXT_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InitialPressure.Size = New System.Drawing.Size(67, 20)
		Me.TXT_InitialPressure.TabIndex = 3
		'
		'CMB_InitialPressureUnits
		'
		Me.CMB_InitialPressureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InitialPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InitialPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InitialPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(89, 35)
		Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
		Me.CMB_InitialPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_InitialPressureUnits.TabIndex = 4
		'
		'OPT_InitialPressure_Pressure
		'
		Me.OPT_InitialPressure_Pressure.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_InitialPressure_Pressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_InitialPressure_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_InitialPressure_Pressure.Location = New System.Drawing.Point(107, 16)
		Me.OPT_InitialPressure_Pressure.Name = "OPT_InitialPressure_Pressure"
		Me.OPT_InitialPressure_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_InitialPressure_Pressure.Size = New System.Drawing.Size(73, 17)
		Me.OPT_InitialPressure_Pressure.TabIndex = 2
		Me.OPT_InitialPressure_Pressure.TabStop = True
		Me.OPT_InitialPressure_Pressure.Tag = "1"
		Me.OPT_InitialPressure_Pressure.Text = "Pressu&re"
		Me.OPT_InitialPressure_Pressure.UseVisualStyleBackColor = False
		'
		'OPT_InitialPressure_Head
		'
		Me.OPT_InitialPressure_Head.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_InitialPressure_Head.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_InitialPressure_Head.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_InitialPressure_Head.Location = New System.Drawing.Point(16, 16)
		Me.OPT_InitialPressure_Head.Name = "OPT_InitialPressure_Head"
		Me.OPT_InitialPressure_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_InitialPressure_Head.Size = New System.Drawing.Size(82, 17)
		Me.OPT_InitialPressure_Head.TabIndex = 0
		Me.OPT_InitialPressure_Head.TabStop = True
		Me.OPT_InitialPressure_Head.Tag = "0"
		Me.OPT_InitialPressure_Head.Text = "Hea&d (HGL)"
		Me.OPT_InitialPressure_Head.UseVisualStyleBackColor = False
		'
		'CMB_InitialTemperatureUnits
		'
		Me.CMB_InitialTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_InitialTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_InitialTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_InitialTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(89, 73)
		Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
		Me.CMB_InitialTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_InitialTemperatureUnits.TabIndex = 7
		'
		'TXT_InitialTemperature
		'
		Me.TXT_InitialTemperature.AcceptsReturn = True
		Me.TXT_InitialTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_InitialTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_InitialTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_InitialTemperature.Location = New System.Drawing.Point(14, 73)
		Me.TXT_InitialTemperature.MaxLength = 0
		Me.TXT_InitialTemperature.Name = "TXT_InitialTemperature"
		Me.TXT_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_InitialTemperature.Size = New System.Drawing.Size(67, 20)
		Me.TXT_InitialTemperature.TabIndex = 6
		'
		'LBL_InitialPressure
		'
		Me.LBL_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_InitialPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InitialPressure.Location = New System.Drawing.Point(15, 19)
		Me.LBL_InitialPressure.Name = "LBL_InitialPressure"
		Me.LBL_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InitialPressure.Size = New System.Drawing.Size(135, 12)
		Me.LBL_InitialPressure.TabIndex = 1
		Me.LBL_InitialPressure.Text = "Initial Pressu&re:"
		'
		'LBL_InitialTemperature
		'
		Me.LBL_InitialTemperature.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_InitialTemperature.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_InitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_InitialTemperature.Location = New System.Drawing.Point(15, 58)
		Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
		Me.LBL_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_InitialTemperature.Size = New System.Drawing.Size(135, 13)
		Me.LBL_InitialTemperature.TabIndex = 5
		Me.LBL_InitialTemperature.Text = "Initi&al Temperature:"
		'
		'FRM_Icon
		'
		Me.FRM_Icon.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Icon.Controls.Add(Me.CHK_DefaultIconSize)
		Me.FRM_Icon.Controls.Add(Me.CMB_IconSize)
		Me.FRM_Icon.Controls.Add(Me.BTN_ChangeIcon)
		Me.FRM_Icon.Controls.Add(Me.LBL_IconSize)
		Me.FRM_Icon.Controls.Add(Me.IMG_Icon)
		Me.FRM_Icon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Icon.Location = New System.Drawing.Point(14, 116)
		Me.FRM_Icon.Name = "FRM_Icon"
		Me.FRM_Icon.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Icon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Icon.Size = New System.Drawing.Size(204, 54)
		Me.FRM_Icon.TabIndex = 1
		Me.FRM_Icon.TabStop = False
		Me.FRM_Icon.Text = "Workspace Icon"
		'
		'CHK_DefaultIconSize
		'
		Me.CHK_DefaultIconSize.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_DefaultIconSize.Checked = True
		Me.CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CHK_DefaultIconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_DefaultIconSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(16, 55)
		Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
		Me.CHK_DefaultIconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(180, 17)
		Me.CHK_DefaultIconSize.TabIndex = 1
		Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
		Me.CHK_DefaultIconSize.UseVisualStyleBackColor = False
		'
		'CMB_IconSize
		'
		Me.CMB_IconSize.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_IconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_IconSize.Enabled = False
		Me.CMB_IconSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_IconSize.Location = New System.Drawing.Point(123, 72)
		Me.CMB_IconSize.Name = "CMB_IconSize"
		Me.CMB_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_IconSize.Size = New System.Drawing.Size(73, 21)
		Me.CMB_IconSize.TabIndex = 3
		'
		'BTN_ChangeIcon
		'
		Me.BTN_ChangeIcon.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ChangeIcon.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ChangeIcon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ChangeIcon.Location = New System.Drawing.Point(73, 22)
		Me.BTN_ChangeIcon.Name = "BTN_ChangeIcon"
		Me.BTN_ChangeIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ChangeIcon.Size = New System.Drawing.Size(104, 21)
		Me.BTN_ChangeIcon.TabIndex = 0
		Me.BTN_ChangeIcon.Text = "Change &Icon..."
		Me.BTN_ChangeIcon.UseVisualStyleBackColor = False
		'
		'LBL_IconSize
		'
		Me.LBL_IconSize.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_IconSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_IconSize.Enabled = False
		Me.LBL_IconSize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_IconSize.Location = New System.Drawing.Point(33, 75)
		Me.LBL_IconSize.Name = "LBL_IconSize"
		Me.LBL_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_IconSize.Size = New System.Drawing.Size(97, 14)
		Me.LBL_IconSize.TabIndex = 2
		Me.LBL_IconSize.Text = "Custom Icon Si&ze:"
		'
		'IMG_Icon
		'
		Me.IMG_Icon.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Icon.Location = New System.Drawing.Point(16, 17)
		Me.IMG_Icon.Name = "IMG_Icon"
		Me.IMG_Icon.Size = New System.Drawing.Size(42, 32)
		Me.IMG_Icon.TabIndex = 30
		Me.IMG_Icon.TabStop = False
		'
		'TAB_DesignAlerts
		'
		Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
		Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
		Me.TAB_DesignAlerts.Size = New System.Drawing.Size(609, 274)
		Me.TAB_DesignAlerts.TabVisible = True
		Me.TAB_DesignAlerts.Text = "&Design Alerts"
		'
		'_FRM_DesignAlerts
		'
		Me._FRM_DesignAlerts.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_DesignAlerts.Controls.Add(Me.Label3)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAInvert)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAAll)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DANone)
		Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAManager)
		Me._FRM_DesignAlerts.Controls.Add(Me.LST_DesignAlerts)
		Me._FRM_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_DesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_DesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_DesignAlerts.Location = New System.Drawing.Point(0, 0)
		Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
		Me._FRM_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_DesignAlerts.Size = New System.Drawing.Size(609, 274)
		Me._FRM_DesignAlerts.TabIndex = 0
		Me._FRM_DesignAlerts.Text = "Frame1"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(26, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(185, 14)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "D&efined Design Alerts:"
		'
		'BTN_DAInvert
		'
		Me.BTN_DAInvert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAInvert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAInvert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAInvert.Location = New System.Drawing.Point(110, 189)
		Me.BTN_DAInvert.Name = "BTN_DAInvert"
		Me.BTN_DAInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAInvert.Size = New System.Drawing.Size(48, 21)
		Me.BTN_DAInvert.TabIndex = 4
		Me.BTN_DAInvert.Text = "Invert"
		Me.BTN_DAInvert.UseVisualStyleBackColor = False
		'
		'BTN_DAAll
		'
		Me.BTN_DAAll.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAAll.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAAll.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAAll.Location = New System.Drawing.Point(28, 189)
		Me.BTN_DAAll.Name = "BTN_DAAll"
		Me.BTN_DAAll.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAAll.Size = New System.Drawing.Size(41, 21)
		Me.BTN_DAAll.TabIndex = 2
		Me.BTN_DAAll.Text = "All"
		Me.BTN_DAAll.UseVisualStyleBackColor = False
		'
		'BTN_DANone
		'
		Me.BTN_DANone.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DANone.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DANone.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DANone.Location = New System.Drawing.Point(69, 189)
		Me.BTN_DANone.Name = "BTN_DANone"
		Me.BTN_DANone.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DANone.Size = New System.Drawing.Size(41, 21)
		Me.BTN_DANone.TabIndex = 3
		Me.BTN_DANone.Text = "None"
		Me.BTN_DANone.UseVisualStyleBackColor = False
		'
		'BTN_DAManager
		'
		Me.BTN_DAManager.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_DAManager.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_DAManager.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_DAManager.Image = My.Resources.Resources.DesignAlertBlack_16
		Me.BTN_DAManager.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_DAManager.Location = New System.Drawing.Point(326, 189)
		Me.BTN_DAManager.Name = "BTN_DAManager"
		Me.BTN_DAManager.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_DAManager.Size = New System.Drawing.Size(150, 27)
		Me.BTN_DAManager.TabIndex = 5
		Me.BTN_DAManager.Text = "     Design Alert &Manager..."
		Me.BTN_DAManager.UseVisualStyleBackColor = False
		'
		'LST_DesignAlerts
		'
		Me.LST_DesignAlerts.BackColor = System.Drawing.SystemColors.Window
		Me.LST_DesignAlerts.CheckOnClick = True
		Me.LST_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_DesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_DesignAlerts.HorizontalScrollbar = True
		Me.LST_DesignAlerts.Location = New System.Drawing.Point(28, 33)
		Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
		Me.LST_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_DesignAlerts.SelectedIndexLast = 0
		Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 154)
		Me.LST_DesignAlerts.TabIndex = 1
		'
		'TAB_Sizing
		'
		Me.TAB_Sizing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Sizing.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Sizing.Controls.Add(Me._FRM_TabFolder_1)
		Me.TAB_Sizing.Name = "TAB_Sizing"
		Me.TAB_Sizing.Size = New System.Drawing.Size(609, 274)
		Me.TAB_Sizing.TabVisible = True
		Me.TAB_Sizing.Text = "Si&zing"
		'
		'_FRM_TabFolder_1
		'
		Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_1.Controls.Add(Me.LST_CostsInfo)
		Me._FRM_TabFolder_1.Controls.Add(Me.BTN_SetJctCost)
		Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Sizing)
		Me._FRM_TabFolder_1.Controls.Add(Me.LBL_CostDBDesc)
		Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
		Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_1.Size = New System.Drawing.Size(609, 274)
		Me._FRM_TabFolder_1.TabIndex = 0
		Me._FRM_TabFolder_1.Text = "Frame1"
		'
		'LST_CostsInfo
		'
		Me.LST_CostsInfo.BackColor = System.Drawing.SystemColors.Window
		Me.LST_CostsInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_CostsInfo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_CostsInfo.Location = New System.Drawing.Point(294, 32)
		Me.LST_CostsInfo.Name = "LST_CostsInfo"
		Me.LST_CostsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_CostsInfo.SelectedIndexLast = 0
		Me.LST_CostsInfo.Size = New System.Drawing.Size(297, 199)
		Me.LST_CostsInfo.TabIndex = 2
		'
		'BTN_SetJctCost
		'
		Me.BTN_SetJctCost.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetJctCost.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetJctCost.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetJctCost.Location = New System.Drawing.Point(294, 237)
		Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
		Me.BTN_SetJctCost.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetJctCost.Size = New System.Drawing.Size(155, 21)
		Me.BTN_SetJctCost.TabIndex = 3
		Me.BTN_SetJctCost.Text = "Cost Application..."
		Me.BTN_SetJctCost.UseVisualStyleBackColor = False
		'
		'FRM_Sizing
		'
		Me.FRM_Sizing.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
		Me.FRM_Sizing.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Sizing.Location = New System.Drawing.Point(16, 18)
		Me.FRM_Sizing.Name = "FRM_Sizing"
		Me.FRM_Sizing.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Sizing.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Sizing.Size = New System.Drawing.Size(264, 87)
		Me.FRM_Sizing.TabIndex = 0
		Me.FRM_Sizing.TabStop = False
		Me.FRM_Sizing.Text = "Sizing and Cost"
		'
		'OPT_IncludeCost_All
		'
		Me.OPT_IncludeCost_All.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(10, 60)
		Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
		Me.OPT_IncludeCost_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(249, 19)
		Me.OPT_IncludeCost_All.TabIndex = 2
		Me.OPT_IncludeCost_All.TabStop = True
		Me.OPT_IncludeCost_All.Tag = "2"
		Me.OPT_IncludeCost_All.Text = "&Include in Cost Report and Sizing Calculations"
		Me.OPT_IncludeCost_All.UseVisualStyleBackColor = False
		'
		'OPT_IncludeCost_CostReportOnly
		'
		Me.OPT_IncludeCost_CostReportOnly.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_CostReportOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_CostReportOnly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_CostReportOnly.Location = New System.Drawing.Point(10, 40)
		Me.OPT_IncludeCost_CostReportOnly.Name = "OPT_IncludeCost_CostReportOnly"
		Me.OPT_IncludeCost_CostReportOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_CostReportOnly.Size = New System.Drawing.Size(249, 19)
		Me.OPT_IncludeCost_CostReportOnly.TabIndex = 1
		Me.OPT_IncludeCost_CostReportOnly.TabStop = True
		Me.OPT_IncludeCost_CostReportOnly.Tag = "1"
		Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in Cost &Report Only"
		Me.OPT_IncludeCost_CostReportOnly.UseVisualStyleBackColor = False
		'
		'OPT_IncludeCost_DoNotInclude
		'
		Me.OPT_IncludeCost_DoNotInclude.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_IncludeCost_DoNotInclude.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_IncludeCost_DoNotInclude.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(10, 19)
		Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
		Me.OPT_IncludeCost_DoNotInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(169, 19)
		Me.OPT_IncludeCost_DoNotInclude.TabIndex = 0
		Me.OPT_IncludeCost_DoNotInclude.TabStop = True
		Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
		Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost"
		Me.OPT_IncludeCost_DoNotInclude.UseVisualStyleBackColor = False
		'
		'LBL_CostDBDesc
		'
		Me.LBL_CostDBDesc.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_CostDBDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_CostDBDesc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_CostDBDesc.Location = New System.Drawing.Point(294, 16)
		Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
		Me.LBL_CostDBDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_CostDBDesc.Size = New System.Drawing.Size(275, 14)
		Me.LBL_CostDBDesc.TabIndex = 1
		Me.LBL_CostDBDesc.Text = "Cost Information:"
		'
		'TAB_Notes
		'
		Me.TAB_Notes.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Notes.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Notes.Controls.Add(Me._FRM_TabFolder_2)
		Me.TAB_Notes.Name = "TAB_Notes"
		Me.TAB_Notes.Size = New System.Drawing.Size(609, 274)
		Me.TAB_Notes.TabVisible = True
		Me.TAB_Notes.Text = "No&tes"
		'
		'_FRM_TabFolder_2
		'
		Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_2.Controls.Add(Me.BTN_ClearText)
		Me._FRM_TabFolder_2.Controls.Add(Me.TXT_Notes)
		Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
		Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_2.Size = New System.Drawing.Size(609, 274)
		Me._FRM_TabFolder_2.TabIndex = 0
		Me._FRM_TabFolder_2.Text = "Frame1"
		'
		'BTN_ClearText
		'
		Me.BTN_ClearText.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ClearText.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ClearText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ClearText.Location = New System.Drawing.Point(245, 235)
		Me.BTN_ClearText.Name = "BTN_ClearText"
		Me.BTN_ClearText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ClearText.Size = New System.Drawing.Size(105, 21)
		Me.BTN_ClearText.TabIndex = 1
		Me.BTN_ClearText.Text = "Clear Te&xt"
		Me.BTN_ClearText.UseVisualStyleBackColor = False
		'
		'TXT_Notes
		'
		Me.TXT_Notes.AcceptsReturn = True
		Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Notes.Location = New System.Drawing.Point(20, 27)
		Me.TXT_Notes.MaxLength = 0
		Me.TXT_Notes.Multiline = True
		Me.TXT_Notes.Name = "TXT_Notes"
		Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TXT_Notes.Size = New System.Drawing.Size(567, 192)
		Me.TXT_Notes.TabIndex = 0
		'
		'TAB_Status
		'
		Me.TAB_Status.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Status.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_3)
		Me.TAB_Status.Name = "TAB_Status"
		Me.TAB_Status.Size = New System.Drawing.Size(609, 274)
		Me.TAB_Status.TabVisible = True
		Me.TAB_Status.Text = "&Status"
		'
		'_FRM_TabFolder_3
		'
		Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_3.Controls.Add(Me.LST_Undefined)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Undefined)
		Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
		Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_3.Size = New System.Drawing.Size(609, 274)
		Me._FRM_TabFolder_3.TabIndex = 0
		Me._FRM_TabFolder_3.Text = "Frame1"
		'
		'LST_Undefined
		'
		Me.LST_Undefined.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Undefined.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Undefined.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Undefined.Location = New System.Drawing.Point(20, 36)
		Me.LST_Undefined.Name = "LST_Undefined"
		Me.LST_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Undefined.SelectedIndexLast = 0
		Me.LST_Undefined.Size = New System.Drawing.Size(567, 186)
		Me.LST_Undefined.TabIndex = 1
		'
		'LBL_Undefined
		'
		Me.LBL_Undefined.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Undefined.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Undefined.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Undefined.Location = New System.Drawing.Point(17, 17)
		Me.LBL_Undefined.Name = "LBL_Undefined"
		Me.LBL_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Undefined.Size = New System.Drawing.Size(208, 12)
		Me.LBL_Undefined.TabIndex = 0
		Me.LBL_Undefined.Text = "Undefined Items:"
		'
		'LBL_SameAs
		'
		Me.LBL_SameAs.AutoSize = True
		Me.LBL_SameAs.BackColor = System.Drawing.Color.Transparent
		Me.LBL_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SameAs.Location = New System.Drawing.Point(19, 85)
		Me.LBL_SameAs.Name = "LBL_SameAs"
		Me.LBL_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SameAs.Size = New System.Drawing.Size(109, 13)
		Me.LBL_SameAs.TabIndex = 11
		Me.LBL_SameAs.Text = "Copy Data From J&ct..."
		'
		'LBL_CustomList
		'
		Me.LBL_CustomList.AutoSize = True
		Me.LBL_CustomList.BackColor = System.Drawing.Color.Transparent
		Me.LBL_CustomList.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_CustomList.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_CustomList.Location = New System.Drawing.Point(19, 62)
		Me.LBL_CustomList.Name = "LBL_CustomList"
		Me.LBL_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_CustomList.Size = New System.Drawing.Size(58, 13)
		Me.LBL_CustomList.TabIndex = 9
		Me.LBL_CustomList.Text = "&Library Jct:"
		'
		'LBL_ReadOnly
		'
		Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
		Me.LBL_ReadOnly.Location = New System.Drawing.Point(252, 6)
		Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
		Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
		Me.LBL_ReadOnly.TabIndex = 6
		Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
		Me.LBL_ReadOnly.Visible = False
		'
		'LBL_JctNumber
		'
		Me.LBL_JctNumber.AutoSize = True
		Me.LBL_JctNumber.BackColor = System.Drawing.Color.Transparent
		Me.LBL_JctNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_JctNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_JctNumber.Location = New System.Drawing.Point(19, 16)
		Me.LBL_JctNumber.Name = "LBL_JctNumber"
		Me.LBL_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_JctNumber.Size = New System.Drawing.Size(47, 13)
		Me.LBL_JctNumber.TabIndex = 4
		Me.LBL_JctNumber.Text = "Num&ber:"
		Me.LBL_JctNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LBL_Name
		'
		Me.LBL_Name.AutoSize = True
		Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Name.Location = New System.Drawing.Point(19, 39)
		Me.LBL_Name.Name = "LBL_Name"
		Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Name.Size = New System.Drawing.Size(38, 13)
		Me.LBL_Name.TabIndex = 7
		Me.LBL_Name.Text = "Na&me:"
		'
		'Deadend_Form
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(632, 428)
		Me.Controls.Add(Me.CMB_SameAs)
		Me.Controls.Add(Me.CMB_CustomList)
		Me.Controls.Add(Me.BTN_Jump)
		Me.Controls.Add(Me.CMB_Name)
		Me.Controls.Add(Me.FRM_Pipes)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.TXT_JctNumber)
		Me.Controls.Add(Me.FRM_Elevation)
		Me.Controls.Add(Me.TAB_Specs)
		Me.Controls.Add(Me.LBL_SameAs)
		Me.Controls.Add(Me.LBL_CustomList)
		Me.Controls.Add(Me.LBL_ReadOnly)
		Me.Controls.Add(Me.LBL_JctNumber)
		Me.Controls.Add(Me.LBL_Name)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(37, 146)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Deadend_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Dead End Properties"
		Me.FRM_Pipes.ResumeLayout(False)
		Me.FRM_Pipes.PerformLayout()
		Me.FRM_Elevation.ResumeLayout(False)
		Me.FRM_Elevation.PerformLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Specs.ResumeLayout(False)
		Me.TAB_Optional.ResumeLayout(False)
		Me._FRM_TabFolder_0.ResumeLayout(False)
		Me.FRM_Display.ResumeLayout(False)
		Me.FRM_InitialPressure.ResumeLayout(False)
		Me.FRM_InitialPressure.PerformLayout()
		Me.FRM_Icon.ResumeLayout(False)
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_DesignAlerts.ResumeLayout(False)
		Me._FRM_DesignAlerts.ResumeLayout(False)
		Me.TAB_Sizing.ResumeLayout(False)
		Me._FRM_TabFolder_1.ResumeLayout(False)
		Me.FRM_Sizing.ResumeLayout(False)
		Me.TAB_Notes.ResumeLayout(False)
		Me._FRM_TabFolder_2.ResumeLayout(False)
		Me._FRM_TabFolder_2.PerformLayout()
		Me.TAB_Status.ResumeLayout(False)
		Me._FRM_TabFolder_3.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
	Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
	Public WithEvents BTN_DAAll As System.Windows.Forms.Button
	Public WithEvents BTN_DANone As System.Windows.Forms.Button
	Public WithEvents BTN_DAManager As System.Windows.Forms.Button
	Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
	Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
	Friend WithEvents TTP_InputInvalid As ToolTip
#End Region
End Class
