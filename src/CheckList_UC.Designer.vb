<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckList_UC
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'UserControl overrides dispose to clean up the component list.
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
	Public WithEvents BTN_Open_SectionPipes As System.Windows.Forms.Button
	Public WithEvents BTN_Open_CostSettings As System.Windows.Forms.Button
	Public WithEvents BTN_Open_TransientControl As System.Windows.Forms.Button
	Public WithEvents BTN_Open_PipesAndJct As System.Windows.Forms.Button
	Public WithEvents BTN_Open_SysProperties As System.Windows.Forms.Button
	Public WithEvents BTN_Open_GSCSettings As System.Windows.Forms.Button
	Public WithEvents BTN_Open_SolutionControl As System.Windows.Forms.Button
	Public WithEvents BTN_Open_OptControl As System.Windows.Forms.Button
	Public WithEvents IMG_Check_SectionPipes As System.Windows.Forms.PictureBox
	Public WithEvents LBL_Check_SectionPipes As System.Windows.Forms.LinkLabel
	Public WithEvents IMG_CheckDisabled As System.Windows.Forms.PictureBox
	Public WithEvents LBL_Check_CostSettings As System.Windows.Forms.LinkLabel
	Public WithEvents IMG_Check_CostSettings As System.Windows.Forms.PictureBox
	Public WithEvents LBL_Check_TransientControl As System.Windows.Forms.LinkLabel
	Public WithEvents IMG_Check_TransientControl As System.Windows.Forms.PictureBox
	Public WithEvents LBL_Check_OptControl As System.Windows.Forms.LinkLabel
	Public WithEvents IMG_Check_OptControl As System.Windows.Forms.PictureBox
	Public WithEvents IMG_CheckOn As System.Windows.Forms.PictureBox
	Public WithEvents IMG_CheckOff As System.Windows.Forms.PictureBox
	Public WithEvents IMG_Check_GSCSettings As System.Windows.Forms.PictureBox
	Public WithEvents IMG_Check_SolutionControl As System.Windows.Forms.PictureBox
	Public WithEvents IMG_Check_SysProperties As System.Windows.Forms.PictureBox
	Public WithEvents IMG_Check_PipesAndJct As System.Windows.Forms.PictureBox
	Public WithEvents LBL_Check_GSCSettings As System.Windows.Forms.LinkLabel
	Public WithEvents LBL_Check_SolutionControl As System.Windows.Forms.LinkLabel
	Public WithEvents LBL_Check_SysProperties As System.Windows.Forms.LinkLabel
	Public WithEvents LBL_Check_PipesAndJct As System.Windows.Forms.LinkLabel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CheckList_UC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Open_SectionPipes = New System.Windows.Forms.Button()
        Me.BTN_Open_CostSettings = New System.Windows.Forms.Button()
        Me.BTN_Open_TransientControl = New System.Windows.Forms.Button()
        Me.BTN_Open_PipesAndJct = New System.Windows.Forms.Button()
        Me.BTN_Open_SysProperties = New System.Windows.Forms.Button()
        Me.BTN_Open_GSCSettings = New System.Windows.Forms.Button()
        Me.BTN_Open_SolutionControl = New System.Windows.Forms.Button()
        Me.BTN_Open_OptControl = New System.Windows.Forms.Button()
        Me.IMG_Check_SectionPipes = New System.Windows.Forms.PictureBox()
        Me.LBL_Check_SectionPipes = New System.Windows.Forms.LinkLabel()
        Me.IMG_CheckDisabled = New System.Windows.Forms.PictureBox()
        Me.LBL_Check_CostSettings = New System.Windows.Forms.LinkLabel()
        Me.IMG_Check_CostSettings = New System.Windows.Forms.PictureBox()
        Me.LBL_Check_TransientControl = New System.Windows.Forms.LinkLabel()
        Me.IMG_Check_TransientControl = New System.Windows.Forms.PictureBox()
        Me.LBL_Check_OptControl = New System.Windows.Forms.LinkLabel()
        Me.IMG_Check_OptControl = New System.Windows.Forms.PictureBox()
        Me.IMG_CheckOn = New System.Windows.Forms.PictureBox()
        Me.IMG_CheckOff = New System.Windows.Forms.PictureBox()
        Me.IMG_Check_GSCSettings = New System.Windows.Forms.PictureBox()
        Me.IMG_Check_SolutionControl = New System.Windows.Forms.PictureBox()
        Me.IMG_Check_SysProperties = New System.Windows.Forms.PictureBox()
        Me.IMG_Check_PipesAndJct = New System.Windows.Forms.PictureBox()
        Me.LBL_Check_GSCSettings = New System.Windows.Forms.LinkLabel()
        Me.LBL_Check_SolutionControl = New System.Windows.Forms.LinkLabel()
        Me.LBL_Check_SysProperties = New System.Windows.Forms.LinkLabel()
        Me.LBL_Check_PipesAndJct = New System.Windows.Forms.LinkLabel()
        CType(Me.IMG_Check_SectionPipes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_CheckDisabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_CostSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_TransientControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_OptControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_CheckOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_CheckOff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_GSCSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_SolutionControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_SysProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Check_PipesAndJct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_Open_SectionPipes
        '
        Me.BTN_Open_SectionPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_SectionPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_SectionPipes.Image = CType(resources.GetObject("BTN_Open_SectionPipes.Image"), System.Drawing.Image)
        Me.BTN_Open_SectionPipes.Location = New System.Drawing.Point(198, 170)
        Me.BTN_Open_SectionPipes.Name = "BTN_Open_SectionPipes"
        Me.BTN_Open_SectionPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_SectionPipes.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_SectionPipes.TabIndex = 15
        Me.BTN_Open_SectionPipes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_SectionPipes, "Open Section Pipes Window")
        Me.BTN_Open_SectionPipes.UseVisualStyleBackColor = False
        '
        'BTN_Open_CostSettings
        '
        Me.BTN_Open_CostSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_CostSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_CostSettings.Image = CType(resources.GetObject("BTN_Open_CostSettings.Image"), System.Drawing.Image)
        Me.BTN_Open_CostSettings.Location = New System.Drawing.Point(198, 103)
        Me.BTN_Open_CostSettings.Name = "BTN_Open_CostSettings"
        Me.BTN_Open_CostSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_CostSettings.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_CostSettings.TabIndex = 9
        Me.BTN_Open_CostSettings.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_CostSettings, "Open Cost Settings Window")
        Me.BTN_Open_CostSettings.UseVisualStyleBackColor = False
        '
        'BTN_Open_TransientControl
        '
        Me.BTN_Open_TransientControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_TransientControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_TransientControl.Image = CType(resources.GetObject("BTN_Open_TransientControl.Image"), System.Drawing.Image)
        Me.BTN_Open_TransientControl.Location = New System.Drawing.Point(198, 148)
        Me.BTN_Open_TransientControl.Name = "BTN_Open_TransientControl"
        Me.BTN_Open_TransientControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_TransientControl.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_TransientControl.TabIndex = 13
        Me.BTN_Open_TransientControl.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_TransientControl, "Open Transient Control  Window")
        Me.BTN_Open_TransientControl.UseVisualStyleBackColor = False
        '
        'BTN_Open_PipesAndJct
        '
        Me.BTN_Open_PipesAndJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_PipesAndJct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_PipesAndJct.Image = CType(resources.GetObject("BTN_Open_PipesAndJct.Image"), System.Drawing.Image)
        Me.BTN_Open_PipesAndJct.Location = New System.Drawing.Point(198, 125)
        Me.BTN_Open_PipesAndJct.Name = "BTN_Open_PipesAndJct"
        Me.BTN_Open_PipesAndJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_PipesAndJct.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_PipesAndJct.TabIndex = 11
        Me.BTN_Open_PipesAndJct.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_PipesAndJct, "Open List Undefined Objects Window")
        Me.BTN_Open_PipesAndJct.UseVisualStyleBackColor = False
        '
        'BTN_Open_SysProperties
        '
        Me.BTN_Open_SysProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_SysProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_SysProperties.Image = CType(resources.GetObject("BTN_Open_SysProperties.Image"), System.Drawing.Image)
        Me.BTN_Open_SysProperties.Location = New System.Drawing.Point(198, 81)
        Me.BTN_Open_SysProperties.Name = "BTN_Open_SysProperties"
        Me.BTN_Open_SysProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_SysProperties.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_SysProperties.TabIndex = 7
        Me.BTN_Open_SysProperties.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_SysProperties, "Open System Properties Window")
        Me.BTN_Open_SysProperties.UseVisualStyleBackColor = False
        '
        'BTN_Open_GSCSettings
        '
        Me.BTN_Open_GSCSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_GSCSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_GSCSettings.Image = CType(resources.GetObject("BTN_Open_GSCSettings.Image"), System.Drawing.Image)
        Me.BTN_Open_GSCSettings.Location = New System.Drawing.Point(198, 58)
        Me.BTN_Open_GSCSettings.Name = "BTN_Open_GSCSettings"
        Me.BTN_Open_GSCSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_GSCSettings.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_GSCSettings.TabIndex = 5
        Me.BTN_Open_GSCSettings.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_GSCSettings, "Open Output Control Window")
        Me.BTN_Open_GSCSettings.UseVisualStyleBackColor = False
        '
        'BTN_Open_SolutionControl
        '
        Me.BTN_Open_SolutionControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_SolutionControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_SolutionControl.Image = CType(resources.GetObject("BTN_Open_SolutionControl.Image"), System.Drawing.Image)
        Me.BTN_Open_SolutionControl.Location = New System.Drawing.Point(198, 36)
        Me.BTN_Open_SolutionControl.Name = "BTN_Open_SolutionControl"
        Me.BTN_Open_SolutionControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_SolutionControl.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_SolutionControl.TabIndex = 3
        Me.BTN_Open_SolutionControl.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_SolutionControl, "Open Solution Control Window")
        Me.BTN_Open_SolutionControl.UseVisualStyleBackColor = False
        '
        'BTN_Open_OptControl
        '
        Me.BTN_Open_OptControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Open_OptControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Open_OptControl.Image = CType(resources.GetObject("BTN_Open_OptControl.Image"), System.Drawing.Image)
        Me.BTN_Open_OptControl.Location = New System.Drawing.Point(198, 14)
        Me.BTN_Open_OptControl.Name = "BTN_Open_OptControl"
        Me.BTN_Open_OptControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Open_OptControl.Size = New System.Drawing.Size(20, 21)
        Me.BTN_Open_OptControl.TabIndex = 1
        Me.BTN_Open_OptControl.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_Open_OptControl, "Go to Sizing Window")
        Me.BTN_Open_OptControl.UseVisualStyleBackColor = False
        '
        'IMG_Check_SectionPipes
        '
        Me.IMG_Check_SectionPipes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_SectionPipes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_SectionPipes.Image = CType(resources.GetObject("IMG_Check_SectionPipes.Image"), System.Drawing.Image)
        Me.IMG_Check_SectionPipes.Location = New System.Drawing.Point(12, 171)
        Me.IMG_Check_SectionPipes.Name = "IMG_Check_SectionPipes"
        Me.IMG_Check_SectionPipes.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_SectionPipes.TabIndex = 18
        Me.IMG_Check_SectionPipes.TabStop = False
        Me.IMG_Check_SectionPipes.Tag = "0"
        '
        'LBL_Check_SectionPipes
        '
        Me.LBL_Check_SectionPipes.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_SectionPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_SectionPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_SectionPipes.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_SectionPipes.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_SectionPipes.Location = New System.Drawing.Point(35, 172)
        Me.LBL_Check_SectionPipes.Name = "LBL_Check_SectionPipes"
        Me.LBL_Check_SectionPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_SectionPipes.Size = New System.Drawing.Size(234, 19)
        Me.LBL_Check_SectionPipes.TabIndex = 14
        Me.LBL_Check_SectionPipes.TabStop = True
        Me.LBL_Check_SectionPipes.Text = "Section P&ipes"
        '
        'IMG_CheckDisabled
        '
        Me.IMG_CheckDisabled.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_CheckDisabled.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_CheckDisabled.Image = CType(resources.GetObject("IMG_CheckDisabled.Image"), System.Drawing.Image)
        Me.IMG_CheckDisabled.Location = New System.Drawing.Point(313, 93)
        Me.IMG_CheckDisabled.Name = "IMG_CheckDisabled"
        Me.IMG_CheckDisabled.Size = New System.Drawing.Size(17, 16)
        Me.IMG_CheckDisabled.TabIndex = 19
        Me.IMG_CheckDisabled.TabStop = False
        Me.IMG_CheckDisabled.Visible = False
        '
        'LBL_Check_CostSettings
        '
        Me.LBL_Check_CostSettings.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_CostSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_CostSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_CostSettings.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_CostSettings.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_CostSettings.Location = New System.Drawing.Point(35, 106)
        Me.LBL_Check_CostSettings.Name = "LBL_Check_CostSettings"
        Me.LBL_Check_CostSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_CostSettings.Size = New System.Drawing.Size(218, 19)
        Me.LBL_Check_CostSettings.TabIndex = 8
        Me.LBL_Check_CostSettings.TabStop = True
        Me.LBL_Check_CostSettings.Text = "Specify Cost Settin&gs"
        '
        'IMG_Check_CostSettings
        '
        Me.IMG_Check_CostSettings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_CostSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_CostSettings.Image = CType(resources.GetObject("IMG_Check_CostSettings.Image"), System.Drawing.Image)
        Me.IMG_Check_CostSettings.Location = New System.Drawing.Point(12, 103)
        Me.IMG_Check_CostSettings.Name = "IMG_Check_CostSettings"
        Me.IMG_Check_CostSettings.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_CostSettings.TabIndex = 20
        Me.IMG_Check_CostSettings.TabStop = False
        Me.IMG_Check_CostSettings.Tag = "0"
        '
        'LBL_Check_TransientControl
        '
        Me.LBL_Check_TransientControl.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_TransientControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_TransientControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_TransientControl.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_TransientControl.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_TransientControl.Location = New System.Drawing.Point(35, 150)
        Me.LBL_Check_TransientControl.Name = "LBL_Check_TransientControl"
        Me.LBL_Check_TransientControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_TransientControl.Size = New System.Drawing.Size(234, 19)
        Me.LBL_Check_TransientControl.TabIndex = 12
        Me.LBL_Check_TransientControl.TabStop = True
        Me.LBL_Check_TransientControl.Text = "Specify &Transient Control"
        '
        'IMG_Check_TransientControl
        '
        Me.IMG_Check_TransientControl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_TransientControl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_TransientControl.Image = CType(resources.GetObject("IMG_Check_TransientControl.Image"), System.Drawing.Image)
        Me.IMG_Check_TransientControl.Location = New System.Drawing.Point(12, 148)
        Me.IMG_Check_TransientControl.Name = "IMG_Check_TransientControl"
        Me.IMG_Check_TransientControl.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_TransientControl.TabIndex = 21
        Me.IMG_Check_TransientControl.TabStop = False
        Me.IMG_Check_TransientControl.Tag = "0"
        '
        'LBL_Check_OptControl
        '
        Me.LBL_Check_OptControl.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_OptControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_OptControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_OptControl.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_OptControl.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_OptControl.Location = New System.Drawing.Point(35, 17)
        Me.LBL_Check_OptControl.Name = "LBL_Check_OptControl"
        Me.LBL_Check_OptControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_OptControl.Size = New System.Drawing.Size(224, 19)
        Me.LBL_Check_OptControl.TabIndex = 0
        Me.LBL_Check_OptControl.TabStop = True
        Me.LBL_Check_OptControl.Text = "Define All Si&zing Input"
        '
        'IMG_Check_OptControl
        '
        Me.IMG_Check_OptControl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_OptControl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_OptControl.Image = CType(resources.GetObject("IMG_Check_OptControl.Image"), System.Drawing.Image)
        Me.IMG_Check_OptControl.Location = New System.Drawing.Point(12, 14)
        Me.IMG_Check_OptControl.Name = "IMG_Check_OptControl"
        Me.IMG_Check_OptControl.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_OptControl.TabIndex = 22
        Me.IMG_Check_OptControl.TabStop = False
        Me.IMG_Check_OptControl.Tag = "-1"
        '
        'IMG_CheckOn
        '
        Me.IMG_CheckOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_CheckOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_CheckOn.Image = CType(resources.GetObject("IMG_CheckOn.Image"), System.Drawing.Image)
        Me.IMG_CheckOn.Location = New System.Drawing.Point(339, 73)
        Me.IMG_CheckOn.Name = "IMG_CheckOn"
        Me.IMG_CheckOn.Size = New System.Drawing.Size(17, 16)
        Me.IMG_CheckOn.TabIndex = 23
        Me.IMG_CheckOn.TabStop = False
        Me.IMG_CheckOn.Visible = False
        '
        'IMG_CheckOff
        '
        Me.IMG_CheckOff.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_CheckOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_CheckOff.Image = CType(resources.GetObject("IMG_CheckOff.Image"), System.Drawing.Image)
        Me.IMG_CheckOff.Location = New System.Drawing.Point(313, 73)
        Me.IMG_CheckOff.Name = "IMG_CheckOff"
        Me.IMG_CheckOff.Size = New System.Drawing.Size(17, 16)
        Me.IMG_CheckOff.TabIndex = 24
        Me.IMG_CheckOff.TabStop = False
        Me.IMG_CheckOff.Visible = False
        '
        'IMG_Check_GSCSettings
        '
        Me.IMG_Check_GSCSettings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_GSCSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_GSCSettings.Image = CType(resources.GetObject("IMG_Check_GSCSettings.Image"), System.Drawing.Image)
        Me.IMG_Check_GSCSettings.Location = New System.Drawing.Point(12, 58)
        Me.IMG_Check_GSCSettings.Name = "IMG_Check_GSCSettings"
        Me.IMG_Check_GSCSettings.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_GSCSettings.TabIndex = 25
        Me.IMG_Check_GSCSettings.TabStop = False
        Me.IMG_Check_GSCSettings.Tag = "0"
        '
        'IMG_Check_SolutionControl
        '
        Me.IMG_Check_SolutionControl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_SolutionControl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_SolutionControl.Image = CType(resources.GetObject("IMG_Check_SolutionControl.Image"), System.Drawing.Image)
        Me.IMG_Check_SolutionControl.Location = New System.Drawing.Point(12, 36)
        Me.IMG_Check_SolutionControl.Name = "IMG_Check_SolutionControl"
        Me.IMG_Check_SolutionControl.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_SolutionControl.TabIndex = 26
        Me.IMG_Check_SolutionControl.TabStop = False
        Me.IMG_Check_SolutionControl.Tag = "-1"
        '
        'IMG_Check_SysProperties
        '
        Me.IMG_Check_SysProperties.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_SysProperties.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_SysProperties.Image = CType(resources.GetObject("IMG_Check_SysProperties.Image"), System.Drawing.Image)
        Me.IMG_Check_SysProperties.Location = New System.Drawing.Point(12, 81)
        Me.IMG_Check_SysProperties.Name = "IMG_Check_SysProperties"
        Me.IMG_Check_SysProperties.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_SysProperties.TabIndex = 27
        Me.IMG_Check_SysProperties.TabStop = False
        Me.IMG_Check_SysProperties.Tag = "0"
        '
        'IMG_Check_PipesAndJct
        '
        Me.IMG_Check_PipesAndJct.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Check_PipesAndJct.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IMG_Check_PipesAndJct.Image = CType(resources.GetObject("IMG_Check_PipesAndJct.Image"), System.Drawing.Image)
        Me.IMG_Check_PipesAndJct.Location = New System.Drawing.Point(12, 125)
        Me.IMG_Check_PipesAndJct.Name = "IMG_Check_PipesAndJct"
        Me.IMG_Check_PipesAndJct.Size = New System.Drawing.Size(17, 16)
        Me.IMG_Check_PipesAndJct.TabIndex = 28
        Me.IMG_Check_PipesAndJct.TabStop = False
        Me.IMG_Check_PipesAndJct.Tag = "0"
        '
        'LBL_Check_GSCSettings
        '
        Me.LBL_Check_GSCSettings.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_GSCSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_GSCSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_GSCSettings.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_GSCSettings.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_GSCSettings.Location = New System.Drawing.Point(35, 61)
        Me.LBL_Check_GSCSettings.Name = "LBL_Check_GSCSettings"
        Me.LBL_Check_GSCSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_GSCSettings.Size = New System.Drawing.Size(190, 19)
        Me.LBL_Check_GSCSettings.TabIndex = 4
        Me.LBL_Check_GSCSettings.TabStop = True
        Me.LBL_Check_GSCSettings.Text = "Specify &Goal Seek && Control"
        '
        'LBL_Check_SolutionControl
        '
        Me.LBL_Check_SolutionControl.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_SolutionControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_SolutionControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_SolutionControl.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_SolutionControl.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_SolutionControl.Location = New System.Drawing.Point(35, 39)
        Me.LBL_Check_SolutionControl.Name = "LBL_Check_SolutionControl"
        Me.LBL_Check_SolutionControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_SolutionControl.Size = New System.Drawing.Size(224, 19)
        Me.LBL_Check_SolutionControl.TabIndex = 2
        Me.LBL_Check_SolutionControl.TabStop = True
        Me.LBL_Check_SolutionControl.Text = "&Specify Solution Control"
        '
        'LBL_Check_SysProperties
        '
        Me.LBL_Check_SysProperties.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_SysProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_SysProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_SysProperties.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_SysProperties.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_SysProperties.Location = New System.Drawing.Point(35, 84)
        Me.LBL_Check_SysProperties.Name = "LBL_Check_SysProperties"
        Me.LBL_Check_SysProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_SysProperties.Size = New System.Drawing.Size(218, 19)
        Me.LBL_Check_SysProperties.TabIndex = 6
        Me.LBL_Check_SysProperties.TabStop = True
        Me.LBL_Check_SysProperties.Text = "S&pecify System Properties"
        '
        'LBL_Check_PipesAndJct
        '
        Me.LBL_Check_PipesAndJct.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Check_PipesAndJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Check_PipesAndJct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_PipesAndJct.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LBL_Check_PipesAndJct.LinkColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Check_PipesAndJct.Location = New System.Drawing.Point(35, 128)
        Me.LBL_Check_PipesAndJct.Name = "LBL_Check_PipesAndJct"
        Me.LBL_Check_PipesAndJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Check_PipesAndJct.Size = New System.Drawing.Size(234, 19)
        Me.LBL_Check_PipesAndJct.TabIndex = 10
        Me.LBL_Check_PipesAndJct.TabStop = True
        Me.LBL_Check_PipesAndJct.Text = "&Define All Pipes and Junctions"
        '
        'CheckListUserControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BTN_Open_SectionPipes)
        Me.Controls.Add(Me.BTN_Open_CostSettings)
        Me.Controls.Add(Me.BTN_Open_TransientControl)
        Me.Controls.Add(Me.BTN_Open_PipesAndJct)
        Me.Controls.Add(Me.BTN_Open_SysProperties)
        Me.Controls.Add(Me.BTN_Open_GSCSettings)
        Me.Controls.Add(Me.BTN_Open_SolutionControl)
        Me.Controls.Add(Me.BTN_Open_OptControl)
        Me.Controls.Add(Me.IMG_Check_SectionPipes)
        Me.Controls.Add(Me.LBL_Check_SectionPipes)
        Me.Controls.Add(Me.IMG_CheckDisabled)
        Me.Controls.Add(Me.LBL_Check_CostSettings)
        Me.Controls.Add(Me.IMG_Check_CostSettings)
        Me.Controls.Add(Me.LBL_Check_TransientControl)
        Me.Controls.Add(Me.IMG_Check_TransientControl)
        Me.Controls.Add(Me.LBL_Check_OptControl)
        Me.Controls.Add(Me.IMG_Check_OptControl)
        Me.Controls.Add(Me.IMG_CheckOn)
        Me.Controls.Add(Me.IMG_CheckOff)
        Me.Controls.Add(Me.IMG_Check_GSCSettings)
        Me.Controls.Add(Me.IMG_Check_SolutionControl)
        Me.Controls.Add(Me.IMG_Check_SysProperties)
        Me.Controls.Add(Me.IMG_Check_PipesAndJct)
        Me.Controls.Add(Me.LBL_Check_GSCSettings)
        Me.Controls.Add(Me.LBL_Check_SolutionControl)
        Me.Controls.Add(Me.LBL_Check_SysProperties)
        Me.Controls.Add(Me.LBL_Check_PipesAndJct)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Name = "CheckListUserControl"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(359, 229)
        CType(Me.IMG_Check_SectionPipes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_CheckDisabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_CostSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_TransientControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_OptControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_CheckOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_CheckOff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_GSCSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_SolutionControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_SysProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Check_PipesAndJct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
