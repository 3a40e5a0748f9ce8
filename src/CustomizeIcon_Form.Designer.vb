<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomizeIcon_Form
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomizeIcon_Form))
        Me.cm_Button = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.pnlOK = New CodeBase.AFTPanel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tb_UserDefaults = New System.Windows.Forms.ToolStripButton()
        Me.tb_AppDefaults = New System.Windows.Forms.ToolStripButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlColorsCustom = New CodeBase.AFTPanel()
        Me.pnlCustomColorsHide = New System.Windows.Forms.Panel()
        Me.tbColor = New Northwoods.Go.Draw.GoColorControl()
        Me.pnlColors = New CodeBase.AFTPanel()
        Me.ts_Colors = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tbc1 = New System.Windows.Forms.ToolStripButton()
        Me.tbc2 = New System.Windows.Forms.ToolStripButton()
        Me.tbc3 = New System.Windows.Forms.ToolStripButton()
        Me.tbc4 = New System.Windows.Forms.ToolStripButton()
        Me.tbc5 = New System.Windows.Forms.ToolStripButton()
        Me.tbc6 = New System.Windows.Forms.ToolStripButton()
        Me.tbc7 = New System.Windows.Forms.ToolStripButton()
        Me.tbc8 = New System.Windows.Forms.ToolStripButton()
        Me.tbColorPick = New System.Windows.Forms.ToolStripButton()
        Me.pnlCustom = New CodeBase.AFTPanel()
        Me.ts_Custom = New System.Windows.Forms.ToolStrip()
        Me.tb_Rotate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbCustomIcon = New System.Windows.Forms.ToolStripButton()
        Me.tbCustomIconDelete = New System.Windows.Forms.ToolStripButton()
        Me.pnlIcons = New CodeBase.AFTPanel()
        Me.ts_Icons = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.pnlTop = New CodeBase.AFTPanel()
        Me.SvgImageBox1 = New DevExpress.XtraEditors.SvgImageBox()
        Me.lblJunctionHeader = New System.Windows.Forms.Label()
        Me.cm_Button.SuspendLayout()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOK.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlColorsCustom.SuspendLayout()
        Me.pnlCustomColorsHide.SuspendLayout()
        Me.pnlColors.SuspendLayout()
        Me.ts_Colors.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        Me.ts_Custom.SuspendLayout()
        Me.pnlIcons.SuspendLayout()
        Me.ts_Icons.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.SvgImageBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cm_Button
        '
        Me.cm_Button.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mDelete})
        Me.cm_Button.Name = "cm_Button"
        Me.cm_Button.Size = New System.Drawing.Size(108, 26)
        '
        'mDelete
        '
        Me.mDelete.Name = "mDelete"
        Me.mDelete.Size = New System.Drawing.Size(107, 22)
        Me.mDelete.Text = "Delete"
        '
        'pnlOK
        '
        Me.pnlOK.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlOK.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlOK.BorderShowBottom = False
        Me.pnlOK.BorderShowLeft = False
        Me.pnlOK.BorderShowRight = False
        Me.pnlOK.Caption = ""
        Me.pnlOK.Controls.Add(Me.ToolStrip1)
        Me.pnlOK.Controls.Add(Me.btnClose)
        Me.pnlOK.Controls.Add(Me.btnCancel)
        Me.pnlOK.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOK.GradientAngle = 90.0!
        Me.pnlOK.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlOK.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlOK.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlOK.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlOK.Location = New System.Drawing.Point(0, 387)
        Me.pnlOK.Name = "pnlOK"
        Me.pnlOK.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.pnlOK.Size = New System.Drawing.Size(312, 70)
        Me.pnlOK.TabIndex = 3
        Me.pnlOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_UserDefaults, Me.tb_AppDefaults})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(9, 8)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(80, 54)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tb_UserDefaults
        '
        Me.tb_UserDefaults.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_UserDefaults.Image = CType(resources.GetObject("tb_UserDefaults.Image"), System.Drawing.Image)
        Me.tb_UserDefaults.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_UserDefaults.Name = "tb_UserDefaults"
        Me.tb_UserDefaults.Padding = New System.Windows.Forms.Padding(2)
        Me.tb_UserDefaults.Size = New System.Drawing.Size(78, 23)
        Me.tb_UserDefaults.Text = "User Default"
        '
        'tb_AppDefaults
        '
        Me.tb_AppDefaults.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_AppDefaults.Image = CType(resources.GetObject("tb_AppDefaults.Image"), System.Drawing.Image)
        Me.tb_AppDefaults.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_AppDefaults.Name = "tb_AppDefaults"
        Me.tb_AppDefaults.Padding = New System.Windows.Forms.Padding(2)
        Me.tb_AppDefaults.Size = New System.Drawing.Size(78, 23)
        Me.tb_AppDefaults.Text = "App Default"
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnClose.Image = My.Resources.Resources.aft16_check
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(144, 21)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "OK"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnCancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(225, 21)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "     Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlColorsCustom
        '
        Me.pnlColorsCustom.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlColorsCustom.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlColorsCustom.BorderShowBottom = False
        Me.pnlColorsCustom.BorderShowLeft = False
        Me.pnlColorsCustom.BorderShowRight = False
        Me.pnlColorsCustom.Caption = ""
        Me.pnlColorsCustom.Controls.Add(Me.pnlCustomColorsHide)
        Me.pnlColorsCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlColorsCustom.GradientAngle = 90.0!
        Me.pnlColorsCustom.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlColorsCustom.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlColorsCustom.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlColorsCustom.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlColorsCustom.Location = New System.Drawing.Point(0, 167)
        Me.pnlColorsCustom.Name = "pnlColorsCustom"
        Me.pnlColorsCustom.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.pnlColorsCustom.Size = New System.Drawing.Size(312, 220)
        Me.pnlColorsCustom.TabIndex = 2
        Me.pnlColorsCustom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCustomColorsHide
        '
        Me.pnlCustomColorsHide.Controls.Add(Me.tbColor)
        Me.pnlCustomColorsHide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCustomColorsHide.Location = New System.Drawing.Point(0, 2)
        Me.pnlCustomColorsHide.Name = "pnlCustomColorsHide"
        Me.pnlCustomColorsHide.Size = New System.Drawing.Size(312, 218)
        Me.pnlCustomColorsHide.TabIndex = 3
        '
        'tbColor
        '
        Me.tbColor.Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.tbColor.Location = New System.Drawing.Point(1, -30)
        Me.tbColor.Name = "tbColor"
        Me.tbColor.OldColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.tbColor.PropertyChoice = Northwoods.Go.Draw.GoPropertyModifierChoice.ReadShared
        Me.tbColor.PropertyPart = Northwoods.Go.Draw.GoPropertyModifierPart.Draw
        Me.tbColor.Size = New System.Drawing.Size(314, 258)
        Me.tbColor.SolidOnly = True
        Me.tbColor.TabIndex = 0
        Me.tbColor.View = Nothing
        '
        'pnlColors
        '
        Me.pnlColors.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlColors.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlColors.BorderShowBottom = False
        Me.pnlColors.BorderShowLeft = False
        Me.pnlColors.BorderShowRight = False
        Me.pnlColors.BorderShowTop = False
        Me.pnlColors.Caption = ""
        Me.pnlColors.Controls.Add(Me.ts_Colors)
        Me.pnlColors.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlColors.GradientAngle = 90.0!
        Me.pnlColors.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlColors.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlColors.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlColors.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlColors.Location = New System.Drawing.Point(0, 140)
        Me.pnlColors.Name = "pnlColors"
        Me.pnlColors.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.pnlColors.Size = New System.Drawing.Size(312, 27)
        Me.pnlColors.TabIndex = 24
        Me.pnlColors.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ts_Colors
        '
        Me.ts_Colors.Dock = System.Windows.Forms.DockStyle.None
        Me.ts_Colors.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_Colors.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tbc1, Me.tbc2, Me.tbc3, Me.tbc4, Me.tbc5, Me.tbc6, Me.tbc7, Me.tbc8, Me.tbColorPick})
        Me.ts_Colors.Location = New System.Drawing.Point(0, 1)
        Me.ts_Colors.Name = "ts_Colors"
        Me.ts_Colors.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ts_Colors.Size = New System.Drawing.Size(285, 25)
        Me.ts_Colors.TabIndex = 1
        Me.ts_Colors.Text = "ts_Colors"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(75, 22)
        Me.ToolStripLabel1.Text = "      Fill Color:"
        '
        'tbc1
        '
        Me.tbc1.BackColor = System.Drawing.Color.Red
        Me.tbc1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc1.Name = "tbc1"
        Me.tbc1.Size = New System.Drawing.Size(23, 22)
        Me.tbc1.ToolTipText = "Red"
        '
        'tbc2
        '
        Me.tbc2.BackColor = System.Drawing.Color.Green
        Me.tbc2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc2.Name = "tbc2"
        Me.tbc2.Size = New System.Drawing.Size(23, 22)
        Me.tbc2.ToolTipText = "Green"
        '
        'tbc3
        '
        Me.tbc3.BackColor = System.Drawing.Color.DarkBlue
        Me.tbc3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc3.Name = "tbc3"
        Me.tbc3.Size = New System.Drawing.Size(23, 22)
        Me.tbc3.Text = "ToolStripButton5"
        Me.tbc3.ToolTipText = "Dark Blue"
        '
        'tbc4
        '
        Me.tbc4.BackColor = System.Drawing.Color.Yellow
        Me.tbc4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc4.Name = "tbc4"
        Me.tbc4.Size = New System.Drawing.Size(23, 22)
        Me.tbc4.Text = "ToolStripButton42"
        Me.tbc4.ToolTipText = "Yellow"
        '
        'tbc5
        '
        Me.tbc5.BackColor = System.Drawing.Color.NavajoWhite
        Me.tbc5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc5.Name = "tbc5"
        Me.tbc5.Size = New System.Drawing.Size(23, 22)
        Me.tbc5.Text = "ToolStripButton5"
        Me.tbc5.ToolTipText = "Beige"
        '
        'tbc6
        '
        Me.tbc6.BackColor = System.Drawing.Color.Peru
        Me.tbc6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc6.Name = "tbc6"
        Me.tbc6.Size = New System.Drawing.Size(23, 22)
        Me.tbc6.Text = "ToolStripButton40"
        Me.tbc6.ToolTipText = "Brown"
        '
        'tbc7
        '
        Me.tbc7.BackColor = System.Drawing.Color.Gainsboro
        Me.tbc7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc7.Name = "tbc7"
        Me.tbc7.Size = New System.Drawing.Size(23, 22)
        Me.tbc7.Text = "ToolStripButton41"
        Me.tbc7.ToolTipText = "Light Gray"
        '
        'tbc8
        '
        Me.tbc8.BackColor = System.Drawing.Color.Cyan
        Me.tbc8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbc8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbc8.Name = "tbc8"
        Me.tbc8.Size = New System.Drawing.Size(23, 22)
        Me.tbc8.Text = "ToolStripButton43"
        Me.tbc8.ToolTipText = "Cyan"
        '
        'tbColorPick
        '
        Me.tbColorPick.Checked = True
        Me.tbColorPick.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbColorPick.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbColorPick.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbColorPick.Image = CType(resources.GetObject("tbColorPick.Image"), System.Drawing.Image)
        Me.tbColorPick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbColorPick.Name = "tbColorPick"
        Me.tbColorPick.Size = New System.Drawing.Size(23, 22)
        Me.tbColorPick.Text = "+"
        Me.tbColorPick.ToolTipText = "More Colors"
        '
        'pnlCustom
        '
        Me.pnlCustom.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlCustom.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlCustom.BorderShowBottom = False
        Me.pnlCustom.BorderShowLeft = False
        Me.pnlCustom.BorderShowRight = False
        Me.pnlCustom.BorderShowTop = False
        Me.pnlCustom.Caption = ""
        Me.pnlCustom.Controls.Add(Me.ts_Custom)
        Me.pnlCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCustom.GradientAngle = 90.0!
        Me.pnlCustom.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlCustom.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlCustom.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlCustom.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlCustom.Location = New System.Drawing.Point(0, 113)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.pnlCustom.Size = New System.Drawing.Size(312, 27)
        Me.pnlCustom.TabIndex = 23
        Me.pnlCustom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ts_Custom
        '
        Me.ts_Custom.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_Custom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_Rotate, Me.ToolStripSeparator1, Me.tbCustomIcon, Me.tbCustomIconDelete})
        Me.ts_Custom.Location = New System.Drawing.Point(0, 2)
        Me.ts_Custom.Name = "ts_Custom"
        Me.ts_Custom.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ts_Custom.Size = New System.Drawing.Size(312, 25)
        Me.ts_Custom.TabIndex = 20
        Me.ts_Custom.Text = "ToolStrip4"
        '
        'tb_Rotate
        '
        Me.tb_Rotate.Image = My.Resources.Resources.aft16_object_rotate_right
        Me.tb_Rotate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tb_Rotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_Rotate.Name = "tb_Rotate"
        Me.tb_Rotate.Size = New System.Drawing.Size(92, 22)
        Me.tb_Rotate.Text = "Rotate Icons"
        Me.tb_Rotate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbCustomIcon
        '
        Me.tbCustomIcon.Image = My.Resources.Resources.aft16_plusgreensmall
        Me.tbCustomIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCustomIcon.Name = "tbCustomIcon"
        Me.tbCustomIcon.Size = New System.Drawing.Size(94, 22)
        Me.tbCustomIcon.Text = "Add Image..."
        Me.tbCustomIcon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbCustomIconDelete
        '
        Me.tbCustomIconDelete.Image = My.Resources.Resources.aft16_Delete
        Me.tbCustomIconDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCustomIconDelete.Name = "tbCustomIconDelete"
        Me.tbCustomIconDelete.Size = New System.Drawing.Size(96, 22)
        Me.tbCustomIconDelete.Text = "Delete Image"
        '
        'pnlIcons
        '
        Me.pnlIcons.AutoScroll = True
        Me.pnlIcons.BackColor = System.Drawing.SystemColors.Control
        Me.pnlIcons.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlIcons.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlIcons.BorderShowBottom = False
        Me.pnlIcons.BorderShowLeft = False
        Me.pnlIcons.BorderShowRight = False
        Me.pnlIcons.BorderShowTop = False
        Me.pnlIcons.Caption = ""
        Me.pnlIcons.Controls.Add(Me.ts_Icons)
        Me.pnlIcons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIcons.GradientAngle = 90.0!
        Me.pnlIcons.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlIcons.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlIcons.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlIcons.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlIcons.Location = New System.Drawing.Point(0, 37)
        Me.pnlIcons.Name = "pnlIcons"
        Me.pnlIcons.Size = New System.Drawing.Size(312, 76)
        Me.pnlIcons.TabIndex = 22
        Me.pnlIcons.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ts_Icons
        '
        Me.ts_Icons.BackColor = System.Drawing.Color.Gainsboro
        Me.ts_Icons.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_Icons.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ts_Icons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton18, Me.ToolStripButton17, Me.ToolStripButton16, Me.ToolStripButton15, Me.ToolStripButton14, Me.ToolStripButton13, Me.ToolStripButton12, Me.ToolStripButton11, Me.ToolStripButton10, Me.ToolStripButton9, Me.ToolStripButton8, Me.ToolStripButton7, Me.ToolStripButton6, Me.ToolStripButton5, Me.ToolStripButton4, Me.ToolStripButton3, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton19, Me.ToolStripButton20, Me.ToolStripButton21, Me.ToolStripButton22, Me.ToolStripButton23})
        Me.ts_Icons.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ts_Icons.Location = New System.Drawing.Point(0, 0)
        Me.ts_Icons.Name = "ts_Icons"
        Me.ts_Icons.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ts_Icons.Size = New System.Drawing.Size(295, 117)
        Me.ts_Icons.TabIndex = 0
        Me.ts_Icons.Text = "ToolStrip1"
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton18.Image = CType(resources.GetObject("ToolStripButton18.Image"), System.Drawing.Image)
        Me.ToolStripButton18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton18.Text = "ToolStripButton1"
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton17.Text = "ToolStripButton1"
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton16.Text = "ToolStripButton1"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton15.Text = "ToolStripButton1"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton14.Text = "ToolStripButton1"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton13.Text = "ToolStripButton1"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton12.Text = "ToolStripButton1"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton11.Text = "ToolStripButton1"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton10.Text = "ToolStripButton1"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton9.Text = "ToolStripButton1"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton8.Text = "ToolStripButton1"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton7.Text = "ToolStripButton1"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton6.Text = "ToolStripButton1"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton5.Text = "ToolStripButton1"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "ToolStripButton1"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton3.Text = "ToolStripButton1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton19.Image = CType(resources.GetObject("ToolStripButton19.Image"), System.Drawing.Image)
        Me.ToolStripButton19.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton19.Name = "ToolStripButton19"
        Me.ToolStripButton19.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton19.Text = "ToolStripButton19"
        '
        'ToolStripButton20
        '
        Me.ToolStripButton20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton20.Image = CType(resources.GetObject("ToolStripButton20.Image"), System.Drawing.Image)
        Me.ToolStripButton20.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton20.Name = "ToolStripButton20"
        Me.ToolStripButton20.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton20.Text = "ToolStripButton20"
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton21.Image = CType(resources.GetObject("ToolStripButton21.Image"), System.Drawing.Image)
        Me.ToolStripButton21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton21.Text = "ToolStripButton21"
        '
        'ToolStripButton22
        '
        Me.ToolStripButton22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton22.Image = CType(resources.GetObject("ToolStripButton22.Image"), System.Drawing.Image)
        Me.ToolStripButton22.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton22.Name = "ToolStripButton22"
        Me.ToolStripButton22.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton22.Text = "ToolStripButton22"
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton23.Image = CType(resources.GetObject("ToolStripButton23.Image"), System.Drawing.Image)
        Me.ToolStripButton23.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton23.Text = "ToolStripButton23"
        '
        'pnlTop
        '
        Me.pnlTop.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlTop.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderShowLeft = False
        Me.pnlTop.BorderShowRight = False
        Me.pnlTop.BorderShowTop = False
        Me.pnlTop.Caption = ""
        Me.pnlTop.Controls.Add(Me.SvgImageBox1)
        Me.pnlTop.Controls.Add(Me.lblJunctionHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.GradientAngle = 90.0!
        Me.pnlTop.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlTop.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlTop.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlTop.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(312, 37)
        Me.pnlTop.TabIndex = 22
        Me.pnlTop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SvgImageBox1
        '
        Me.SvgImageBox1.Location = New System.Drawing.Point(9, 10)
        Me.SvgImageBox1.Name = "SvgImageBox1"
        Me.SvgImageBox1.Size = New System.Drawing.Size(16, 16)
        Me.SvgImageBox1.SizeMode = DevExpress.XtraEditors.SvgImageSizeMode.Zoom
        Me.SvgImageBox1.SvgImage = CType(resources.GetObject("SvgImageBox1.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.SvgImageBox1.TabIndex = 1
        Me.SvgImageBox1.Text = "SvgImageBox1"
        '
        'lblJunctionHeader
        '
        Me.lblJunctionHeader.AutoSize = True
        Me.lblJunctionHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJunctionHeader.Location = New System.Drawing.Point(32, 10)
        Me.lblJunctionHeader.Name = "lblJunctionHeader"
        Me.lblJunctionHeader.Size = New System.Drawing.Size(98, 16)
        Me.lblJunctionHeader.TabIndex = 0
        Me.lblJunctionHeader.Text = "Customize Icon"
        '
        'CustomizeIcon_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(312, 456)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlOK)
        Me.Controls.Add(Me.pnlColorsCustom)
        Me.Controls.Add(Me.pnlColors)
        Me.Controls.Add(Me.pnlCustom)
        Me.Controls.Add(Me.pnlIcons)
        Me.Controls.Add(Me.pnlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(79, 147)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomizeIcon_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Icon"
        Me.cm_Button.ResumeLayout(False)
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOK.ResumeLayout(False)
        Me.pnlOK.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlColorsCustom.ResumeLayout(False)
        Me.pnlCustomColorsHide.ResumeLayout(False)
        Me.pnlColors.ResumeLayout(False)
        Me.pnlColors.PerformLayout()
        Me.ts_Colors.ResumeLayout(False)
        Me.ts_Colors.PerformLayout()
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        Me.ts_Custom.ResumeLayout(False)
        Me.ts_Custom.PerformLayout()
        Me.pnlIcons.ResumeLayout(False)
        Me.pnlIcons.PerformLayout()
        Me.ts_Icons.ResumeLayout(False)
        Me.ts_Icons.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        CType(Me.SvgImageBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ts_Icons As System.Windows.Forms.ToolStrip
    Friend WithEvents ts_Colors As System.Windows.Forms.ToolStrip
    Friend WithEvents tbc7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbc6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbColor As Northwoods.Go.Draw.GoColorControl
    Friend WithEvents tbColorPick As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlOK As CodeBase.AFTPanel
    Friend WithEvents cm_Button As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents ts_Custom As System.Windows.Forms.ToolStrip
    Friend WithEvents tb_Rotate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCustomIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents pnlTop As AFTPanel
    Friend WithEvents lblJunctionHeader As Label
    Friend WithEvents pnlIcons As AFTPanel
    Friend WithEvents pnlCustom As AFTPanel
    Friend WithEvents pnlColors As AFTPanel
    Friend WithEvents pnlColorsCustom As AFTPanel
    Friend WithEvents pnlCustomColorsHide As Panel
    Friend WithEvents SvgImageBox1 As DevExpress.XtraEditors.SvgImageBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbCustomIconDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tb_UserDefaults As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_AppDefaults As System.Windows.Forms.ToolStripButton
#End Region
End Class
