Partial Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransferPipeLayout_Form))
        Me.lstProperties = New System.Windows.Forms.ListBox()
        Me.btn_Import = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btn_Help = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnSelectInvert = New System.Windows.Forms.Button()
        Me.PIC_LinkMaterialsWarning = New System.Windows.Forms.PictureBox()
        Me.LBL_LinkMaterialsWarning = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.pnlProps = New System.Windows.Forms.Panel()
        Me.chkAdvanced = New System.Windows.Forms.CheckBox()
        Me.btn_copy = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.frm_options = New System.Windows.Forms.Panel()
        Me.btn_Materials = New System.Windows.Forms.Button()
        Me.BTN_EditPipeSpecs = New System.Windows.Forms.Button()
        Me.BTN_UpstreamDownstream = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CMB_ImportDiameterUnits = New CodeBase.UnitComboBox()
        Me.CMB_ImportLengthUnits = New CodeBase.UnitComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkShowText = New System.Windows.Forms.CheckBox()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkImportToNotes = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreFittingLengths = New System.Windows.Forms.CheckBox()
        Me.chk_ImportBendsAsPipes = New System.Windows.Forms.CheckBox()
        Me.chkCombinePipes = New System.Windows.Forms.CheckBox()
        Me.chkShowJunctions = New System.Windows.Forms.CheckBox()
        Me.chkShowPipes = New System.Windows.Forms.CheckBox()
        Me.lblSmallestPipeDiameterUnits = New System.Windows.Forms.Label()
        Me.txtSmallestPipeDiameter = New System.Windows.Forms.TextBox()
        Me.lblSmallestPipeDiameter = New System.Windows.Forms.Label()
        Me.lblSmallestPipeLengthUnits = New System.Windows.Forms.Label()
        Me.lblMinMaxPipeUnits = New System.Windows.Forms.Label()
        Me.chkAutoScale = New System.Windows.Forms.CheckBox()
        Me.txtIgnoredPipeCount = New System.Windows.Forms.TextBox()
        Me.txtMaxPipe = New System.Windows.Forms.TextBox()
        Me.txtMinPipe = New System.Windows.Forms.TextBox()
        Me.lblMinMaxPipe = New System.Windows.Forms.Label()
        Me.lblIgnoredPipes = New System.Windows.Forms.Label()
        Me.txtScale = New System.Windows.Forms.TextBox()
        Me.lblScale = New System.Windows.Forms.Label()
        Me.txtSmallestPipeLength = New System.Windows.Forms.TextBox()
        Me.lblSmallestPipeLength = New System.Windows.Forms.Label()
        Me.pnlMid = New System.Windows.Forms.Panel()
        Me.grdPCFObjects = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.cmGrd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mSelectJct = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mSelectInvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnProperties = New System.Windows.Forms.Button()
        Me.btn_CaesarProperties = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.chkShowIgnored = New System.Windows.Forms.CheckBox()
        Me.RenveviaButtonSplit1 = New CodeBase.AFTButtonSplit()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.NVB_Status = New DevExpress.XtraNavBar.NavBarControl()
        Me.GRP_Folder = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroupControlContainer2 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarGroupControlContainer5 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.GRP_Objects = New DevExpress.XtraNavBar.NavBarGroup()
        Me.GRP_Options = New DevExpress.XtraNavBar.NavBarGroup()
        Me.pnlAllCollapse = New System.Windows.Forms.Panel()
        Me.pnlAll = New System.Windows.Forms.Panel()
        Me.TreeList_Pipes = New DevExpress.XtraTreeList.TreeList()
        Me.cl_JctName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctUniqueIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_UpstreamDisplay = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Upstream = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Reverse = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.Cl_DownstreamDisplay = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Downstream = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemColorEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemToggleSwitch1 = New DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch()
        Me.PNL_UpstreamDownstream = New System.Windows.Forms.Panel()
        Me.BTN_CloseUpstreamDownstream = New System.Windows.Forms.Button()
        Me.PNL_PipeSpecs = New System.Windows.Forms.Panel()
        Me.CMB_PipeSpec = New System.Windows.Forms.ComboBox()
        Me.LBL_PipeSpec = New System.Windows.Forms.Label()
        Me.CMB_FrictionUnits = New CodeBase.UnitComboBox()
        Me.TXT_Friction = New System.Windows.Forms.TextBox()
        Me.CMB_FrictionType = New CodeBase.RENVEVIAComboBox()
        Me.LBL_Roughness = New System.Windows.Forms.Label()
        Me.GRD_PipeSpecs = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.BTN_ClosePipeSpecs = New System.Windows.Forms.Button()
        Me.pnlBottom.SuspendLayout()
        CType(Me.PIC_LinkMaterialsWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProps.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.frm_options.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlMid.SuspendLayout()
        CType(Me.grdPCFObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmGrd.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.NVB_Status, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NVB_Status.SuspendLayout()
        Me.NavBarGroupControlContainer1.SuspendLayout()
        Me.NavBarGroupControlContainer2.SuspendLayout()
        Me.NavBarGroupControlContainer5.SuspendLayout()
        Me.pnlAllCollapse.SuspendLayout()
        Me.pnlAll.SuspendLayout()
        CType(Me.TreeList_Pipes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_UpstreamDownstream.SuspendLayout()
        Me.PNL_PipeSpecs.SuspendLayout()
        CType(Me.GRD_PipeSpecs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstProperties
        '
        Me.lstProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProperties.FormattingEnabled = True
        Me.lstProperties.IntegralHeight = False
        Me.lstProperties.Location = New System.Drawing.Point(4, 4)
        Me.lstProperties.Name = "lstProperties"
        Me.lstProperties.Size = New System.Drawing.Size(406, 309)
        Me.lstProperties.TabIndex = 8
        '
        'btn_Import
        '
        Me.btn_Import.Enabled = False
        Me.btn_Import.Image = My.Resources.Resources.aft16_load2
        Me.btn_Import.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Import.Location = New System.Drawing.Point(10, 6)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(63, 24)
        Me.btn_Import.TabIndex = 13
        Me.btn_Import.Text = "Import"
        Me.btn_Import.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Import.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.Location = New System.Drawing.Point(78, 6)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(62, 24)
        Me.btn_Cancel.TabIndex = 19
        Me.btn_Cancel.Text = "Close"
        Me.btn_Cancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btn_Help)
        Me.pnlBottom.Controls.Add(Me.btn_Import)
        Me.pnlBottom.Controls.Add(Me.btn_Cancel)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 803)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(430, 38)
        Me.pnlBottom.TabIndex = 30
        '
        'btn_Help
        '
        Me.btn_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Help.Image = My.Resources.Resources.aft16_Help
        Me.btn_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Help.Location = New System.Drawing.Point(359, 7)
        Me.btn_Help.Name = "btn_Help"
        Me.btn_Help.Size = New System.Drawing.Size(63, 24)
        Me.btn_Help.TabIndex = 20
        Me.btn_Help.Text = "     Help"
        Me.btn_Help.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btnSelectNone
        '
        Me.btnSelectNone.AutoSize = True
        Me.btnSelectNone.Location = New System.Drawing.Point(93, 4)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectNone.Size = New System.Drawing.Size(50, 26)
        Me.btnSelectNone.TabIndex = 1
        Me.btnSelectNone.Text = "&None"
        Me.ToolTip1.SetToolTip(Me.btnSelectNone, "Uncheck All Objects")
        '
        'btnSelectInvert
        '
        Me.btnSelectInvert.AutoSize = True
        Me.btnSelectInvert.Location = New System.Drawing.Point(146, 4)
        Me.btnSelectInvert.Name = "btnSelectInvert"
        Me.btnSelectInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectInvert.Size = New System.Drawing.Size(49, 26)
        Me.btnSelectInvert.TabIndex = 2
        Me.btnSelectInvert.Text = "Invert"
        Me.ToolTip1.SetToolTip(Me.btnSelectInvert, "Invert Checked/Unchecked Visible Pipes")
        '
        'PIC_LinkMaterialsWarning
        '
        Me.PIC_LinkMaterialsWarning.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_LinkMaterialsWarning.Location = New System.Drawing.Point(-4, 6)
        Me.PIC_LinkMaterialsWarning.Name = "PIC_LinkMaterialsWarning"
        Me.PIC_LinkMaterialsWarning.Size = New System.Drawing.Size(19, 17)
        Me.PIC_LinkMaterialsWarning.TabIndex = 29
        Me.PIC_LinkMaterialsWarning.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_LinkMaterialsWarning, "Data has been entered in the Link Materials form. Any data entered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "here will be overwritten by L" &
        "ink Materials data if a conflict is found.")
        '
        'LBL_LinkMaterialsWarning
        '
        Me.LBL_LinkMaterialsWarning.AutoSize = True
        Me.LBL_LinkMaterialsWarning.ForeColor = System.Drawing.Color.Red
        Me.LBL_LinkMaterialsWarning.Location = New System.Drawing.Point(15, 9)
        Me.LBL_LinkMaterialsWarning.Name = "LBL_LinkMaterialsWarning"
        Me.LBL_LinkMaterialsWarning.Size = New System.Drawing.Size(112, 13)
        Me.LBL_LinkMaterialsWarning.TabIndex = 30
        Me.LBL_LinkMaterialsWarning.Text = "Link Materials Defined"
        Me.ToolTip1.SetToolTip(Me.LBL_LinkMaterialsWarning, "Data has been entered in the Link Materials form. Any data entered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "here will be overwritten by L" &
        "ink Materials data if a conflict is found.")
        '
        'pnlProps
        '
        Me.pnlProps.Controls.Add(Me.chkAdvanced)
        Me.pnlProps.Controls.Add(Me.btn_copy)
        Me.pnlProps.Controls.Add(Me.btnClose)
        Me.pnlProps.Controls.Add(Me.lstProperties)
        Me.pnlProps.Location = New System.Drawing.Point(465, 178)
        Me.pnlProps.Name = "pnlProps"
        Me.pnlProps.Padding = New System.Windows.Forms.Padding(4, 4, 4, 30)
        Me.pnlProps.Size = New System.Drawing.Size(414, 343)
        Me.pnlProps.TabIndex = 31
        Me.pnlProps.Visible = False
        '
        'chkAdvanced
        '
        Me.chkAdvanced.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAdvanced.AutoSize = True
        Me.chkAdvanced.Location = New System.Drawing.Point(7, 319)
        Me.chkAdvanced.Name = "chkAdvanced"
        Me.chkAdvanced.Size = New System.Drawing.Size(155, 17)
        Me.chkAdvanced.TabIndex = 43
        Me.chkAdvanced.Text = "Show Advanced Properties"
        Me.chkAdvanced.UseVisualStyleBackColor = True
        '
        'btn_copy
        '
        Me.btn_copy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_copy.Location = New System.Drawing.Point(280, 316)
        Me.btn_copy.Name = "btn_copy"
        Me.btn_copy.Size = New System.Drawing.Size(62, 24)
        Me.btn_copy.TabIndex = 21
        Me.btn_copy.Text = "Copy"
        Me.btn_copy.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(348, 316)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(62, 24)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.frm_options)
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOptions.ForeColor = System.Drawing.Color.Black
        Me.pnlOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(430, 345)
        Me.pnlOptions.TabIndex = 32
        '
        'frm_options
        '
        Me.frm_options.BackColor = System.Drawing.SystemColors.Control
        Me.frm_options.Controls.Add(Me.btn_Materials)
        Me.frm_options.Controls.Add(Me.BTN_EditPipeSpecs)
        Me.frm_options.Controls.Add(Me.BTN_UpstreamDownstream)
        Me.frm_options.Controls.Add(Me.Label2)
        Me.frm_options.Controls.Add(Me.Label1)
        Me.frm_options.Controls.Add(Me.CMB_ImportDiameterUnits)
        Me.frm_options.Controls.Add(Me.CMB_ImportLengthUnits)
        Me.frm_options.Controls.Add(Me.Panel4)
        Me.frm_options.Controls.Add(Me.Panel2)
        Me.frm_options.Controls.Add(Me.lblSmallestPipeDiameterUnits)
        Me.frm_options.Controls.Add(Me.txtSmallestPipeDiameter)
        Me.frm_options.Controls.Add(Me.lblSmallestPipeDiameter)
        Me.frm_options.Controls.Add(Me.lblSmallestPipeLengthUnits)
        Me.frm_options.Controls.Add(Me.lblMinMaxPipeUnits)
        Me.frm_options.Controls.Add(Me.chkAutoScale)
        Me.frm_options.Controls.Add(Me.txtIgnoredPipeCount)
        Me.frm_options.Controls.Add(Me.txtMaxPipe)
        Me.frm_options.Controls.Add(Me.txtMinPipe)
        Me.frm_options.Controls.Add(Me.lblMinMaxPipe)
        Me.frm_options.Controls.Add(Me.lblIgnoredPipes)
        Me.frm_options.Controls.Add(Me.txtScale)
        Me.frm_options.Controls.Add(Me.lblScale)
        Me.frm_options.Controls.Add(Me.txtSmallestPipeLength)
        Me.frm_options.Controls.Add(Me.lblSmallestPipeLength)
        Me.frm_options.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frm_options.Location = New System.Drawing.Point(0, 0)
        Me.frm_options.Name = "frm_options"
        Me.frm_options.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.frm_options.Size = New System.Drawing.Size(430, 345)
        Me.frm_options.TabIndex = 33
        '
        'btn_Materials
        '
        Me.btn_Materials.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Materials.Location = New System.Drawing.Point(285, 9)
        Me.btn_Materials.Name = "btn_Materials"
        Me.btn_Materials.Size = New System.Drawing.Size(94, 21)
        Me.btn_Materials.TabIndex = 32
        Me.btn_Materials.Text = "Link Materials..."
        Me.btn_Materials.UseVisualStyleBackColor = True
        '
        'BTN_EditPipeSpecs
        '
        Me.BTN_EditPipeSpecs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_EditPipeSpecs.Location = New System.Drawing.Point(146, 9)
        Me.BTN_EditPipeSpecs.Name = "BTN_EditPipeSpecs"
        Me.BTN_EditPipeSpecs.Size = New System.Drawing.Size(133, 21)
        Me.BTN_EditPipeSpecs.TabIndex = 55
        Me.BTN_EditPipeSpecs.Text = "Edit Piping Specs..."
        Me.BTN_EditPipeSpecs.UseVisualStyleBackColor = True
        '
        'BTN_UpstreamDownstream
        '
        Me.BTN_UpstreamDownstream.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_UpstreamDownstream.Location = New System.Drawing.Point(6, 9)
        Me.BTN_UpstreamDownstream.Name = "BTN_UpstreamDownstream"
        Me.BTN_UpstreamDownstream.Size = New System.Drawing.Size(134, 21)
        Me.BTN_UpstreamDownstream.TabIndex = 33
        Me.BTN_UpstreamDownstream.Text = "Edit Pipe Connections..."
        Me.BTN_UpstreamDownstream.UseVisualStyleBackColor = True
        Me.BTN_UpstreamDownstream.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(7, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 22)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Pipe Length Units:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 22)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Pipe Diameter Units:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CMB_ImportDiameterUnits
        '
        Me.CMB_ImportDiameterUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CMB_ImportDiameterUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ImportDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ImportDiameterUnits.Enabled = False
        Me.CMB_ImportDiameterUnits.FormattingEnabled = True
        Me.CMB_ImportDiameterUnits.Location = New System.Drawing.Point(193, 64)
        Me.CMB_ImportDiameterUnits.Name = "CMB_ImportDiameterUnits"
        Me.CMB_ImportDiameterUnits.Size = New System.Drawing.Size(86, 21)
        Me.CMB_ImportDiameterUnits.TabIndex = 52
        '
        'CMB_ImportLengthUnits
        '
        Me.CMB_ImportLengthUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CMB_ImportLengthUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ImportLengthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ImportLengthUnits.Enabled = False
        Me.CMB_ImportLengthUnits.FormattingEnabled = True
        Me.CMB_ImportLengthUnits.Location = New System.Drawing.Point(193, 37)
        Me.CMB_ImportLengthUnits.Name = "CMB_ImportLengthUnits"
        Me.CMB_ImportLengthUnits.Size = New System.Drawing.Size(86, 21)
        Me.CMB_ImportLengthUnits.TabIndex = 51
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.chkShowText)
        Me.Panel4.Controls.Add(Me.chkAutoZoom)
        Me.Panel4.Location = New System.Drawing.Point(193, 211)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(164, 130)
        Me.Panel4.TabIndex = 50
        '
        'chkShowText
        '
        Me.chkShowText.AutoSize = True
        Me.chkShowText.Checked = True
        Me.chkShowText.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowText.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowText.Location = New System.Drawing.Point(0, 21)
        Me.chkShowText.Name = "chkShowText"
        Me.chkShowText.Padding = New System.Windows.Forms.Padding(2)
        Me.chkShowText.Size = New System.Drawing.Size(164, 21)
        Me.chkShowText.TabIndex = 45
        Me.chkShowText.Text = "Show Labels In Preview"
        Me.chkShowText.UseVisualStyleBackColor = True
        '
        'chkAutoZoom
        '
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Checked = True
        Me.chkAutoZoom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoZoom.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAutoZoom.Location = New System.Drawing.Point(0, 0)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.Padding = New System.Windows.Forms.Padding(2)
        Me.chkAutoZoom.Size = New System.Drawing.Size(164, 21)
        Me.chkAutoZoom.TabIndex = 42
        Me.chkAutoZoom.Text = "Auto-Zoom Preview"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.chkImportToNotes)
        Me.Panel2.Controls.Add(Me.chkIgnoreFittingLengths)
        Me.Panel2.Controls.Add(Me.chk_ImportBendsAsPipes)
        Me.Panel2.Controls.Add(Me.chkCombinePipes)
        Me.Panel2.Controls.Add(Me.chkShowJunctions)
        Me.Panel2.Controls.Add(Me.chkShowPipes)
        Me.Panel2.Location = New System.Drawing.Point(8, 211)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(177, 131)
        Me.Panel2.TabIndex = 49
        '
        'chkImportToNotes
        '
        Me.chkImportToNotes.AutoSize = True
        Me.chkImportToNotes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkImportToNotes.Location = New System.Drawing.Point(0, 105)
        Me.chkImportToNotes.Name = "chkImportToNotes"
        Me.chkImportToNotes.Padding = New System.Windows.Forms.Padding(2)
        Me.chkImportToNotes.Size = New System.Drawing.Size(177, 21)
        Me.chkImportToNotes.TabIndex = 20
        Me.chkImportToNotes.Text = "Import Data to Notes Field"
        Me.chkImportToNotes.UseVisualStyleBackColor = True
        '
        'chkIgnoreFittingLengths
        '
        Me.chkIgnoreFittingLengths.AutoSize = True
        Me.chkIgnoreFittingLengths.Checked = True
        Me.chkIgnoreFittingLengths.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreFittingLengths.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkIgnoreFittingLengths.Location = New System.Drawing.Point(0, 84)
        Me.chkIgnoreFittingLengths.Name = "chkIgnoreFittingLengths"
        Me.chkIgnoreFittingLengths.Padding = New System.Windows.Forms.Padding(2)
        Me.chkIgnoreFittingLengths.Size = New System.Drawing.Size(177, 21)
        Me.chkIgnoreFittingLengths.TabIndex = 42
        Me.chkIgnoreFittingLengths.Text = "Ignore Fitting Lengths"
        Me.chkIgnoreFittingLengths.UseVisualStyleBackColor = True
        '
        'chk_ImportBendsAsPipes
        '
        Me.chk_ImportBendsAsPipes.AutoSize = True
        Me.chk_ImportBendsAsPipes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chk_ImportBendsAsPipes.Location = New System.Drawing.Point(0, 63)
        Me.chk_ImportBendsAsPipes.Name = "chk_ImportBendsAsPipes"
        Me.chk_ImportBendsAsPipes.Padding = New System.Windows.Forms.Padding(2)
        Me.chk_ImportBendsAsPipes.Size = New System.Drawing.Size(177, 21)
        Me.chk_ImportBendsAsPipes.TabIndex = 22
        Me.chk_ImportBendsAsPipes.Text = "Import Bends as Pipes"
        Me.chk_ImportBendsAsPipes.UseVisualStyleBackColor = True
        '
        'chkCombinePipes
        '
        Me.chkCombinePipes.AutoSize = True
        Me.chkCombinePipes.Checked = True
        Me.chkCombinePipes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCombinePipes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkCombinePipes.Location = New System.Drawing.Point(0, 42)
        Me.chkCombinePipes.Name = "chkCombinePipes"
        Me.chkCombinePipes.Padding = New System.Windows.Forms.Padding(2)
        Me.chkCombinePipes.Size = New System.Drawing.Size(177, 21)
        Me.chkCombinePipes.TabIndex = 41
        Me.chkCombinePipes.Text = "Combine Pipes When Possible"
        Me.chkCombinePipes.UseVisualStyleBackColor = True
        '
        'chkShowJunctions
        '
        Me.chkShowJunctions.AutoSize = True
        Me.chkShowJunctions.Checked = True
        Me.chkShowJunctions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowJunctions.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowJunctions.Location = New System.Drawing.Point(0, 21)
        Me.chkShowJunctions.Name = "chkShowJunctions"
        Me.chkShowJunctions.Padding = New System.Windows.Forms.Padding(2)
        Me.chkShowJunctions.Size = New System.Drawing.Size(177, 21)
        Me.chkShowJunctions.TabIndex = 38
        Me.chkShowJunctions.Text = "Show Junctions In Preview"
        Me.chkShowJunctions.UseVisualStyleBackColor = True
        '
        'chkShowPipes
        '
        Me.chkShowPipes.AutoSize = True
        Me.chkShowPipes.Checked = True
        Me.chkShowPipes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPipes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowPipes.Location = New System.Drawing.Point(0, 0)
        Me.chkShowPipes.Name = "chkShowPipes"
        Me.chkShowPipes.Padding = New System.Windows.Forms.Padding(2)
        Me.chkShowPipes.Size = New System.Drawing.Size(177, 21)
        Me.chkShowPipes.TabIndex = 37
        Me.chkShowPipes.Text = "Show Pipes in Preview"
        Me.chkShowPipes.UseVisualStyleBackColor = True
        '
        'lblSmallestPipeDiameterUnits
        '
        Me.lblSmallestPipeDiameterUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSmallestPipeDiameterUnits.AutoSize = True
        Me.lblSmallestPipeDiameterUnits.Location = New System.Drawing.Point(263, 143)
        Me.lblSmallestPipeDiameterUnits.Name = "lblSmallestPipeDiameterUnits"
        Me.lblSmallestPipeDiameterUnits.Size = New System.Drawing.Size(16, 13)
        Me.lblSmallestPipeDiameterUnits.TabIndex = 48
        Me.lblSmallestPipeDiameterUnits.Text = "   "
        Me.lblSmallestPipeDiameterUnits.Visible = False
        '
        'txtSmallestPipeDiameter
        '
        Me.txtSmallestPipeDiameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSmallestPipeDiameter.Location = New System.Drawing.Point(194, 140)
        Me.txtSmallestPipeDiameter.Name = "txtSmallestPipeDiameter"
        Me.txtSmallestPipeDiameter.Size = New System.Drawing.Size(61, 20)
        Me.txtSmallestPipeDiameter.TabIndex = 47
        Me.txtSmallestPipeDiameter.Text = "0"
        '
        'lblSmallestPipeDiameter
        '
        Me.lblSmallestPipeDiameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSmallestPipeDiameter.Location = New System.Drawing.Point(7, 138)
        Me.lblSmallestPipeDiameter.Name = "lblSmallestPipeDiameter"
        Me.lblSmallestPipeDiameter.Size = New System.Drawing.Size(184, 22)
        Me.lblSmallestPipeDiameter.TabIndex = 46
        Me.lblSmallestPipeDiameter.Text = "Ignore Pipes of Diameter Less Than:"
        Me.lblSmallestPipeDiameter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSmallestPipeLengthUnits
        '
        Me.lblSmallestPipeLengthUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSmallestPipeLengthUnits.AutoSize = True
        Me.lblSmallestPipeLengthUnits.Location = New System.Drawing.Point(263, 118)
        Me.lblSmallestPipeLengthUnits.Name = "lblSmallestPipeLengthUnits"
        Me.lblSmallestPipeLengthUnits.Size = New System.Drawing.Size(16, 13)
        Me.lblSmallestPipeLengthUnits.TabIndex = 44
        Me.lblSmallestPipeLengthUnits.Text = "   "
        Me.lblSmallestPipeLengthUnits.Visible = False
        '
        'lblMinMaxPipeUnits
        '
        Me.lblMinMaxPipeUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMinMaxPipeUnits.AutoSize = True
        Me.lblMinMaxPipeUnits.Location = New System.Drawing.Point(328, 94)
        Me.lblMinMaxPipeUnits.Name = "lblMinMaxPipeUnits"
        Me.lblMinMaxPipeUnits.Size = New System.Drawing.Size(16, 13)
        Me.lblMinMaxPipeUnits.TabIndex = 43
        Me.lblMinMaxPipeUnits.Text = "   "
        '
        'chkAutoScale
        '
        Me.chkAutoScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoScale.AutoSize = True
        Me.chkAutoScale.Location = New System.Drawing.Point(261, 190)
        Me.chkAutoScale.Name = "chkAutoScale"
        Me.chkAutoScale.Size = New System.Drawing.Size(78, 17)
        Me.chkAutoScale.TabIndex = 40
        Me.chkAutoScale.Text = "Auto Scale"
        Me.chkAutoScale.UseVisualStyleBackColor = True
        '
        'txtIgnoredPipeCount
        '
        Me.txtIgnoredPipeCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtIgnoredPipeCount.Location = New System.Drawing.Point(194, 165)
        Me.txtIgnoredPipeCount.Name = "txtIgnoredPipeCount"
        Me.txtIgnoredPipeCount.ReadOnly = True
        Me.txtIgnoredPipeCount.Size = New System.Drawing.Size(61, 20)
        Me.txtIgnoredPipeCount.TabIndex = 36
        Me.txtIgnoredPipeCount.Text = "1"
        '
        'txtMaxPipe
        '
        Me.txtMaxPipe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMaxPipe.Location = New System.Drawing.Point(261, 91)
        Me.txtMaxPipe.Name = "txtMaxPipe"
        Me.txtMaxPipe.ReadOnly = True
        Me.txtMaxPipe.Size = New System.Drawing.Size(60, 20)
        Me.txtMaxPipe.TabIndex = 35
        Me.txtMaxPipe.Text = "0"
        '
        'txtMinPipe
        '
        Me.txtMinPipe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMinPipe.Location = New System.Drawing.Point(195, 91)
        Me.txtMinPipe.Name = "txtMinPipe"
        Me.txtMinPipe.ReadOnly = True
        Me.txtMinPipe.Size = New System.Drawing.Size(60, 20)
        Me.txtMinPipe.TabIndex = 33
        Me.txtMinPipe.Text = "0"
        '
        'lblMinMaxPipe
        '
        Me.lblMinMaxPipe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMinMaxPipe.Location = New System.Drawing.Point(7, 89)
        Me.lblMinMaxPipe.Name = "lblMinMaxPipe"
        Me.lblMinMaxPipe.Size = New System.Drawing.Size(128, 22)
        Me.lblMinMaxPipe.TabIndex = 30
        Me.lblMinMaxPipe.Text = "Min Pipe/Max Pipe:"
        Me.lblMinMaxPipe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIgnoredPipes
        '
        Me.lblIgnoredPipes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIgnoredPipes.AutoSize = True
        Me.lblIgnoredPipes.Location = New System.Drawing.Point(7, 168)
        Me.lblIgnoredPipes.Name = "lblIgnoredPipes"
        Me.lblIgnoredPipes.Size = New System.Drawing.Size(75, 13)
        Me.lblIgnoredPipes.TabIndex = 27
        Me.lblIgnoredPipes.Text = "Ignored Pipes:"
        '
        'txtScale
        '
        Me.txtScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtScale.Location = New System.Drawing.Point(194, 188)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(61, 20)
        Me.txtScale.TabIndex = 23
        Me.txtScale.Text = "100"
        '
        'lblScale
        '
        Me.lblScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblScale.Location = New System.Drawing.Point(7, 186)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(128, 22)
        Me.lblScale.TabIndex = 22
        Me.lblScale.Text = "Preferred Scale:"
        Me.lblScale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSmallestPipeLength
        '
        Me.txtSmallestPipeLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSmallestPipeLength.Location = New System.Drawing.Point(194, 115)
        Me.txtSmallestPipeLength.Name = "txtSmallestPipeLength"
        Me.txtSmallestPipeLength.Size = New System.Drawing.Size(61, 20)
        Me.txtSmallestPipeLength.TabIndex = 21
        Me.txtSmallestPipeLength.Text = "0"
        '
        'lblSmallestPipeLength
        '
        Me.lblSmallestPipeLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSmallestPipeLength.Location = New System.Drawing.Point(7, 113)
        Me.lblSmallestPipeLength.Name = "lblSmallestPipeLength"
        Me.lblSmallestPipeLength.Size = New System.Drawing.Size(173, 22)
        Me.lblSmallestPipeLength.TabIndex = 20
        Me.lblSmallestPipeLength.Text = "Ignore Pipes of Length Less Than:"
        Me.lblSmallestPipeLength.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMid
        '
        Me.pnlMid.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMid.Controls.Add(Me.grdPCFObjects)
        Me.pnlMid.Controls.Add(Me.Panel1)
        Me.pnlMid.Controls.Add(Me.Panel6)
        Me.pnlMid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMid.ForeColor = System.Drawing.Color.Black
        Me.pnlMid.Location = New System.Drawing.Point(0, 0)
        Me.pnlMid.Name = "pnlMid"
        Me.pnlMid.Size = New System.Drawing.Size(430, 270)
        Me.pnlMid.TabIndex = 31
        '
        'grdPCFObjects
        '
        Me.grdPCFObjects.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.grdPCFObjects.ColumnInfo = "10,1,0,0,0,110,Columns:1{Style:""Font:Microsoft Sans Serif, 8.25pt;Margins:1, 0, 0" &
    ", 0;TextEffect:Flat;TextDirection:Normal;Trimming:None;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "2{Style:""ComboList:""""..."""";" &
    """;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.grdPCFObjects.ContextMenuStrip = Me.cmGrd
        Me.grdPCFObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPCFObjects.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.grdPCFObjects.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.grdPCFObjects.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortShow
        Me.grdPCFObjects.ExtendLastCol = True
        Me.grdPCFObjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPCFObjects.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.grdPCFObjects.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.grdPCFObjects.Location = New System.Drawing.Point(0, 25)
        Me.grdPCFObjects.Name = "grdPCFObjects"
        Me.grdPCFObjects.NodeClosedPicture = Nothing
        Me.grdPCFObjects.NodeOpenPicture = Nothing
        Me.grdPCFObjects.OutlineCol = -1
        Me.grdPCFObjects.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.grdPCFObjects.Size = New System.Drawing.Size(430, 212)
        Me.grdPCFObjects.TabIndex = 14
        Me.grdPCFObjects.TreeColor = System.Drawing.Color.DarkGray
        '
        'cmGrd
        '
        Me.cmGrd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mSelectJct, Me.mSelectInvert, Me.mSelectNone, Me.ToolStripMenuItem1})
        Me.cmGrd.Name = "cmSelect"
        Me.cmGrd.Size = New System.Drawing.Size(156, 76)
        '
        'mSelectJct
        '
        Me.mSelectJct.DropDown = Me.cmSelect
        Me.mSelectJct.Name = "mSelectJct"
        Me.mSelectJct.Size = New System.Drawing.Size(155, 22)
        Me.mSelectJct.Text = "Select"
        '
        'cmSelect
        '
        Me.cmSelect.Name = "cmSelect"
        Me.cmSelect.OwnerItem = Me.mSelectJct
        Me.cmSelect.Size = New System.Drawing.Size(61, 4)
        '
        'mSelectInvert
        '
        Me.mSelectInvert.Name = "mSelectInvert"
        Me.mSelectInvert.Size = New System.Drawing.Size(155, 22)
        Me.mSelectInvert.Text = "Invert Selection"
        '
        'mSelectNone
        '
        Me.mSelectNone.Name = "mSelectNone"
        Me.mSelectNone.Size = New System.Drawing.Size(155, 22)
        Me.mSelectNone.Text = "Select None"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 6)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnProperties)
        Me.Panel1.Controls.Add(Me.btn_CaesarProperties)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Panel1.Size = New System.Drawing.Size(430, 25)
        Me.Panel1.TabIndex = 35
        '
        'btnProperties
        '
        Me.btnProperties.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnProperties.Location = New System.Drawing.Point(0, 2)
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.Size = New System.Drawing.Size(117, 21)
        Me.btnProperties.TabIndex = 31
        Me.btnProperties.Text = "Property Window"
        Me.btnProperties.UseVisualStyleBackColor = True
        '
        'btn_CaesarProperties
        '
        Me.btn_CaesarProperties.Dock = System.Windows.Forms.DockStyle.Right
        Me.btn_CaesarProperties.Enabled = False
        Me.btn_CaesarProperties.Location = New System.Drawing.Point(337, 2)
        Me.btn_CaesarProperties.Name = "btn_CaesarProperties"
        Me.btn_CaesarProperties.Size = New System.Drawing.Size(93, 21)
        Me.btn_CaesarProperties.TabIndex = 30
        Me.btn_CaesarProperties.Text = "CAESAR II Info"
        Me.btn_CaesarProperties.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.chkShowIgnored)
        Me.Panel6.Controls.Add(Me.RenveviaButtonSplit1)
        Me.Panel6.Controls.Add(Me.btnSelectNone)
        Me.Panel6.Controls.Add(Me.btnSelectInvert)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 237)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(430, 33)
        Me.Panel6.TabIndex = 33
        '
        'chkShowIgnored
        '
        Me.chkShowIgnored.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowIgnored.AutoSize = True
        Me.chkShowIgnored.Location = New System.Drawing.Point(299, 8)
        Me.chkShowIgnored.Name = "chkShowIgnored"
        Me.chkShowIgnored.Size = New System.Drawing.Size(131, 17)
        Me.chkShowIgnored.TabIndex = 41
        Me.chkShowIgnored.Text = "Show Ignored Objects"
        Me.chkShowIgnored.UseVisualStyleBackColor = True
        '
        'RenveviaButtonSplit1
        '
        Me.RenveviaButtonSplit1.AutoSize = True
        Me.RenveviaButtonSplit1.ContextMenuStrip = Me.cmSelect
        Me.RenveviaButtonSplit1.Location = New System.Drawing.Point(3, 4)
        Me.RenveviaButtonSplit1.Name = "RenveviaButtonSplit1"
        Me.RenveviaButtonSplit1.Size = New System.Drawing.Size(87, 25)
        Me.RenveviaButtonSplit1.SplitMenu = Nothing
        Me.RenveviaButtonSplit1.SplitMenuStrip = Me.cmSelect
        Me.RenveviaButtonSplit1.TabIndex = 3
        Me.RenveviaButtonSplit1.Text = "Select All"
        Me.RenveviaButtonSplit1.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.lstFiles)
        Me.pnlTop.Controls.Add(Me.Panel3)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.ForeColor = System.Drawing.Color.Black
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(430, 30)
        Me.pnlTop.TabIndex = 21
        '
        'lstFiles
        '
        Me.lstFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.IntegralHeight = False
        Me.lstFiles.Location = New System.Drawing.Point(0, 28)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(430, 2)
        Me.lstFiles.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtFolder)
        Me.Panel3.Controls.Add(Me.btnFolder)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(430, 28)
        Me.Panel3.TabIndex = 5
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.Location = New System.Drawing.Point(2, 3)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(389, 20)
        Me.txtFolder.TabIndex = 2
        '
        'btnFolder
        '
        Me.btnFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolder.Location = New System.Drawing.Point(397, 3)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(28, 20)
        Me.btnFolder.TabIndex = 3
        Me.btnFolder.Text = "..."
        '
        'NVB_Status
        '
        Me.NVB_Status.ActiveGroup = Me.GRP_Folder
        Me.NVB_Status.Appearance.Background.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.NVB_Status.Appearance.Background.Options.UseForeColor = True
        Me.NVB_Status.Appearance.GroupHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NVB_Status.Appearance.GroupHeader.Options.UseFont = True
        Me.NVB_Status.BackColor = System.Drawing.SystemColors.Control
        Me.NVB_Status.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NVB_Status.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NVB_Status.Controls.Add(Me.NavBarGroupControlContainer2)
        Me.NVB_Status.Controls.Add(Me.NavBarGroupControlContainer5)
        Me.NVB_Status.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NVB_Status.ExplorerBarGroupInterval = 0
        Me.NVB_Status.ExplorerBarGroupOuterIndent = 0
        Me.NVB_Status.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.NVB_Status.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.GRP_Folder, Me.GRP_Objects, Me.GRP_Options})
        Me.NVB_Status.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.NVB_Status.Location = New System.Drawing.Point(0, 0)
        Me.NVB_Status.Name = "NVB_Status"
        Me.NVB_Status.OptionsNavPane.ExpandedWidth = 430
        Me.NVB_Status.ShowIcons = DevExpress.Utils.DefaultBoolean.[True]
        Me.NVB_Status.Size = New System.Drawing.Size(430, 803)
        Me.NVB_Status.TabIndex = 276
        Me.NVB_Status.Text = "NavBarControl1"
        '
        'GRP_Folder
        '
        Me.GRP_Folder.Caption = "File(s) Selection"
        Me.GRP_Folder.ControlContainer = Me.NavBarGroupControlContainer1
        Me.GRP_Folder.Expanded = True
        Me.GRP_Folder.GroupClientHeight = 30
        Me.GRP_Folder.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.GRP_Folder.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.GRP_Folder.Name = "GRP_Folder"
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarGroupControlContainer1.Appearance.Options.UseBackColor = True
        Me.NavBarGroupControlContainer1.Controls.Add(Me.pnlTop)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(430, 30)
        Me.NavBarGroupControlContainer1.TabIndex = 0
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarItem1.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.NavBarItem1.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.NavBarItem1.Appearance.Options.UseBackColor = True
        Me.NavBarItem1.Appearance.Options.UseBorderColor = True
        Me.NavBarItem1.Caption = "NavBarItem1"
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'NavBarGroupControlContainer2
        '
        Me.NavBarGroupControlContainer2.Controls.Add(Me.pnlOptions)
        Me.NavBarGroupControlContainer2.Name = "NavBarGroupControlContainer2"
        Me.NavBarGroupControlContainer2.Size = New System.Drawing.Size(430, 345)
        Me.NavBarGroupControlContainer2.TabIndex = 1
        '
        'NavBarGroupControlContainer5
        '
        Me.NavBarGroupControlContainer5.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarGroupControlContainer5.Appearance.Options.UseBackColor = True
        Me.NavBarGroupControlContainer5.Controls.Add(Me.pnlMid)
        Me.NavBarGroupControlContainer5.Name = "NavBarGroupControlContainer5"
        Me.NavBarGroupControlContainer5.Size = New System.Drawing.Size(430, 270)
        Me.NavBarGroupControlContainer5.TabIndex = 5
        '
        'GRP_Objects
        '
        Me.GRP_Objects.Caption = "Object List"
        Me.GRP_Objects.ControlContainer = Me.NavBarGroupControlContainer5
        Me.GRP_Objects.Expanded = True
        Me.GRP_Objects.GroupClientHeight = 270
        Me.GRP_Objects.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.GRP_Objects.ImageOptions.SmallImage = My.Resources.Resources.aft16_jctnotSelect
        Me.GRP_Objects.Name = "GRP_Objects"
        '
        'GRP_Options
        '
        Me.GRP_Options.Caption = "Options"
        Me.GRP_Options.ControlContainer = Me.NavBarGroupControlContainer2
        Me.GRP_Options.Expanded = True
        Me.GRP_Options.GroupClientHeight = 345
        Me.GRP_Options.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.GRP_Options.Name = "GRP_Options"
        '
        'pnlAllCollapse
        '
        Me.pnlAllCollapse.Controls.Add(Me.NVB_Status)
        Me.pnlAllCollapse.Controls.Add(Me.pnlBottom)
        Me.pnlAllCollapse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAllCollapse.Location = New System.Drawing.Point(0, 0)
        Me.pnlAllCollapse.Name = "pnlAllCollapse"
        Me.pnlAllCollapse.Size = New System.Drawing.Size(430, 841)
        Me.pnlAllCollapse.TabIndex = 32
        '
        'pnlAll
        '
        Me.pnlAll.Controls.Add(Me.pnlAllCollapse)
        Me.pnlAll.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAll.Location = New System.Drawing.Point(0, 0)
        Me.pnlAll.Name = "pnlAll"
        Me.pnlAll.Size = New System.Drawing.Size(430, 841)
        Me.pnlAll.TabIndex = 33
        '
        'TreeList_Pipes
        '
        Me.TreeList_Pipes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList_Pipes.ColumnPanelRowHeight = 40
        Me.TreeList_Pipes.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_JctName, Me.cl_JctUniqueIndex, Me.cl_UpstreamDisplay, Me.cl_Upstream, Me.cl_Reverse, Me.Cl_DownstreamDisplay, Me.cl_Downstream})
        Me.TreeList_Pipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList_Pipes.Location = New System.Drawing.Point(3, 3)
        Me.TreeList_Pipes.LookAndFeel.SkinName = "Office 2019 White"
        Me.TreeList_Pipes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeList_Pipes.Name = "TreeList_Pipes"
        Me.TreeList_Pipes.OptionsBehavior.PopulateServiceColumns = True
        Me.TreeList_Pipes.OptionsCustomization.AllowBandMoving = False
        Me.TreeList_Pipes.OptionsCustomization.AllowBandResizing = False
        Me.TreeList_Pipes.OptionsCustomization.AllowColumnMoving = False
        Me.TreeList_Pipes.OptionsCustomization.AllowFilter = False
        Me.TreeList_Pipes.OptionsFilter.AllowAutoFilterConditionChange = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Pipes.OptionsFilter.AllowFilterEditor = False
        Me.TreeList_Pipes.OptionsFilter.AllowMRUFilterList = False
        Me.TreeList_Pipes.OptionsFind.AllowFindPanel = False
        Me.TreeList_Pipes.OptionsMenu.EnableColumnMenu = False
        Me.TreeList_Pipes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeList_Pipes.OptionsSelection.EnableAppearanceHotTrackedRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.TreeList_Pipes.OptionsSelection.MultiSelect = True
        Me.TreeList_Pipes.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList_Pipes.OptionsView.ShowButtons = False
        Me.TreeList_Pipes.OptionsView.ShowHorzLines = False
        Me.TreeList_Pipes.OptionsView.ShowIndicator = False
        Me.TreeList_Pipes.OptionsView.ShowRoot = False
        Me.TreeList_Pipes.OptionsView.ShowTreeLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Pipes.OptionsView.ShowVertLines = False
        Me.TreeList_Pipes.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorEdit1, Me.RepositoryItemTrackBar1, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit4, Me.RepositoryItemButtonEdit1, Me.RepositoryItemToggleSwitch1})
        Me.TreeList_Pipes.Size = New System.Drawing.Size(408, 304)
        Me.TreeList_Pipes.TabIndex = 34
        '
        'cl_JctName
        '
        Me.cl_JctName.AppearanceHeader.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctName.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctName.AppearanceHeader.Options.UseBorderColor = True
        Me.cl_JctName.AppearanceHeader.Options.UseForeColor = True
        Me.cl_JctName.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctName.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.cl_JctName.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cl_JctName.Caption = "Pipe"
        Me.cl_JctName.FieldName = "Pipe"
        Me.cl_JctName.Name = "cl_JctName"
        Me.cl_JctName.OptionsColumn.AllowEdit = False
        Me.cl_JctName.OptionsColumn.AllowSort = False
        Me.cl_JctName.OptionsFilter.AllowAutoFilter = False
        Me.cl_JctName.OptionsFilter.AllowFilter = False
        Me.cl_JctName.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.cl_JctName.Visible = True
        Me.cl_JctName.VisibleIndex = 0
        Me.cl_JctName.Width = 156
        '
        'cl_JctUniqueIndex
        '
        Me.cl_JctUniqueIndex.Caption = "TreeListColumn1"
        Me.cl_JctUniqueIndex.FieldName = "JctUniqueIndex"
        Me.cl_JctUniqueIndex.Name = "cl_JctUniqueIndex"
        '
        'cl_UpstreamDisplay
        '
        Me.cl_UpstreamDisplay.AppearanceCell.Options.UseTextOptions = True
        Me.cl_UpstreamDisplay.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cl_UpstreamDisplay.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_UpstreamDisplay.AppearanceHeader.Options.UseForeColor = True
        Me.cl_UpstreamDisplay.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_UpstreamDisplay.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cl_UpstreamDisplay.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cl_UpstreamDisplay.Caption = "Upstream"
        Me.cl_UpstreamDisplay.FieldName = "Upstream"
        Me.cl_UpstreamDisplay.MaxWidth = 100
        Me.cl_UpstreamDisplay.MinWidth = 100
        Me.cl_UpstreamDisplay.Name = "cl_UpstreamDisplay"
        Me.cl_UpstreamDisplay.OptionsColumn.AllowEdit = False
        Me.cl_UpstreamDisplay.OptionsColumn.AllowSort = False
        Me.cl_UpstreamDisplay.UnboundDataType = GetType(String)
        Me.cl_UpstreamDisplay.Visible = True
        Me.cl_UpstreamDisplay.VisibleIndex = 1
        Me.cl_UpstreamDisplay.Width = 100
        '
        'cl_Upstream
        '
        Me.cl_Upstream.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_Upstream.AppearanceHeader.Options.UseForeColor = True
        Me.cl_Upstream.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_Upstream.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cl_Upstream.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cl_Upstream.FieldName = "UpstreamHidden"
        Me.cl_Upstream.MaxWidth = 75
        Me.cl_Upstream.MinWidth = 75
        Me.cl_Upstream.Name = "cl_Upstream"
        Me.cl_Upstream.OptionsColumn.AllowEdit = False
        Me.cl_Upstream.OptionsColumn.AllowSort = False
        Me.cl_Upstream.OptionsFilter.AllowAutoFilter = False
        Me.cl_Upstream.OptionsFilter.AllowFilter = False
        '
        'cl_Reverse
        '
        Me.cl_Reverse.Caption = " "
        Me.cl_Reverse.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.cl_Reverse.FieldName = " "
        Me.cl_Reverse.MaxWidth = 50
        Me.cl_Reverse.MinWidth = 50
        Me.cl_Reverse.Name = "cl_Reverse"
        Me.cl_Reverse.OptionsColumn.AllowSort = False
        Me.cl_Reverse.Visible = True
        Me.cl_Reverse.VisibleIndex = 2
        Me.cl_Reverse.Width = 50
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AppearanceReadOnly.BackColor = System.Drawing.Color.Silver
        Me.RepositoryItemButtonEdit1.AppearanceReadOnly.Options.UseBackColor = True
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        EditorButtonImageOptions1.Image = My.Resources.Resources.aft16_reverse
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        Me.RepositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'Cl_DownstreamDisplay
        '
        Me.Cl_DownstreamDisplay.AppearanceCell.Options.UseTextOptions = True
        Me.Cl_DownstreamDisplay.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Cl_DownstreamDisplay.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Cl_DownstreamDisplay.AppearanceHeader.Options.UseForeColor = True
        Me.Cl_DownstreamDisplay.AppearanceHeader.Options.UseTextOptions = True
        Me.Cl_DownstreamDisplay.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Cl_DownstreamDisplay.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.Cl_DownstreamDisplay.Caption = "Downstream"
        Me.Cl_DownstreamDisplay.FieldName = "Cl_DownstreamDisplay"
        Me.Cl_DownstreamDisplay.MaxWidth = 100
        Me.Cl_DownstreamDisplay.MinWidth = 100
        Me.Cl_DownstreamDisplay.Name = "Cl_DownstreamDisplay"
        Me.Cl_DownstreamDisplay.OptionsColumn.AllowEdit = False
        Me.Cl_DownstreamDisplay.OptionsColumn.AllowSort = False
        Me.Cl_DownstreamDisplay.UnboundDataType = GetType(String)
        Me.Cl_DownstreamDisplay.Visible = True
        Me.Cl_DownstreamDisplay.VisibleIndex = 3
        Me.Cl_DownstreamDisplay.Width = 100
        '
        'cl_Downstream
        '
        Me.cl_Downstream.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_Downstream.AppearanceHeader.Options.UseForeColor = True
        Me.cl_Downstream.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_Downstream.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cl_Downstream.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cl_Downstream.FieldName = "DownstreamHidden"
        Me.cl_Downstream.MaxWidth = 75
        Me.cl_Downstream.MinWidth = 75
        Me.cl_Downstream.Name = "cl_Downstream"
        Me.cl_Downstream.OptionsColumn.AllowEdit = False
        Me.cl_Downstream.OptionsColumn.AllowSort = False
        Me.cl_Downstream.OptionsFilter.AllowAutoFilter = False
        Me.cl_Downstream.OptionsFilter.AllowFilter = False
        '
        'RepositoryItemColorEdit1
        '
        Me.RepositoryItemColorEdit1.AutoHeight = False
        Me.RepositoryItemColorEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemColorEdit1.Name = "RepositoryItemColorEdit1"
        '
        'RepositoryItemTrackBar1
        '
        Me.RepositoryItemTrackBar1.LabelAppearance.Options.UseTextOptions = True
        Me.RepositoryItemTrackBar1.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemTrackBar1.LargeChange = 2
        Me.RepositoryItemTrackBar1.Minimum = 1
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        Me.RepositoryItemTrackBar1.TickFrequency = 2
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'RepositoryItemCheckEdit4
        '
        Me.RepositoryItemCheckEdit4.AutoHeight = False
        Me.RepositoryItemCheckEdit4.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.SvgToggle1
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit4.Name = "RepositoryItemCheckEdit4"
        '
        'RepositoryItemToggleSwitch1
        '
        Me.RepositoryItemToggleSwitch1.AutoHeight = False
        Me.RepositoryItemToggleSwitch1.Name = "RepositoryItemToggleSwitch1"
        Me.RepositoryItemToggleSwitch1.OffText = "Off"
        Me.RepositoryItemToggleSwitch1.OnText = "On"
        '
        'PNL_UpstreamDownstream
        '
        Me.PNL_UpstreamDownstream.Controls.Add(Me.TreeList_Pipes)
        Me.PNL_UpstreamDownstream.Controls.Add(Me.BTN_CloseUpstreamDownstream)
        Me.PNL_UpstreamDownstream.Location = New System.Drawing.Point(920, 184)
        Me.PNL_UpstreamDownstream.Name = "PNL_UpstreamDownstream"
        Me.PNL_UpstreamDownstream.Padding = New System.Windows.Forms.Padding(3, 3, 3, 30)
        Me.PNL_UpstreamDownstream.Size = New System.Drawing.Size(414, 337)
        Me.PNL_UpstreamDownstream.TabIndex = 44
        Me.PNL_UpstreamDownstream.Visible = False
        '
        'BTN_CloseUpstreamDownstream
        '
        Me.BTN_CloseUpstreamDownstream.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_CloseUpstreamDownstream.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_CloseUpstreamDownstream.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_CloseUpstreamDownstream.Location = New System.Drawing.Point(345, 310)
        Me.BTN_CloseUpstreamDownstream.Name = "BTN_CloseUpstreamDownstream"
        Me.BTN_CloseUpstreamDownstream.Size = New System.Drawing.Size(66, 24)
        Me.BTN_CloseUpstreamDownstream.TabIndex = 20
        Me.BTN_CloseUpstreamDownstream.Text = "Close"
        Me.BTN_CloseUpstreamDownstream.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_CloseUpstreamDownstream.UseVisualStyleBackColor = True
        '
        'PNL_PipeSpecs
        '
        Me.PNL_PipeSpecs.Controls.Add(Me.LBL_LinkMaterialsWarning)
        Me.PNL_PipeSpecs.Controls.Add(Me.PIC_LinkMaterialsWarning)
        Me.PNL_PipeSpecs.Controls.Add(Me.CMB_PipeSpec)
        Me.PNL_PipeSpecs.Controls.Add(Me.LBL_PipeSpec)
        Me.PNL_PipeSpecs.Controls.Add(Me.CMB_FrictionUnits)
        Me.PNL_PipeSpecs.Controls.Add(Me.TXT_Friction)
        Me.PNL_PipeSpecs.Controls.Add(Me.CMB_FrictionType)
        Me.PNL_PipeSpecs.Controls.Add(Me.LBL_Roughness)
        Me.PNL_PipeSpecs.Controls.Add(Me.GRD_PipeSpecs)
        Me.PNL_PipeSpecs.Controls.Add(Me.BTN_ClosePipeSpecs)
        Me.PNL_PipeSpecs.Location = New System.Drawing.Point(1386, 178)
        Me.PNL_PipeSpecs.Name = "PNL_PipeSpecs"
        Me.PNL_PipeSpecs.Size = New System.Drawing.Size(414, 343)
        Me.PNL_PipeSpecs.TabIndex = 45
        Me.PNL_PipeSpecs.Visible = False
        '
        'CMB_PipeSpec
        '
        Me.CMB_PipeSpec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PipeSpec.FormattingEnabled = True
        Me.CMB_PipeSpec.Location = New System.Drawing.Point(6, 45)
        Me.CMB_PipeSpec.Name = "CMB_PipeSpec"
        Me.CMB_PipeSpec.Size = New System.Drawing.Size(195, 21)
        Me.CMB_PipeSpec.TabIndex = 28
        '
        'LBL_PipeSpec
        '
        Me.LBL_PipeSpec.AutoSize = True
        Me.LBL_PipeSpec.Location = New System.Drawing.Point(6, 29)
        Me.LBL_PipeSpec.Name = "LBL_PipeSpec"
        Me.LBL_PipeSpec.Size = New System.Drawing.Size(67, 13)
        Me.LBL_PipeSpec.TabIndex = 27
        Me.LBL_PipeSpec.Text = "Piping Spec:"
        '
        'CMB_FrictionUnits
        '
        Me.CMB_FrictionUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FrictionUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FrictionUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FrictionUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FrictionUnits.Location = New System.Drawing.Point(298, 46)
        Me.CMB_FrictionUnits.Name = "CMB_FrictionUnits"
        Me.CMB_FrictionUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FrictionUnits.Size = New System.Drawing.Size(102, 21)
        Me.CMB_FrictionUnits.TabIndex = 26
        '
        'TXT_Friction
        '
        Me.TXT_Friction.AcceptsReturn = True
        Me.TXT_Friction.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Friction.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Friction.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Friction.Location = New System.Drawing.Point(207, 46)
        Me.TXT_Friction.MaxLength = 0
        Me.TXT_Friction.Name = "TXT_Friction"
        Me.TXT_Friction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Friction.Size = New System.Drawing.Size(87, 20)
        Me.TXT_Friction.TabIndex = 25
        '
        'CMB_FrictionType
        '
        Me.CMB_FrictionType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FrictionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FrictionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FrictionType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FrictionType.Location = New System.Drawing.Point(207, 22)
        Me.CMB_FrictionType.Name = "CMB_FrictionType"
        Me.CMB_FrictionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FrictionType.Size = New System.Drawing.Size(193, 21)
        Me.CMB_FrictionType.TabIndex = 24
        '
        'LBL_Roughness
        '
        Me.LBL_Roughness.AutoSize = True
        Me.LBL_Roughness.Location = New System.Drawing.Point(204, 6)
        Me.LBL_Roughness.Name = "LBL_Roughness"
        Me.LBL_Roughness.Size = New System.Drawing.Size(104, 13)
        Me.LBL_Roughness.TabIndex = 23
        Me.LBL_Roughness.Text = "Material Roughness:"
        '
        'GRD_PipeSpecs
        '
        Me.GRD_PipeSpecs.Cols = 3
        Me.GRD_PipeSpecs.ColumnInfo = resources.GetString("GRD_PipeSpecs.ColumnInfo")
        Me.GRD_PipeSpecs.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_PipeSpecs.FixedCols = 0
        Me.GRD_PipeSpecs.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PipeSpecs.Location = New System.Drawing.Point(3, 72)
        Me.GRD_PipeSpecs.Name = "GRD_PipeSpecs"
        Me.GRD_PipeSpecs.NodeClosedPicture = Nothing
        Me.GRD_PipeSpecs.NodeOpenPicture = Nothing
        Me.GRD_PipeSpecs.OutlineCol = -1
        Me.GRD_PipeSpecs.Size = New System.Drawing.Size(408, 241)
        Me.GRD_PipeSpecs.TabIndex = 22
        Me.GRD_PipeSpecs.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_ClosePipeSpecs
        '
        Me.BTN_ClosePipeSpecs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_ClosePipeSpecs.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_ClosePipeSpecs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_ClosePipeSpecs.Location = New System.Drawing.Point(345, 316)
        Me.BTN_ClosePipeSpecs.Name = "BTN_ClosePipeSpecs"
        Me.BTN_ClosePipeSpecs.Size = New System.Drawing.Size(66, 24)
        Me.BTN_ClosePipeSpecs.TabIndex = 21
        Me.BTN_ClosePipeSpecs.Text = "Close"
        Me.BTN_ClosePipeSpecs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_ClosePipeSpecs.UseVisualStyleBackColor = True
        '
        'TransferPipeLayout_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1556, 858)
        Me.ControlBox = False
        Me.Controls.Add(Me.PNL_PipeSpecs)
        Me.Controls.Add(Me.PNL_UpstreamDownstream)
        Me.Controls.Add(Me.pnlAll)
        Me.Controls.Add(Me.pnlProps)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TransferPipeLayout_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Import Piping Component File"
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.PIC_LinkMaterialsWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProps.ResumeLayout(False)
        Me.pnlProps.PerformLayout()
        Me.pnlOptions.ResumeLayout(False)
        Me.frm_options.ResumeLayout(False)
        Me.frm_options.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlMid.ResumeLayout(False)
        CType(Me.grdPCFObjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmGrd.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.NVB_Status, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NVB_Status.ResumeLayout(False)
        Me.NavBarGroupControlContainer1.ResumeLayout(False)
        Me.NavBarGroupControlContainer2.ResumeLayout(False)
        Me.NavBarGroupControlContainer5.ResumeLayout(False)
        Me.pnlAllCollapse.ResumeLayout(False)
        Me.pnlAll.ResumeLayout(False)
        CType(Me.TreeList_Pipes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemToggleSwitch1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_UpstreamDownstream.ResumeLayout(False)
        Me.PNL_PipeSpecs.ResumeLayout(False)
        Me.PNL_PipeSpecs.PerformLayout()
        CType(Me.GRD_PipeSpecs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
