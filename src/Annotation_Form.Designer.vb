<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Annotation_Form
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
    Public WithEvents CHK_ShowText As System.Windows.Forms.CheckBox
    Public WithEvents TAB_Text As RENVEVIATabPage
    Public WithEvents CHK_ShowTextBox As System.Windows.Forms.CheckBox
    Public WithEvents CMB_BorderStyle As RENVEVIAComboBox
    Public WithEvents CMB_Shape As RENVEVIAComboBox
    Public WithEvents BTN_SelectColor_Fill As System.Windows.Forms.Button
    Public WithEvents BTN_SelectColor_Border As System.Windows.Forms.Button
    Public WithEvents LBL_Radius As System.Windows.Forms.Label
    Public WithEvents LBL_BorderThick As System.Windows.Forms.Label
    Public WithEvents LBL_BorderStyle As System.Windows.Forms.Label
    Public WithEvents LBL_Shape As System.Windows.Forms.Label
    Public WithEvents CHK_ShowLine As System.Windows.Forms.CheckBox
    Public WithEvents CHK_StartArrow As System.Windows.Forms.CheckBox
    Public WithEvents CHK_EndArrow As System.Windows.Forms.CheckBox
    Public WithEvents BTN_SelectColor_Line As System.Windows.Forms.Button
    Public WithEvents CMB_LineStyle As RENVEVIAComboBox
    Public WithEvents LBL_ArrowSize As System.Windows.Forms.Label
    Public WithEvents LBL_LineColor As System.Windows.Forms.Label
    Public WithEvents LBL_LineStyle As System.Windows.Forms.Label
    Public WithEvents LBL_LineThickness As System.Windows.Forms.Label
    Public WithEvents FRM_Line As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_LinesArrows As RENVEVIATabPage
    Public WithEvents CMB_AnchorPipe As RENVEVIAComboBox
    Public WithEvents CMB_AnchorJct As RENVEVIAComboBox
    Public WithEvents OPT_AnchorTo_Workspace As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AnchorTo_Pipe As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AnchorTo_Junction As System.Windows.Forms.RadioButton
    Public WithEvents TAB_Anchors As RENVEVIATabPage
    Public WithEvents BTN_SelectAll As System.Windows.Forms.Button
    Public WithEvents BTN_None As System.Windows.Forms.Button
    Public WithEvents OPT_ShowOnlyIn_These As System.Windows.Forms.RadioButton
    Public WithEvents CHK_ShowOnVR As System.Windows.Forms.CheckBox
    Public WithEvents OPT_ShowOnlyIn_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ShowOnlyIn_Current As System.Windows.Forms.RadioButton
    Public WithEvents LST_ShowInScenario As RENVEVIACheckedListBox
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Public WithEvents TAB_ScenarioOptions As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents CMD_UseDefault As System.Windows.Forms.Button
    Public WithEvents CMD_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
   
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Annotation_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TAB_Specs = New RENVEVIATab
        Me.TAB_Text = New RENVEVIATabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbl_name = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.pnlText = New System.Windows.Forms.GroupBox
        Me.txtLabel = New System.Windows.Forms.TextBox
        Me.chkAlign = New AFTContentAlign
        Me.Label3 = New System.Windows.Forms.Label
        Me.CHK_ShowText = New System.Windows.Forms.CheckBox
        Me.BTN_SelectColor_Text = New System.Windows.Forms.Button
        Me.BTN_Fonts = New System.Windows.Forms.Button
        Me.CHK_ShowTextBox = New System.Windows.Forms.CheckBox
        Me.pnlBorder = New System.Windows.Forms.GroupBox
        Me.lblRad = New System.Windows.Forms.Label
        Me.tbRad = New System.Windows.Forms.TrackBar
        Me.lblWidth = New System.Windows.Forms.Label
        Me.tbWidth = New System.Windows.Forms.TrackBar
        Me.BTN_SelectColor_Border = New System.Windows.Forms.Button
        Me.BTN_SelectColor_Fill = New System.Windows.Forms.Button
        Me.CMB_BorderStyle = New RENVEVIAComboBox
        Me.LBL_Radius = New System.Windows.Forms.Label
        Me.LBL_BorderStyle = New System.Windows.Forms.Label
        Me.CMB_Shape = New RENVEVIAComboBox
        Me.LBL_BorderThick = New System.Windows.Forms.Label
        Me.LBL_Shape = New System.Windows.Forms.Label
        Me.TAB_LinesArrows = New RENVEVIATabPage
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel
        Me.groupbox2 = New System.Windows.Forms.GroupBox
        Me.chkAspect = New System.Windows.Forms.CheckBox
        Me.chkStretch = New System.Windows.Forms.CheckBox
        Me.cmd_ImgPath = New System.Windows.Forms.Button
        Me.txt_ImagePath = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CHK_ShowLine = New System.Windows.Forms.CheckBox
        Me.FRM_Line = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkStartPoint = New AFTContentAlign
        Me.lblArrowSize = New System.Windows.Forms.Label
        Me.lblLineWidth = New System.Windows.Forms.Label
        Me.tbArrowsize = New System.Windows.Forms.TrackBar
        Me.tbLineThick = New System.Windows.Forms.TrackBar
        Me.CHK_StartArrow = New System.Windows.Forms.CheckBox
        Me.CHK_EndArrow = New System.Windows.Forms.CheckBox
        Me.BTN_SelectColor_Line = New System.Windows.Forms.Button
        Me.CMB_LineStyle = New RENVEVIAComboBox
        Me.LBL_ArrowSize = New System.Windows.Forms.Label
        Me.LBL_LineColor = New System.Windows.Forms.Label
        Me.LBL_LineStyle = New System.Windows.Forms.Label
        Me.LBL_LineThickness = New System.Windows.Forms.Label
        Me.TAB_Anchors = New RENVEVIATabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chk_AllowSelect = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rbOrderTop = New System.Windows.Forms.RadioButton
        Me.rbOrderBottom = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me._FRM_TabFolder_3 = New System.Windows.Forms.GroupBox
        Me.CMB_AnchorPipe = New RENVEVIAComboBox
        Me.OPT_AnchorTo_Workspace = New System.Windows.Forms.RadioButton
        Me.CMB_AnchorJct = New RENVEVIAComboBox
        Me.OPT_AnchorTo_Junction = New System.Windows.Forms.RadioButton
        Me.OPT_AnchorTo_Pipe = New System.Windows.Forms.RadioButton
        Me.TAB_ScenarioOptions = New RENVEVIATabPage
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel
        Me.BTN_SelectAll = New System.Windows.Forms.Button
        Me.BTN_None = New System.Windows.Forms.Button
        Me.OPT_ShowOnlyIn_These = New System.Windows.Forms.RadioButton
        Me.CHK_ShowOnVR = New System.Windows.Forms.CheckBox
        Me.OPT_ShowOnlyIn_All = New System.Windows.Forms.RadioButton
        Me.OPT_ShowOnlyIn_Current = New System.Windows.Forms.RadioButton
        Me.LST_ShowInScenario = New RENVEVIACheckedListBox
        Me.groupbox1 = New System.Windows.Forms.GroupBox
        Me.DiagramAn = New AFTDiagram()
        Me.Label2 = New System.Windows.Forms.Label
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.CMD_UseDefault = New System.Windows.Forms.Button
        Me.CMD_SetAsDefault = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.groupbox4 = New System.Windows.Forms.GroupBox
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Specs.SuspendLayout()
        Me.TAB_Text.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlText.SuspendLayout()
        Me.pnlBorder.SuspendLayout()
        CType(Me.tbRad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_LinesArrows.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.groupbox2.SuspendLayout()
        Me.FRM_Line.SuspendLayout()
        CType(Me.tbArrowsize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLineThick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Anchors.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.TAB_ScenarioOptions.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.groupbox1.SuspendLayout()
        Me.groupbox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TAB_Specs
        '
        Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Specs.AppearancePage.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Specs.AppearancePage.PageClient.Options.UseBackColor = True
        Me.TAB_Specs.Controls.Add(Me.TAB_Text)
        Me.TAB_Specs.Controls.Add(Me.TAB_LinesArrows)
        Me.TAB_Specs.Controls.Add(Me.TAB_Anchors)
        Me.TAB_Specs.Controls.Add(Me.TAB_ScenarioOptions)
        Me.TAB_Specs.ImageList = Nothing
        Me.TAB_Specs.Location = New System.Drawing.Point(15, 9)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.SelectedIndex = 1
        Me.TAB_Specs.SelectedTab = Me.TAB_LinesArrows
        Me.TAB_Specs.SelectedTabPage = Me.TAB_Text
        Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Specs.ShowTabs = True
        Me.TAB_Specs.Size = New System.Drawing.Size(397, 316)
        Me.TAB_Specs.TabIndex = 0
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Text, Me.TAB_LinesArrows, Me.TAB_Anchors, Me.TAB_ScenarioOptions})
        Me.TAB_Specs.TabsSpacing = 0
        '
        'TAB_Text
        '
        Me.TAB_Text.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Text.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Text.Controls.Add(Me.Panel1)
        Me.TAB_Text.Name = "TAB_Text"
        Me.TAB_Text.Size = New System.Drawing.Size(395, 291)
        Me.TAB_Text.TabVisible = True
        Me.TAB_Text.Text = "Te&xt/Border/Fill"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.lbl_name)
        Me.Panel1.Controls.Add(Me.txt_Name)
        Me.Panel1.Controls.Add(Me.pnlText)
        Me.Panel1.Controls.Add(Me.CHK_ShowTextBox)
        Me.Panel1.Controls.Add(Me.pnlBorder)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(8)
        Me.Panel1.Size = New System.Drawing.Size(395, 291)
        Me.Panel1.TabIndex = 3
        '
        'lbl_name
        '
        Me.lbl_name.BackColor = System.Drawing.SystemColors.Control
        Me.lbl_name.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_name.Location = New System.Drawing.Point(17, 10)
        Me.lbl_name.Name = "lbl_name"
        Me.lbl_name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_name.Size = New System.Drawing.Size(39, 17)
        Me.lbl_name.TabIndex = 6
        Me.lbl_name.Text = "Name:"
        Me.lbl_name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(62, 9)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(284, 20)
        Me.txt_Name.TabIndex = 5
        '
        'pnlText
        '
        Me.pnlText.BackColor = System.Drawing.SystemColors.Control
        Me.pnlText.Controls.Add(Me.txtLabel)
        Me.pnlText.Controls.Add(Me.chkAlign)
        Me.pnlText.Controls.Add(Me.Label3)
        Me.pnlText.Controls.Add(Me.CHK_ShowText)
        Me.pnlText.Controls.Add(Me.BTN_SelectColor_Text)
        Me.pnlText.Controls.Add(Me.BTN_Fonts)
        Me.pnlText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlText.Location = New System.Drawing.Point(8, 37)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlText.Size = New System.Drawing.Size(379, 124)
        Me.pnlText.TabIndex = 0
        Me.pnlText.TabStop = False
        '
        'txtLabel
        '
        Me.txtLabel.AcceptsReturn = True
        Me.txtLabel.Location = New System.Drawing.Point(27, 22)
        Me.txtLabel.Multiline = True
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLabel.Size = New System.Drawing.Size(312, 46)
        Me.txtLabel.TabIndex = 0
        '
        'chkAlign
        '
        Me.chkAlign.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.ContentAlignment
        Me.chkAlign.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.chkAlign.ButtonColor = System.Drawing.Color.Empty
        Me.chkAlign.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.chkAlign.Location = New System.Drawing.Point(263, 74)
        Me.chkAlign.Name = "chkAlign"
        Me.chkAlign.ShowText = False
        Me.chkAlign.Size = New System.Drawing.Size(76, 44)
        Me.chkAlign.TabIndex = 4
        Me.chkAlign.Value = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(189, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(66, 22)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Alignment:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CHK_ShowText
        '
        Me.CHK_ShowText.AutoSize = True
        Me.CHK_ShowText.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowText.Checked = True
        Me.CHK_ShowText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowText.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowText.Location = New System.Drawing.Point(12, 0)
        Me.CHK_ShowText.Name = "CHK_ShowText"
        Me.CHK_ShowText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowText.Size = New System.Drawing.Size(47, 17)
        Me.CHK_ShowText.TabIndex = 1
        Me.CHK_ShowText.Text = "Text"
        Me.CHK_ShowText.UseVisualStyleBackColor = False
        '
        'BTN_SelectColor_Text
        '
        Me.BTN_SelectColor_Text.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectColor_Text.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectColor_Text.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectColor_Text.Location = New System.Drawing.Point(27, 74)
        Me.BTN_SelectColor_Text.Name = "BTN_SelectColor_Text"
        Me.BTN_SelectColor_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectColor_Text.Size = New System.Drawing.Size(75, 22)
        Me.BTN_SelectColor_Text.TabIndex = 1
        Me.BTN_SelectColor_Text.Text = "Color..."
        Me.BTN_SelectColor_Text.UseVisualStyleBackColor = False
        '
        'BTN_Fonts
        '
        Me.BTN_Fonts.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Fonts.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Fonts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Fonts.Location = New System.Drawing.Point(108, 74)
        Me.BTN_Fonts.Name = "BTN_Fonts"
        Me.BTN_Fonts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Fonts.Size = New System.Drawing.Size(75, 22)
        Me.BTN_Fonts.TabIndex = 2
        Me.BTN_Fonts.Text = "Font..."
        Me.BTN_Fonts.UseVisualStyleBackColor = False
        '
        'CHK_ShowTextBox
        '
        Me.CHK_ShowTextBox.AutoSize = True
        Me.CHK_ShowTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowTextBox.Checked = True
        Me.CHK_ShowTextBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowTextBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowTextBox.Location = New System.Drawing.Point(20, 158)
        Me.CHK_ShowTextBox.Name = "CHK_ShowTextBox"
        Me.CHK_ShowTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowTextBox.Size = New System.Drawing.Size(57, 17)
        Me.CHK_ShowTextBox.TabIndex = 4
        Me.CHK_ShowTextBox.Text = "Border"
        Me.CHK_ShowTextBox.UseVisualStyleBackColor = False
        '
        'pnlBorder
        '
        Me.pnlBorder.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBorder.Controls.Add(Me.lblRad)
        Me.pnlBorder.Controls.Add(Me.tbRad)
        Me.pnlBorder.Controls.Add(Me.lblWidth)
        Me.pnlBorder.Controls.Add(Me.tbWidth)
        Me.pnlBorder.Controls.Add(Me.BTN_SelectColor_Border)
        Me.pnlBorder.Controls.Add(Me.BTN_SelectColor_Fill)
        Me.pnlBorder.Controls.Add(Me.CMB_BorderStyle)
        Me.pnlBorder.Controls.Add(Me.LBL_Radius)
        Me.pnlBorder.Controls.Add(Me.LBL_BorderStyle)
        Me.pnlBorder.Controls.Add(Me.CMB_Shape)
        Me.pnlBorder.Controls.Add(Me.LBL_BorderThick)
        Me.pnlBorder.Controls.Add(Me.LBL_Shape)
        Me.pnlBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBorder.Location = New System.Drawing.Point(8, 161)
        Me.pnlBorder.Name = "pnlBorder"
        Me.pnlBorder.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlBorder.Size = New System.Drawing.Size(379, 122)
        Me.pnlBorder.TabIndex = 2
        Me.pnlBorder.TabStop = False
        '
        'lblRad
        '
        Me.lblRad.AutoSize = True
        Me.lblRad.Location = New System.Drawing.Point(319, 86)
        Me.lblRad.Name = "lblRad"
        Me.lblRad.Size = New System.Drawing.Size(19, 13)
        Me.lblRad.TabIndex = 11
        Me.lblRad.Text = "10"
        '
        'tbRad
        '
        Me.tbRad.AutoSize = False
        Me.tbRad.Location = New System.Drawing.Point(239, 87)
        Me.tbRad.Maximum = 40
        Me.tbRad.Minimum = 1
        Me.tbRad.Name = "tbRad"
        Me.tbRad.Size = New System.Drawing.Size(79, 21)
        Me.tbRad.TabIndex = 10
        Me.tbRad.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbRad.Value = 10
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(325, 59)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(13, 13)
        Me.lblWidth.TabIndex = 6
        Me.lblWidth.Text = "1"
        '
        'tbWidth
        '
        Me.tbWidth.AutoSize = False
        Me.tbWidth.Location = New System.Drawing.Point(239, 60)
        Me.tbWidth.Maximum = 20
        Me.tbWidth.Minimum = 1
        Me.tbWidth.Name = "tbWidth"
        Me.tbWidth.Size = New System.Drawing.Size(79, 21)
        Me.tbWidth.TabIndex = 5
        Me.tbWidth.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbWidth.Value = 1
        '
        'BTN_SelectColor_Border
        '
        Me.BTN_SelectColor_Border.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectColor_Border.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectColor_Border.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectColor_Border.Location = New System.Drawing.Point(27, 25)
        Me.BTN_SelectColor_Border.Name = "BTN_SelectColor_Border"
        Me.BTN_SelectColor_Border.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectColor_Border.Size = New System.Drawing.Size(75, 22)
        Me.BTN_SelectColor_Border.TabIndex = 0
        Me.BTN_SelectColor_Border.Text = "Color..."
        Me.BTN_SelectColor_Border.UseVisualStyleBackColor = False
        '
        'BTN_SelectColor_Fill
        '
        Me.BTN_SelectColor_Fill.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectColor_Fill.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectColor_Fill.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectColor_Fill.Location = New System.Drawing.Point(108, 25)
        Me.BTN_SelectColor_Fill.Name = "BTN_SelectColor_Fill"
        Me.BTN_SelectColor_Fill.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectColor_Fill.Size = New System.Drawing.Size(75, 22)
        Me.BTN_SelectColor_Fill.TabIndex = 1
        Me.BTN_SelectColor_Fill.Text = "Fill Color..."
        Me.BTN_SelectColor_Fill.UseVisualStyleBackColor = False
        '
        'CMB_BorderStyle
        '
        Me.CMB_BorderStyle.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_BorderStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_BorderStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_BorderStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_BorderStyle.Location = New System.Drawing.Point(77, 56)
        Me.CMB_BorderStyle.Name = "CMB_BorderStyle"
        Me.CMB_BorderStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_BorderStyle.Size = New System.Drawing.Size(106, 21)
        Me.CMB_BorderStyle.TabIndex = 3
        '
        'LBL_Radius
        '
        Me.LBL_Radius.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Radius.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Radius.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Radius.Location = New System.Drawing.Point(189, 87)
        Me.LBL_Radius.Name = "LBL_Radius"
        Me.LBL_Radius.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Radius.Size = New System.Drawing.Size(46, 17)
        Me.LBL_Radius.TabIndex = 9
        Me.LBL_Radius.Text = "Corner:"
        Me.LBL_Radius.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_BorderStyle
        '
        Me.LBL_BorderStyle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BorderStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BorderStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BorderStyle.Location = New System.Drawing.Point(24, 60)
        Me.LBL_BorderStyle.Name = "LBL_BorderStyle"
        Me.LBL_BorderStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BorderStyle.Size = New System.Drawing.Size(39, 17)
        Me.LBL_BorderStyle.TabIndex = 2
        Me.LBL_BorderStyle.Text = "St&yle:"
        Me.LBL_BorderStyle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CMB_Shape
        '
        Me.CMB_Shape.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Shape.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Shape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Shape.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Shape.Location = New System.Drawing.Point(77, 86)
        Me.CMB_Shape.Name = "CMB_Shape"
        Me.CMB_Shape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Shape.Size = New System.Drawing.Size(106, 21)
        Me.CMB_Shape.TabIndex = 8
        '
        'LBL_BorderThick
        '
        Me.LBL_BorderThick.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BorderThick.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BorderThick.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BorderThick.Location = New System.Drawing.Point(189, 60)
        Me.LBL_BorderThick.Name = "LBL_BorderThick"
        Me.LBL_BorderThick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BorderThick.Size = New System.Drawing.Size(44, 17)
        Me.LBL_BorderThick.TabIndex = 4
        Me.LBL_BorderThick.Text = "Width:"
        Me.LBL_BorderThick.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_Shape
        '
        Me.LBL_Shape.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Shape.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Shape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Shape.Location = New System.Drawing.Point(24, 86)
        Me.LBL_Shape.Name = "LBL_Shape"
        Me.LBL_Shape.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Shape.Size = New System.Drawing.Size(44, 18)
        Me.LBL_Shape.TabIndex = 7
        Me.LBL_Shape.Text = "&Shape:"
        Me.LBL_Shape.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TAB_LinesArrows
        '
        Me.TAB_LinesArrows.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_LinesArrows.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_LinesArrows.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_LinesArrows.Name = "TAB_LinesArrows"
        Me.TAB_LinesArrows.Size = New System.Drawing.Size(395, 291)
        Me.TAB_LinesArrows.TabVisible = True
        Me.TAB_LinesArrows.Text = "&Line/Arrow/Image"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.groupbox2)
        Me._FRM_TabFolder_2.Controls.Add(Me.Label4)
        Me._FRM_TabFolder_2.Controls.Add(Me.CHK_ShowLine)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Line)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.Padding = New System.Windows.Forms.Padding(4, 8, 4, 4)
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(395, 291)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'groupbox2
        '
        Me.groupbox2.Controls.Add(Me.chkAspect)
        Me.groupbox2.Controls.Add(Me.chkStretch)
        Me.groupbox2.Controls.Add(Me.cmd_ImgPath)
        Me.groupbox2.Controls.Add(Me.txt_ImagePath)
        Me.groupbox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.groupbox2.Location = New System.Drawing.Point(4, 203)
        Me.groupbox2.Name = "groupbox2"
        Me.groupbox2.Padding = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.groupbox2.Size = New System.Drawing.Size(387, 71)
        Me.groupbox2.TabIndex = 3
        Me.groupbox2.TabStop = False
        Me.groupbox2.Text = "Image (File Path or URL)"
        '
        'chkAspect
        '
        Me.chkAspect.AutoSize = True
        Me.chkAspect.Location = New System.Drawing.Point(118, 48)
        Me.chkAspect.Name = "chkAspect"
        Me.chkAspect.Size = New System.Drawing.Size(115, 17)
        Me.chkAspect.TabIndex = 3
        Me.chkAspect.Text = "Keep Aspect Ratio"
        Me.chkAspect.UseVisualStyleBackColor = True
        '
        'chkStretch
        '
        Me.chkStretch.AutoSize = True
        Me.chkStretch.Location = New System.Drawing.Point(20, 47)
        Me.chkStretch.Name = "chkStretch"
        Me.chkStretch.Size = New System.Drawing.Size(92, 17)
        Me.chkStretch.TabIndex = 2
        Me.chkStretch.Text = "Stretch Image"
        Me.chkStretch.UseVisualStyleBackColor = True
        '
        'cmd_ImgPath
        '
        Me.cmd_ImgPath.Location = New System.Drawing.Point(308, 19)
        Me.cmd_ImgPath.Name = "cmd_ImgPath"
        Me.cmd_ImgPath.Size = New System.Drawing.Size(29, 21)
        Me.cmd_ImgPath.TabIndex = 1
        Me.cmd_ImgPath.Text = "..."
        Me.cmd_ImgPath.UseVisualStyleBackColor = True
        '
        'txt_ImagePath
        '
        Me.txt_ImagePath.Location = New System.Drawing.Point(20, 19)
        Me.txt_ImagePath.Name = "txt_ImagePath"
        Me.txt_ImagePath.Size = New System.Drawing.Size(281, 20)
        Me.txt_ImagePath.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(4, 199)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(387, 4)
        Me.Label4.TabIndex = 2
        '
        'CHK_ShowLine
        '
        Me.CHK_ShowLine.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowLine.Checked = True
        Me.CHK_ShowLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowLine.Location = New System.Drawing.Point(12, 8)
        Me.CHK_ShowLine.Name = "CHK_ShowLine"
        Me.CHK_ShowLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowLine.Size = New System.Drawing.Size(79, 17)
        Me.CHK_ShowLine.TabIndex = 1
        Me.CHK_ShowLine.Text = "Show Lin&e"
        Me.CHK_ShowLine.UseVisualStyleBackColor = False
        '
        'FRM_Line
        '
        Me.FRM_Line.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Line.Controls.Add(Me.Label6)
        Me.FRM_Line.Controls.Add(Me.chkStartPoint)
        Me.FRM_Line.Controls.Add(Me.lblArrowSize)
        Me.FRM_Line.Controls.Add(Me.lblLineWidth)
        Me.FRM_Line.Controls.Add(Me.tbArrowsize)
        Me.FRM_Line.Controls.Add(Me.tbLineThick)
        Me.FRM_Line.Controls.Add(Me.CHK_StartArrow)
        Me.FRM_Line.Controls.Add(Me.CHK_EndArrow)
        Me.FRM_Line.Controls.Add(Me.BTN_SelectColor_Line)
        Me.FRM_Line.Controls.Add(Me.CMB_LineStyle)
        Me.FRM_Line.Controls.Add(Me.LBL_ArrowSize)
        Me.FRM_Line.Controls.Add(Me.LBL_LineColor)
        Me.FRM_Line.Controls.Add(Me.LBL_LineStyle)
        Me.FRM_Line.Controls.Add(Me.LBL_LineThickness)
        Me.FRM_Line.Dock = System.Windows.Forms.DockStyle.Top
        Me.FRM_Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Line.Location = New System.Drawing.Point(4, 8)
        Me.FRM_Line.Name = "FRM_Line"
        Me.FRM_Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Line.Size = New System.Drawing.Size(387, 191)
        Me.FRM_Line.TabIndex = 0
        Me.FRM_Line.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(281, 122)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Start Point"
        '
        'chkStartPoint
        '
        Me.chkStartPoint.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.ContentAlignment
        Me.chkStartPoint.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.chkStartPoint.ButtonColor = System.Drawing.Color.Empty
        Me.chkStartPoint.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.chkStartPoint.Location = New System.Drawing.Point(283, 139)
        Me.chkStartPoint.Name = "chkStartPoint"
        Me.chkStartPoint.ShowText = False
        Me.chkStartPoint.Size = New System.Drawing.Size(53, 44)
        Me.chkStartPoint.TabIndex = 13
        Me.chkStartPoint.Value = 1
        '
        'lblArrowSize
        '
        Me.lblArrowSize.AutoSize = True
        Me.lblArrowSize.Location = New System.Drawing.Point(239, 151)
        Me.lblArrowSize.Name = "lblArrowSize"
        Me.lblArrowSize.Size = New System.Drawing.Size(19, 13)
        Me.lblArrowSize.TabIndex = 12
        Me.lblArrowSize.Text = "10"
        '
        'lblLineWidth
        '
        Me.lblLineWidth.AutoSize = True
        Me.lblLineWidth.Location = New System.Drawing.Point(311, 60)
        Me.lblLineWidth.Name = "lblLineWidth"
        Me.lblLineWidth.Size = New System.Drawing.Size(13, 13)
        Me.lblLineWidth.TabIndex = 4
        Me.lblLineWidth.Text = "1"
        '
        'tbArrowsize
        '
        Me.tbArrowsize.AutoSize = False
        Me.tbArrowsize.Location = New System.Drawing.Point(139, 150)
        Me.tbArrowsize.Maximum = 20
        Me.tbArrowsize.Minimum = 1
        Me.tbArrowsize.Name = "tbArrowsize"
        Me.tbArrowsize.Size = New System.Drawing.Size(94, 21)
        Me.tbArrowsize.TabIndex = 11
        Me.tbArrowsize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbArrowsize.Value = 1
        '
        'tbLineThick
        '
        Me.tbLineThick.AutoSize = False
        Me.tbLineThick.Location = New System.Drawing.Point(139, 57)
        Me.tbLineThick.Maximum = 20
        Me.tbLineThick.Minimum = 1
        Me.tbLineThick.Name = "tbLineThick"
        Me.tbLineThick.Size = New System.Drawing.Size(170, 21)
        Me.tbLineThick.TabIndex = 3
        Me.tbLineThick.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbLineThick.Value = 1
        '
        'CHK_StartArrow
        '
        Me.CHK_StartArrow.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_StartArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_StartArrow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_StartArrow.Location = New System.Drawing.Point(47, 117)
        Me.CHK_StartArrow.Name = "CHK_StartArrow"
        Me.CHK_StartArrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_StartArrow.Size = New System.Drawing.Size(98, 24)
        Me.CHK_StartArrow.TabIndex = 7
        Me.CHK_StartArrow.Text = "S&tarting Arrow "
        Me.CHK_StartArrow.UseVisualStyleBackColor = False
        '
        'CHK_EndArrow
        '
        Me.CHK_EndArrow.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_EndArrow.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_EndArrow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_EndArrow.Location = New System.Drawing.Point(151, 117)
        Me.CHK_EndArrow.Name = "CHK_EndArrow"
        Me.CHK_EndArrow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_EndArrow.Size = New System.Drawing.Size(105, 24)
        Me.CHK_EndArrow.TabIndex = 8
        Me.CHK_EndArrow.Text = "En&ding Arrow "
        Me.CHK_EndArrow.UseVisualStyleBackColor = False
        '
        'BTN_SelectColor_Line
        '
        Me.BTN_SelectColor_Line.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectColor_Line.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectColor_Line.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectColor_Line.Location = New System.Drawing.Point(148, 85)
        Me.BTN_SelectColor_Line.Name = "BTN_SelectColor_Line"
        Me.BTN_SelectColor_Line.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectColor_Line.Size = New System.Drawing.Size(90, 22)
        Me.BTN_SelectColor_Line.TabIndex = 6
        Me.BTN_SelectColor_Line.Text = "Se&lect Color..."
        Me.BTN_SelectColor_Line.UseVisualStyleBackColor = False
        '
        'CMB_LineStyle
        '
        Me.CMB_LineStyle.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_LineStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_LineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_LineStyle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_LineStyle.Location = New System.Drawing.Point(147, 28)
        Me.CMB_LineStyle.Name = "CMB_LineStyle"
        Me.CMB_LineStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_LineStyle.Size = New System.Drawing.Size(154, 21)
        Me.CMB_LineStyle.TabIndex = 1
        '
        'LBL_ArrowSize
        '
        Me.LBL_ArrowSize.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ArrowSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ArrowSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ArrowSize.Location = New System.Drawing.Point(47, 151)
        Me.LBL_ArrowSize.Name = "LBL_ArrowSize"
        Me.LBL_ArrowSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ArrowSize.Size = New System.Drawing.Size(73, 16)
        Me.LBL_ArrowSize.TabIndex = 10
        Me.LBL_ArrowSize.Text = "Arrow Si&ze:"
        '
        'LBL_LineColor
        '
        Me.LBL_LineColor.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LineColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LineColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LineColor.Location = New System.Drawing.Point(47, 88)
        Me.LBL_LineColor.Name = "LBL_LineColor"
        Me.LBL_LineColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LineColor.Size = New System.Drawing.Size(72, 15)
        Me.LBL_LineColor.TabIndex = 5
        Me.LBL_LineColor.Text = "Line Colo&r:"
        '
        'LBL_LineStyle
        '
        Me.LBL_LineStyle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LineStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LineStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LineStyle.Location = New System.Drawing.Point(47, 28)
        Me.LBL_LineStyle.Name = "LBL_LineStyle"
        Me.LBL_LineStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LineStyle.Size = New System.Drawing.Size(70, 15)
        Me.LBL_LineStyle.TabIndex = 0
        Me.LBL_LineStyle.Text = "Line &Style:"
        '
        'LBL_LineThickness
        '
        Me.LBL_LineThickness.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LineThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LineThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LineThickness.Location = New System.Drawing.Point(47, 57)
        Me.LBL_LineThickness.Name = "LBL_LineThickness"
        Me.LBL_LineThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LineThickness.Size = New System.Drawing.Size(112, 15)
        Me.LBL_LineThickness.TabIndex = 2
        Me.LBL_LineThickness.Text = "Line Thic&kness:"
        '
        'TAB_Anchors
        '
        Me.TAB_Anchors.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Anchors.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Anchors.Controls.Add(Me.Panel2)
        Me.TAB_Anchors.Name = "TAB_Anchors"
        Me.TAB_Anchors.Size = New System.Drawing.Size(395, 291)
        Me.TAB_Anchors.TabVisible = True
        Me.TAB_Anchors.Text = "An&chor/Layer"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me._FRM_TabFolder_3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(8)
        Me.Panel2.Size = New System.Drawing.Size(395, 291)
        Me.Panel2.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chk_AllowSelect)
        Me.GroupBox3.Controls.Add(Me.Panel3)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.Location = New System.Drawing.Point(8, 126)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(379, 111)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Layer"
        '
        'chk_AllowSelect
        '
        Me.chk_AllowSelect.AutoSize = True
        Me.chk_AllowSelect.Location = New System.Drawing.Point(45, 67)
        Me.chk_AllowSelect.Name = "chk_AllowSelect"
        Me.chk_AllowSelect.Size = New System.Drawing.Size(84, 17)
        Me.chk_AllowSelect.TabIndex = 3
        Me.chk_AllowSelect.Text = "Allow Select"
        Me.chk_AllowSelect.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rbOrderTop)
        Me.Panel3.Controls.Add(Me.rbOrderBottom)
        Me.Panel3.Location = New System.Drawing.Point(33, 19)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(278, 42)
        Me.Panel3.TabIndex = 2
        '
        'rbOrderTop
        '
        Me.rbOrderTop.AutoSize = True
        Me.rbOrderTop.Location = New System.Drawing.Point(12, 12)
        Me.rbOrderTop.Name = "rbOrderTop"
        Me.rbOrderTop.Size = New System.Drawing.Size(97, 17)
        Me.rbOrderTop.TabIndex = 0
        Me.rbOrderTop.TabStop = True
        Me.rbOrderTop.Text = "Always In Front"
        Me.rbOrderTop.UseVisualStyleBackColor = True
        '
        'rbOrderBottom
        '
        Me.rbOrderBottom.AutoSize = True
        Me.rbOrderBottom.Location = New System.Drawing.Point(115, 12)
        Me.rbOrderBottom.Name = "rbOrderBottom"
        Me.rbOrderBottom.Size = New System.Drawing.Size(98, 17)
        Me.rbOrderBottom.TabIndex = 1
        Me.rbOrderBottom.TabStop = True
        Me.rbOrderBottom.Text = "Always In Back"
        Me.rbOrderBottom.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(8, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(379, 5)
        Me.Label5.TabIndex = 1
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.Controls.Add(Me.CMB_AnchorPipe)
        Me._FRM_TabFolder_3.Controls.Add(Me.OPT_AnchorTo_Workspace)
        Me._FRM_TabFolder_3.Controls.Add(Me.CMB_AnchorJct)
        Me._FRM_TabFolder_3.Controls.Add(Me.OPT_AnchorTo_Junction)
        Me._FRM_TabFolder_3.Controls.Add(Me.OPT_AnchorTo_Pipe)
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Top
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(379, 113)
        Me._FRM_TabFolder_3.TabIndex = 0
        Me._FRM_TabFolder_3.TabStop = False
        Me._FRM_TabFolder_3.Text = "Anchor"
        '
        'CMB_AnchorPipe
        '
        Me.CMB_AnchorPipe.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AnchorPipe.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AnchorPipe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AnchorPipe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AnchorPipe.Location = New System.Drawing.Point(104, 47)
        Me.CMB_AnchorPipe.Name = "CMB_AnchorPipe"
        Me.CMB_AnchorPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AnchorPipe.Size = New System.Drawing.Size(207, 21)
        Me.CMB_AnchorPipe.TabIndex = 2
        '
        'OPT_AnchorTo_Workspace
        '
        Me.OPT_AnchorTo_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AnchorTo_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AnchorTo_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AnchorTo_Workspace.Location = New System.Drawing.Point(20, 19)
        Me.OPT_AnchorTo_Workspace.Name = "OPT_AnchorTo_Workspace"
        Me.OPT_AnchorTo_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AnchorTo_Workspace.Size = New System.Drawing.Size(88, 20)
        Me.OPT_AnchorTo_Workspace.TabIndex = 0
        Me.OPT_AnchorTo_Workspace.TabStop = True
        Me.OPT_AnchorTo_Workspace.Tag = "0"
        Me.OPT_AnchorTo_Workspace.Text = "Wor&kspace"
        Me.OPT_AnchorTo_Workspace.UseVisualStyleBackColor = False
        '
        'CMB_AnchorJct
        '
        Me.CMB_AnchorJct.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AnchorJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AnchorJct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AnchorJct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AnchorJct.Location = New System.Drawing.Point(104, 74)
        Me.CMB_AnchorJct.Name = "CMB_AnchorJct"
        Me.CMB_AnchorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AnchorJct.Size = New System.Drawing.Size(207, 21)
        Me.CMB_AnchorJct.TabIndex = 4
        '
        'OPT_AnchorTo_Junction
        '
        Me.OPT_AnchorTo_Junction.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AnchorTo_Junction.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AnchorTo_Junction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AnchorTo_Junction.Location = New System.Drawing.Point(20, 75)
        Me.OPT_AnchorTo_Junction.Name = "OPT_AnchorTo_Junction"
        Me.OPT_AnchorTo_Junction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AnchorTo_Junction.Size = New System.Drawing.Size(78, 17)
        Me.OPT_AnchorTo_Junction.TabIndex = 3
        Me.OPT_AnchorTo_Junction.TabStop = True
        Me.OPT_AnchorTo_Junction.Tag = "1"
        Me.OPT_AnchorTo_Junction.Text = "&Junction"
        Me.OPT_AnchorTo_Junction.UseVisualStyleBackColor = False
        '
        'OPT_AnchorTo_Pipe
        '
        Me.OPT_AnchorTo_Pipe.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AnchorTo_Pipe.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AnchorTo_Pipe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AnchorTo_Pipe.Location = New System.Drawing.Point(20, 48)
        Me.OPT_AnchorTo_Pipe.Name = "OPT_AnchorTo_Pipe"
        Me.OPT_AnchorTo_Pipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AnchorTo_Pipe.Size = New System.Drawing.Size(78, 17)
        Me.OPT_AnchorTo_Pipe.TabIndex = 1
        Me.OPT_AnchorTo_Pipe.TabStop = True
        Me.OPT_AnchorTo_Pipe.Tag = "2"
        Me.OPT_AnchorTo_Pipe.Text = "P&ipe"
        Me.OPT_AnchorTo_Pipe.UseVisualStyleBackColor = False
        '
        'TAB_ScenarioOptions
        '
        Me.TAB_ScenarioOptions.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ScenarioOptions.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ScenarioOptions.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_ScenarioOptions.Name = "TAB_ScenarioOptions"
        Me.TAB_ScenarioOptions.Size = New System.Drawing.Size(395, 291)
        Me.TAB_ScenarioOptions.TabVisible = True
        Me.TAB_ScenarioOptions.Text = "Scenari&o"
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SelectAll)
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_None)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_ShowOnlyIn_These)
        Me._FRM_TabFolder_4.Controls.Add(Me.CHK_ShowOnVR)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_ShowOnlyIn_All)
        Me._FRM_TabFolder_4.Controls.Add(Me.OPT_ShowOnlyIn_Current)
        Me._FRM_TabFolder_4.Controls.Add(Me.LST_ShowInScenario)
        Me._FRM_TabFolder_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(395, 291)
        Me._FRM_TabFolder_4.TabIndex = 0
        Me._FRM_TabFolder_4.Text = "Frame1"
        '
        'BTN_SelectAll
        '
        Me.BTN_SelectAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectAll.Location = New System.Drawing.Point(268, 226)
        Me.BTN_SelectAll.Name = "BTN_SelectAll"
        Me.BTN_SelectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectAll.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectAll.TabIndex = 5
        Me.BTN_SelectAll.Text = "&All"
        Me.BTN_SelectAll.UseVisualStyleBackColor = False
        '
        'BTN_None
        '
        Me.BTN_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_None.Location = New System.Drawing.Point(309, 226)
        Me.BTN_None.Name = "BTN_None"
        Me.BTN_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_None.TabIndex = 6
        Me.BTN_None.Text = "&None"
        Me.BTN_None.UseVisualStyleBackColor = False
        '
        'OPT_ShowOnlyIn_These
        '
        Me.OPT_ShowOnlyIn_These.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowOnlyIn_These.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowOnlyIn_These.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowOnlyIn_These.Location = New System.Drawing.Point(21, 58)
        Me.OPT_ShowOnlyIn_These.Name = "OPT_ShowOnlyIn_These"
        Me.OPT_ShowOnlyIn_These.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowOnlyIn_These.Size = New System.Drawing.Size(300, 19)
        Me.OPT_ShowOnlyIn_These.TabIndex = 2
        Me.OPT_ShowOnlyIn_These.TabStop = True
        Me.OPT_ShowOnlyIn_These.Tag = "2"
        Me.OPT_ShowOnlyIn_These.Text = "Show Only In &These Scenarios"
        Me.OPT_ShowOnlyIn_These.UseVisualStyleBackColor = False
        '
        'CHK_ShowOnVR
        '
        Me.CHK_ShowOnVR.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowOnVR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowOnVR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowOnVR.Location = New System.Drawing.Point(21, 233)
        Me.CHK_ShowOnVR.Name = "CHK_ShowOnVR"
        Me.CHK_ShowOnVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowOnVR.Size = New System.Drawing.Size(177, 23)
        Me.CHK_ShowOnVR.TabIndex = 4
        Me.CHK_ShowOnVR.Text = "Also Show on &Visual Report"
        Me.CHK_ShowOnVR.UseVisualStyleBackColor = False
        '
        'OPT_ShowOnlyIn_All
        '
        Me.OPT_ShowOnlyIn_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowOnlyIn_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowOnlyIn_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowOnlyIn_All.Location = New System.Drawing.Point(21, 19)
        Me.OPT_ShowOnlyIn_All.Name = "OPT_ShowOnlyIn_All"
        Me.OPT_ShowOnlyIn_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowOnlyIn_All.Size = New System.Drawing.Size(289, 19)
        Me.OPT_ShowOnlyIn_All.TabIndex = 0
        Me.OPT_ShowOnlyIn_All.TabStop = True
        Me.OPT_ShowOnlyIn_All.Tag = "0"
        Me.OPT_ShowOnlyIn_All.Text = "&Show in All Scenarios"
        Me.OPT_ShowOnlyIn_All.UseVisualStyleBackColor = False
        '
        'OPT_ShowOnlyIn_Current
        '
        Me.OPT_ShowOnlyIn_Current.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowOnlyIn_Current.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowOnlyIn_Current.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowOnlyIn_Current.Location = New System.Drawing.Point(21, 39)
        Me.OPT_ShowOnlyIn_Current.Name = "OPT_ShowOnlyIn_Current"
        Me.OPT_ShowOnlyIn_Current.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowOnlyIn_Current.Size = New System.Drawing.Size(300, 19)
        Me.OPT_ShowOnlyIn_Current.TabIndex = 1
        Me.OPT_ShowOnlyIn_Current.TabStop = True
        Me.OPT_ShowOnlyIn_Current.Tag = "1"
        Me.OPT_ShowOnlyIn_Current.Text = "Show Only &In Current Scenario"
        Me.OPT_ShowOnlyIn_Current.UseVisualStyleBackColor = False
        '
        'LST_ShowInScenario
        '
        Me.LST_ShowInScenario.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowInScenario.CheckOnClick = True
        Me.LST_ShowInScenario.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowInScenario.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowInScenario.HorizontalScrollbar = True
        Me.LST_ShowInScenario.Location = New System.Drawing.Point(39, 83)
        Me.LST_ShowInScenario.Name = "LST_ShowInScenario"
        Me.LST_ShowInScenario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowInScenario.SelectedIndexLast = 0
        Me.LST_ShowInScenario.Size = New System.Drawing.Size(310, 124)
        Me.LST_ShowInScenario.TabIndex = 3
        '
        'groupbox1
        '
        Me.groupbox1.AutoSize = True
        Me.groupbox1.Controls.Add(Me.DiagramAn)
        Me.groupbox1.Controls.Add(Me.Label2)
        Me.groupbox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupbox1.Location = New System.Drawing.Point(427, 0)
        Me.groupbox1.Name = "groupbox1"
        Me.groupbox1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.groupbox1.Size = New System.Drawing.Size(312, 375)
        Me.groupbox1.TabIndex = 1
        Me.groupbox1.TabStop = False
        '
        'DiagramAn
        '
        Me.DiagramAn.AFTLastSelection = Nothing
        Me.DiagramAn.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
        Me.DiagramAn.AllowCopy = False
        Me.DiagramAn.AllowDragOut = False
        Me.DiagramAn.ArrowMoveLarge = 10.0!
        Me.DiagramAn.ArrowMoveSmall = 1.0!
        Me.DiagramAn.BackColor = System.Drawing.Color.White
        Me.DiagramAn.Border3DStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.DiagramAn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DiagramAn.ContextClickSingleSelection = False
        Me.DiagramAn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiagramAn.DragsRealtime = True
        Me.DiagramAn.ExternalDragDropsOnEnter = True
        Me.DiagramAn.GridCellSizeHeight = 32.0!
        Me.DiagramAn.GridCellSizeWidth = 32.0!
        Me.DiagramAn.GridMajorLineColor = System.Drawing.Color.LightGray
        Me.DiagramAn.GridMajorLineFrequency = New System.Drawing.Size(2, 2)
        Me.DiagramAn.GridOriginRelative = True
        Me.DiagramAn.GridStyle = Northwoods.Go.GoViewGridStyle.Line
        Me.DiagramAn.GridUnboundedSpots = 0
        Me.DiagramAn.LastDocPosition = CType(resources.GetObject("DiagramAn.LastDocPosition"), System.Drawing.PointF)
        Me.DiagramAn.LastDocScale = 1.0!
        Me.DiagramAn.Location = New System.Drawing.Point(3, 34)
        Me.DiagramAn.Name = "DiagramAn"
        Me.DiagramAn.NoFocusSelectionColor = System.Drawing.Color.Red
        Me.DiagramAn.PortGravity = 16.0!
        Me.DiagramAn.PrimarySelectionColor = System.Drawing.Color.Red
        Me.DiagramAn.PrintScale = 1.0!
        Me.DiagramAn.PrintsViewObjects = True
        Me.DiagramAn.SecondarySelectionColor = System.Drawing.Color.Red
        Me.DiagramAn.ShadowColor = System.Drawing.Color.White
        Me.DiagramAn.ShowsNegativeCoordinates = False
        Me.DiagramAn.Size = New System.Drawing.Size(306, 338)
        Me.DiagramAn.TabIndex = 0
        Me.DiagramAn.Text = "DiagramAn"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(3, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(4)
        Me.Label2.Size = New System.Drawing.Size(194, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Click on the annotation to edit the text"
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(150, 336)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(60, 27)
        Me.BTN_Help.TabIndex = 3
        Me.BTN_Help.Text = "     &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'CMD_UseDefault
        '
        Me.CMD_UseDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CMD_UseDefault.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_UseDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_UseDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_UseDefault.Image = My.Resources.Resources.aft16_load
        Me.CMD_UseDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMD_UseDefault.Location = New System.Drawing.Point(322, 336)
        Me.CMD_UseDefault.Name = "CMD_UseDefault"
        Me.CMD_UseDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_UseDefault.Size = New System.Drawing.Size(90, 27)
        Me.CMD_UseDefault.TabIndex = 5
        Me.CMD_UseDefault.Text = "     &User Default"
        Me.CMD_UseDefault.UseVisualStyleBackColor = False
        '
        'CMD_SetAsDefault
        '
        Me.CMD_SetAsDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CMD_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_SetAsDefault.Image = My.Resources.Resources.tl_Common_1004_save
        Me.CMD_SetAsDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMD_SetAsDefault.Location = New System.Drawing.Point(219, 336)
        Me.CMD_SetAsDefault.Name = "CMD_SetAsDefault"
        Me.CMD_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_SetAsDefault.Size = New System.Drawing.Size(100, 27)
        Me.CMD_SetAsDefault.TabIndex = 4
        Me.CMD_SetAsDefault.Text = "     Set As De&fault"
        Me.CMD_SetAsDefault.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(75, 336)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(67, 27)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(15, 336)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(58, 27)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'groupbox4
        '
        Me.groupbox4.Controls.Add(Me.TAB_Specs)
        Me.groupbox4.Controls.Add(Me.BTN_OK)
        Me.groupbox4.Controls.Add(Me.BTN_Cancel)
        Me.groupbox4.Controls.Add(Me.BTN_Help)
        Me.groupbox4.Controls.Add(Me.CMD_SetAsDefault)
        Me.groupbox4.Controls.Add(Me.CMD_UseDefault)
        Me.groupbox4.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupbox4.Location = New System.Drawing.Point(0, 0)
        Me.groupbox4.Name = "groupbox4"
        Me.groupbox4.Size = New System.Drawing.Size(427, 375)
        Me.groupbox4.TabIndex = 0
        Me.groupbox4.TabStop = False
        '
        'Annotation_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(739, 375)
        Me.ControlBox = False
        Me.Controls.Add(Me.groupbox1)
        Me.Controls.Add(Me.groupbox4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(550, 381)
        Me.Name = "Annotation_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Workspace Annotation"
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_Text.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlText.ResumeLayout(False)
        Me.pnlText.PerformLayout()
        Me.pnlBorder.ResumeLayout(False)
        Me.pnlBorder.PerformLayout()
        CType(Me.tbRad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_LinesArrows.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.groupbox2.ResumeLayout(False)
        Me.groupbox2.PerformLayout()
        Me.FRM_Line.ResumeLayout(False)
        Me.FRM_Line.PerformLayout()
        CType(Me.tbArrowsize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLineThick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Anchors.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.TAB_ScenarioOptions.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.groupbox1.ResumeLayout(False)
        Me.groupbox1.PerformLayout()
        Me.groupbox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlBorder As System.Windows.Forms.GroupBox
    Friend WithEvents pnlText As System.Windows.Forms.GroupBox
    Friend WithEvents groupbox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DiagramAn As AFTDiagram
    Friend WithEvents groupbox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents tbWidth As System.Windows.Forms.TrackBar
    Friend WithEvents lblRad As System.Windows.Forms.Label
    Friend WithEvents tbRad As System.Windows.Forms.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents BTN_SelectColor_Text As System.Windows.Forms.Button
    Public WithEvents BTN_Fonts As System.Windows.Forms.Button
    Friend WithEvents txtLabel As System.Windows.Forms.TextBox
    Friend WithEvents tbLineThick As System.Windows.Forms.TrackBar
    Friend WithEvents tbArrowsize As System.Windows.Forms.TrackBar
    Friend WithEvents lblArrowSize As System.Windows.Forms.Label
    Friend WithEvents lblLineWidth As System.Windows.Forms.Label
    Friend WithEvents groupbox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_ImgPath As System.Windows.Forms.Button
    Friend WithEvents txt_ImagePath As System.Windows.Forms.TextBox
    Friend WithEvents chkAspect As System.Windows.Forms.CheckBox
    Friend WithEvents chkStretch As System.Windows.Forms.CheckBox
    Friend WithEvents _FRM_TabFolder_3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOrderBottom As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrderTop As System.Windows.Forms.RadioButton
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAlign As AFTContentAlign
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkStartPoint As AFTContentAlign
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chk_AllowSelect As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents lbl_name As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
#End Region
End Class
