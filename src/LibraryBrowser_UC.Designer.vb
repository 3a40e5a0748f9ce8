Partial Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CHK_ShowPipeMaterials = New System.Windows.Forms.CheckBox()
        Me.CHK_ShowFluids = New System.Windows.Forms.CheckBox()
        Me.CHK_ShowJunctions = New System.Windows.Forms.CheckBox()
        Me.CHK_ShowFittings = New System.Windows.Forms.CheckBox()
        Me.CHK_ShowInsulation = New System.Windows.Forms.CheckBox()
        Me.AccordionContentContainer1 = New DevExpress.XtraBars.Navigation.AccordionContentContainer()
        Me.AccordionControlElement1 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_Misc = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_ANS = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_LibraryInfo = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.mContentTypes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mCreateJunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCreateFitting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCreateFluid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCreateInsulation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCreatePipeMaterial = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRP_ContentInfo = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.PNL_MainControls = New System.Windows.Forms.Panel()
        Me.LBL_ConnectionNote = New System.Windows.Forms.Label()
        Me.BTN_Search = New System.Windows.Forms.Button()
        Me.BTN_OtherActions = New CodeBase.AFTButtonSplit()
        Me.mActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mEditContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mMoveContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopyContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDeleteContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mRemoveLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSep = New System.Windows.Forms.ToolStripSeparator()
        Me.mConnectAllPipeMaterials = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDisconnectAllPipeMaterials = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_Filter = New System.Windows.Forms.Button()
        Me.BTN_ContractAll = New System.Windows.Forms.Button()
        Me.BTN_ExpandAll = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXT_Search = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.LBL_SelectedInfoHeader = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LSB_LibraryInfo = New System.Windows.Forms.ListBox()
        Me.PNL_NavSeparator = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PNL_HeaderSeparator = New System.Windows.Forms.Panel()
        Me.TVW_LibrariesConnected = New System.Windows.Forms.TreeView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_SetDefaults = New System.Windows.Forms.Button()
        Me.BTN_UserDefaults = New System.Windows.Forms.Button()
        Me.BTN_BrowseCostLib = New System.Windows.Forms.Button()
        Me.FlyoutPanel1 = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl()
        Me.CHK_ShowSolids = New System.Windows.Forms.CheckBox()
        Me.BTN_CreateNewLibrary = New System.Windows.Forms.Button()
        Me.BTN_BrowseLibraries = New System.Windows.Forms.Button()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem4 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup3 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem6 = New DevExpress.XtraNavBar.NavBarItem()
        Me.TIM_Search = New System.Windows.Forms.Timer(Me.components)
        Me.mContentTypes.SuspendLayout()
        Me.PNL_MainControls.SuspendLayout()
        Me.mActions.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.FlyoutPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanel1.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHK_ShowPipeMaterials
        '
        Me.CHK_ShowPipeMaterials.AutoSize = True
        Me.CHK_ShowPipeMaterials.Location = New System.Drawing.Point(4, 5)
        Me.CHK_ShowPipeMaterials.Margin = New System.Windows.Forms.Padding(2)
        Me.CHK_ShowPipeMaterials.Name = "CHK_ShowPipeMaterials"
        Me.CHK_ShowPipeMaterials.Size = New System.Drawing.Size(92, 17)
        Me.CHK_ShowPipeMaterials.TabIndex = 1
        Me.CHK_ShowPipeMaterials.Text = "Pipe Materials"
        Me.CHK_ShowPipeMaterials.UseVisualStyleBackColor = True
        '
        'CHK_ShowFluids
        '
        Me.CHK_ShowFluids.AutoSize = True
        Me.CHK_ShowFluids.Location = New System.Drawing.Point(112, 5)
        Me.CHK_ShowFluids.Margin = New System.Windows.Forms.Padding(2)
        Me.CHK_ShowFluids.Name = "CHK_ShowFluids"
        Me.CHK_ShowFluids.Size = New System.Drawing.Size(53, 17)
        Me.CHK_ShowFluids.TabIndex = 2
        Me.CHK_ShowFluids.Text = "Fluids"
        Me.CHK_ShowFluids.UseVisualStyleBackColor = True
        '
        'CHK_ShowJunctions
        '
        Me.CHK_ShowJunctions.AutoSize = True
        Me.CHK_ShowJunctions.Location = New System.Drawing.Point(184, 5)
        Me.CHK_ShowJunctions.Margin = New System.Windows.Forms.Padding(2)
        Me.CHK_ShowJunctions.Name = "CHK_ShowJunctions"
        Me.CHK_ShowJunctions.Size = New System.Drawing.Size(71, 17)
        Me.CHK_ShowJunctions.TabIndex = 3
        Me.CHK_ShowJunctions.Text = "Junctions"
        Me.CHK_ShowJunctions.UseVisualStyleBackColor = True
        '
        'CHK_ShowFittings
        '
        Me.CHK_ShowFittings.AutoSize = True
        Me.CHK_ShowFittings.Location = New System.Drawing.Point(4, 27)
        Me.CHK_ShowFittings.Margin = New System.Windows.Forms.Padding(2)
        Me.CHK_ShowFittings.Name = "CHK_ShowFittings"
        Me.CHK_ShowFittings.Size = New System.Drawing.Size(104, 17)
        Me.CHK_ShowFittings.TabIndex = 4
        Me.CHK_ShowFittings.Text = "Fittings && Losses"
        Me.CHK_ShowFittings.UseVisualStyleBackColor = True
        '
        'CHK_ShowInsulation
        '
        Me.CHK_ShowInsulation.AutoSize = True
        Me.CHK_ShowInsulation.Location = New System.Drawing.Point(112, 27)
        Me.CHK_ShowInsulation.Margin = New System.Windows.Forms.Padding(2)
        Me.CHK_ShowInsulation.Name = "CHK_ShowInsulation"
        Me.CHK_ShowInsulation.Size = New System.Drawing.Size(71, 17)
        Me.CHK_ShowInsulation.TabIndex = 5
        Me.CHK_ShowInsulation.Text = "Insulation"
        Me.CHK_ShowInsulation.UseVisualStyleBackColor = True
        '
        'AccordionContentContainer1
        '
        Me.AccordionContentContainer1.Name = "AccordionContentContainer1"
        Me.AccordionContentContainer1.Size = New System.Drawing.Size(413, 76)
        Me.AccordionContentContainer1.TabIndex = 1
        '
        'AccordionControlElement1
        '
        Me.AccordionControlElement1.ContentContainer = Me.AccordionContentContainer1
        Me.AccordionControlElement1.Expanded = True
        Me.AccordionControlElement1.Name = "AccordionControlElement1"
        Me.AccordionControlElement1.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AccordionControlElement1.Text = "Element1"
        '
        'GRP_Misc
        '
        Me.GRP_Misc.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Misc.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_Misc.Expanded = True
        Me.GRP_Misc.Name = "GRP_Misc"
        Me.GRP_Misc.Text = "Miscellaneous"
        '
        'GRP_ANS
        '
        Me.GRP_ANS.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_ANS.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_ANS.Expanded = True
        Me.GRP_ANS.Name = "GRP_ANS"
        Me.GRP_ANS.Text = "Automatic Sizing"
        '
        'GRP_LibraryInfo
        '
        Me.GRP_LibraryInfo.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_LibraryInfo.Appearance.BorderColor = System.Drawing.Color.Black
        Me.GRP_LibraryInfo.Appearance.Options.UseBackColor = True
        Me.GRP_LibraryInfo.Appearance.Options.UseBorderColor = True
        Me.GRP_LibraryInfo.Caption = "Selected Library Information"
        Me.GRP_LibraryInfo.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.GRP_LibraryInfo.Name = "GRP_LibraryInfo"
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
        'mContentTypes
        '
        Me.mContentTypes.AutoSize = False
        Me.mContentTypes.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mContentTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mCreateJunction, Me.mCreateFitting, Me.mCreateFluid, Me.mCreateInsulation, Me.mCreatePipeMaterial})
        Me.mContentTypes.Name = "mLibraryTypes"
        Me.mContentTypes.Size = New System.Drawing.Size(243, 136)
        '
        'mCreateJunction
        '
        Me.mCreateJunction.AutoSize = False
        Me.mCreateJunction.Name = "mCreateJunction"
        Me.mCreateJunction.Size = New System.Drawing.Size(243, 22)
        Me.mCreateJunction.Text = "Component"
        '
        'mCreateFitting
        '
        Me.mCreateFitting.AutoSize = False
        Me.mCreateFitting.Name = "mCreateFitting"
        Me.mCreateFitting.Size = New System.Drawing.Size(243, 22)
        Me.mCreateFitting.Text = "Fittings && Losses"
        '
        'mCreateFluid
        '
        Me.mCreateFluid.AutoSize = False
        Me.mCreateFluid.Name = "mCreateFluid"
        Me.mCreateFluid.Size = New System.Drawing.Size(243, 22)
        Me.mCreateFluid.Text = "Fluid"
        '
        'mCreateInsulation
        '
        Me.mCreateInsulation.AutoSize = False
        Me.mCreateInsulation.Name = "mCreateInsulation"
        Me.mCreateInsulation.Size = New System.Drawing.Size(243, 22)
        Me.mCreateInsulation.Text = "Insulation"
        '
        'mCreatePipeMaterial
        '
        Me.mCreatePipeMaterial.AutoSize = False
        Me.mCreatePipeMaterial.Name = "mCreatePipeMaterial"
        Me.mCreatePipeMaterial.Size = New System.Drawing.Size(243, 22)
        Me.mCreatePipeMaterial.Text = "Pipe Material"
        '
        'GRP_ContentInfo
        '
        Me.GRP_ContentInfo.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_ContentInfo.Appearance.BorderColor = System.Drawing.Color.Black
        Me.GRP_ContentInfo.Appearance.Options.UseBackColor = True
        Me.GRP_ContentInfo.Appearance.Options.UseBorderColor = True
        Me.GRP_ContentInfo.Caption = "Selected Content Information"
        Me.GRP_ContentInfo.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem3)})
        Me.GRP_ContentInfo.Name = "GRP_ContentInfo"
        '
        'NavBarItem3
        '
        Me.NavBarItem3.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarItem3.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.NavBarItem3.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.NavBarItem3.Appearance.Options.UseBackColor = True
        Me.NavBarItem3.Appearance.Options.UseBorderColor = True
        Me.NavBarItem3.Caption = "NavBarItem1"
        Me.NavBarItem3.Name = "NavBarItem3"
        '
        'PNL_MainControls
        '
        Me.PNL_MainControls.Controls.Add(Me.LBL_ConnectionNote)
        Me.PNL_MainControls.Controls.Add(Me.BTN_Search)
        Me.PNL_MainControls.Controls.Add(Me.BTN_OtherActions)
        Me.PNL_MainControls.Controls.Add(Me.BTN_Filter)
        Me.PNL_MainControls.Controls.Add(Me.BTN_ContractAll)
        Me.PNL_MainControls.Controls.Add(Me.BTN_ExpandAll)
        Me.PNL_MainControls.Controls.Add(Me.Label1)
        Me.PNL_MainControls.Controls.Add(Me.TXT_Search)
        Me.PNL_MainControls.Controls.Add(Me.Panel8)
        Me.PNL_MainControls.Controls.Add(Me.Panel7)
        Me.PNL_MainControls.Controls.Add(Me.Panel6)
        Me.PNL_MainControls.Controls.Add(Me.LSB_LibraryInfo)
        Me.PNL_MainControls.Controls.Add(Me.PNL_NavSeparator)
        Me.PNL_MainControls.Controls.Add(Me.Panel4)
        Me.PNL_MainControls.Controls.Add(Me.Panel2)
        Me.PNL_MainControls.Controls.Add(Me.PNL_HeaderSeparator)
        Me.PNL_MainControls.Controls.Add(Me.TVW_LibrariesConnected)
        Me.PNL_MainControls.Controls.Add(Me.Panel5)
        Me.PNL_MainControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_MainControls.Location = New System.Drawing.Point(0, 0)
        Me.PNL_MainControls.Name = "PNL_MainControls"
        Me.PNL_MainControls.Size = New System.Drawing.Size(673, 533)
        Me.PNL_MainControls.TabIndex = 13
        '
        'LBL_ConnectionNote
        '
        Me.LBL_ConnectionNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_ConnectionNote.ForeColor = System.Drawing.Color.Blue
        Me.LBL_ConnectionNote.Location = New System.Drawing.Point(176, 458)
        Me.LBL_ConnectionNote.Name = "LBL_ConnectionNote"
        Me.LBL_ConnectionNote.Size = New System.Drawing.Size(171, 28)
        Me.LBL_ConnectionNote.TabIndex = 25
        Me.LBL_ConnectionNote.Text = "Note: checked library content can be used in the current scenario"
        '
        'BTN_Search
        '
        Me.BTN_Search.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Search.Location = New System.Drawing.Point(295, 15)
        Me.BTN_Search.Name = "BTN_Search"
        Me.BTN_Search.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Search.TabIndex = 24
        Me.BTN_Search.UseVisualStyleBackColor = False
        '
        'BTN_OtherActions
        '
        Me.BTN_OtherActions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_OtherActions.ContextMenuStrip = Me.mActions
        Me.BTN_OtherActions.Location = New System.Drawing.Point(76, 460)
        Me.BTN_OtherActions.Name = "BTN_OtherActions"
        Me.BTN_OtherActions.Size = New System.Drawing.Size(97, 23)
        Me.BTN_OtherActions.SplitMenu = Nothing
        Me.BTN_OtherActions.SplitMenuStrip = Me.mActions
        Me.BTN_OtherActions.TabIndex = 8
        Me.BTN_OtherActions.Text = "Other Actions"
        Me.BTN_OtherActions.UseVisualStyleBackColor = True
        '
        'mActions
        '
        Me.mActions.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mEditContent, Me.mMoveContent, Me.mCopyContent, Me.mDeleteContent, Me.mRemoveLibrary, Me.mSep, Me.mConnectAllPipeMaterials, Me.mDisconnectAllPipeMaterials})
        Me.mActions.Name = "mActions"
        Me.mActions.Size = New System.Drawing.Size(270, 164)
        '
        'mEditContent
        '
        Me.mEditContent.Name = "mEditContent"
        Me.mEditContent.Size = New System.Drawing.Size(269, 22)
        Me.mEditContent.Text = "Edit Content"
        '
        'mMoveContent
        '
        Me.mMoveContent.Name = "mMoveContent"
        Me.mMoveContent.Size = New System.Drawing.Size(269, 22)
        Me.mMoveContent.Text = "Move Content..."
        '
        'mCopyContent
        '
        Me.mCopyContent.Name = "mCopyContent"
        Me.mCopyContent.Size = New System.Drawing.Size(269, 22)
        Me.mCopyContent.Text = "Copy Content..."
        '
        'mDeleteContent
        '
        Me.mDeleteContent.Name = "mDeleteContent"
        Me.mDeleteContent.Size = New System.Drawing.Size(269, 22)
        Me.mDeleteContent.Text = "Delete Content"
        '
        'mRemoveLibrary
        '
        Me.mRemoveLibrary.Name = "mRemoveLibrary"
        Me.mRemoveLibrary.Size = New System.Drawing.Size(269, 22)
        Me.mRemoveLibrary.Text = "Remove Library From List"
        '
        'mSep
        '
        Me.mSep.Name = "mSep"
        Me.mSep.Size = New System.Drawing.Size(266, 6)
        '
        'mConnectAllPipeMaterials
        '
        Me.mConnectAllPipeMaterials.Name = "mConnectAllPipeMaterials"
        Me.mConnectAllPipeMaterials.Size = New System.Drawing.Size(269, 22)
        Me.mConnectAllPipeMaterials.Text = "Connect All Pipe Material Libraries"
        '
        'mDisconnectAllPipeMaterials
        '
        Me.mDisconnectAllPipeMaterials.Name = "mDisconnectAllPipeMaterials"
        Me.mDisconnectAllPipeMaterials.Size = New System.Drawing.Size(269, 22)
        Me.mDisconnectAllPipeMaterials.Text = "Disconnect All Pipe Material Libraries"
        '
        'BTN_Filter
        '
        Me.BTN_Filter.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Filter.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Filter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Filter.Image = Global.CodeBase.My.Resources.Resources.aft_16x16_Filter
        Me.BTN_Filter.Location = New System.Drawing.Point(326, 9)
        Me.BTN_Filter.Name = "BTN_Filter"
        Me.BTN_Filter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Filter.Size = New System.Drawing.Size(32, 32)
        Me.BTN_Filter.TabIndex = 23
        Me.BTN_Filter.Tag = "0"
        Me.BTN_Filter.UseVisualStyleBackColor = False
        '
        'BTN_ContractAll
        '
        Me.BTN_ContractAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_ContractAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ContractAll.Image = Global.CodeBase.My.Resources.Resources.tb_CollapseTree
        Me.BTN_ContractAll.Location = New System.Drawing.Point(46, 460)
        Me.BTN_ContractAll.Name = "BTN_ContractAll"
        Me.BTN_ContractAll.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ContractAll.TabIndex = 21
        Me.BTN_ContractAll.UseVisualStyleBackColor = False
        '
        'BTN_ExpandAll
        '
        Me.BTN_ExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_ExpandAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ExpandAll.Image = Global.CodeBase.My.Resources.Resources.tb_ExpandAllTree
        Me.BTN_ExpandAll.Location = New System.Drawing.Point(16, 460)
        Me.BTN_ExpandAll.Name = "BTN_ExpandAll"
        Me.BTN_ExpandAll.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ExpandAll.TabIndex = 20
        Me.BTN_ExpandAll.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Search:"
        '
        'TXT_Search
        '
        Me.TXT_Search.Location = New System.Drawing.Point(62, 16)
        Me.TXT_Search.Name = "TXT_Search"
        Me.TXT_Search.Size = New System.Drawing.Size(232, 20)
        Me.TXT_Search.TabIndex = 18
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(671, 2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(2, 488)
        Me.Panel8.TabIndex = 17
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.Controls.Add(Me.LBL_SelectedInfoHeader)
        Me.Panel7.Location = New System.Drawing.Point(382, 7)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(283, 37)
        Me.Panel7.TabIndex = 16
        '
        'LBL_SelectedInfoHeader
        '
        Me.LBL_SelectedInfoHeader.AutoSize = True
        Me.LBL_SelectedInfoHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_SelectedInfoHeader.Location = New System.Drawing.Point(42, 9)
        Me.LBL_SelectedInfoHeader.Name = "LBL_SelectedInfoHeader"
        Me.LBL_SelectedInfoHeader.Size = New System.Drawing.Size(188, 15)
        Me.LBL_SelectedInfoHeader.TabIndex = 0
        Me.LBL_SelectedInfoHeader.Text = "Selected Library Information"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 490)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(673, 2)
        Me.Panel6.TabIndex = 9
        '
        'LSB_LibraryInfo
        '
        Me.LSB_LibraryInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LSB_LibraryInfo.FormattingEnabled = True
        Me.LSB_LibraryInfo.HorizontalScrollbar = True
        Me.LSB_LibraryInfo.Location = New System.Drawing.Point(382, 56)
        Me.LSB_LibraryInfo.Name = "LSB_LibraryInfo"
        Me.LSB_LibraryInfo.Size = New System.Drawing.Size(283, 420)
        Me.LSB_LibraryInfo.TabIndex = 15
        '
        'PNL_NavSeparator
        '
        Me.PNL_NavSeparator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PNL_NavSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_NavSeparator.Location = New System.Drawing.Point(373, -2)
        Me.PNL_NavSeparator.Name = "PNL_NavSeparator"
        Me.PNL_NavSeparator.Size = New System.Drawing.Size(2, 494)
        Me.PNL_NavSeparator.TabIndex = 11
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel4.Location = New System.Drawing.Point(0, -2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(2, 53)
        Me.Panel4.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Location = New System.Drawing.Point(0, 49)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(682, 2)
        Me.Panel2.TabIndex = 8
        '
        'PNL_HeaderSeparator
        '
        Me.PNL_HeaderSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_HeaderSeparator.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_HeaderSeparator.Location = New System.Drawing.Point(0, 0)
        Me.PNL_HeaderSeparator.Name = "PNL_HeaderSeparator"
        Me.PNL_HeaderSeparator.Size = New System.Drawing.Size(673, 2)
        Me.PNL_HeaderSeparator.TabIndex = 7
        '
        'TVW_LibrariesConnected
        '
        Me.TVW_LibrariesConnected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TVW_LibrariesConnected.Location = New System.Drawing.Point(15, 56)
        Me.TVW_LibrariesConnected.Margin = New System.Windows.Forms.Padding(2)
        Me.TVW_LibrariesConnected.Name = "TVW_LibrariesConnected"
        Me.TVW_LibrariesConnected.Size = New System.Drawing.Size(343, 394)
        Me.TVW_LibrariesConnected.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Panel1)
        Me.Panel5.Controls.Add(Me.BTN_SetDefaults)
        Me.Panel5.Controls.Add(Me.BTN_UserDefaults)
        Me.Panel5.Controls.Add(Me.BTN_BrowseCostLib)
        Me.Panel5.Controls.Add(Me.FlyoutPanel1)
        Me.Panel5.Controls.Add(Me.BTN_CreateNewLibrary)
        Me.Panel5.Controls.Add(Me.BTN_BrowseLibraries)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 492)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(673, 41)
        Me.Panel5.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(671, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(2, 41)
        Me.Panel1.TabIndex = 25
        '
        'BTN_SetDefaults
        '
        Me.BTN_SetDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetDefaults.Location = New System.Drawing.Point(543, 9)
        Me.BTN_SetDefaults.Name = "BTN_SetDefaults"
        Me.BTN_SetDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetDefaults.Size = New System.Drawing.Size(123, 21)
        Me.BTN_SetDefaults.TabIndex = 24
        Me.BTN_SetDefaults.Text = "Set as Defau&lt"
        Me.BTN_SetDefaults.UseVisualStyleBackColor = False
        '
        'BTN_UserDefaults
        '
        Me.BTN_UserDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefaults.Location = New System.Drawing.Point(417, 9)
        Me.BTN_UserDefaults.Name = "BTN_UserDefaults"
        Me.BTN_UserDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefaults.Size = New System.Drawing.Size(123, 21)
        Me.BTN_UserDefaults.TabIndex = 23
        Me.BTN_UserDefaults.Text = "&User Default"
        Me.BTN_UserDefaults.UseVisualStyleBackColor = False
        '
        'BTN_BrowseCostLib
        '
        Me.BTN_BrowseCostLib.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_BrowseCostLib.Location = New System.Drawing.Point(267, 8)
        Me.BTN_BrowseCostLib.Name = "BTN_BrowseCostLib"
        Me.BTN_BrowseCostLib.Size = New System.Drawing.Size(143, 23)
        Me.BTN_BrowseCostLib.TabIndex = 10
        Me.BTN_BrowseCostLib.Text = "Add Existing Cost Library..."
        Me.BTN_BrowseCostLib.UseVisualStyleBackColor = False
        Me.BTN_BrowseCostLib.Visible = False
        '
        'FlyoutPanel1
        '
        Me.FlyoutPanel1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.FlyoutPanel1.Appearance.Options.UseBackColor = True
        Me.FlyoutPanel1.Controls.Add(Me.FlyoutPanelControl1)
        Me.FlyoutPanel1.Location = New System.Drawing.Point(600, 23)
        Me.FlyoutPanel1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.FlyoutPanel1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.FlyoutPanel1.Name = "FlyoutPanel1"
        Me.FlyoutPanel1.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.Slide
        Me.FlyoutPanel1.OptionsBeakPanel.BackColor = System.Drawing.SystemColors.Control
        Me.FlyoutPanel1.OptionsBeakPanel.BeakLocation = DevExpress.Utils.BeakPanelBeakLocation.Left
        Me.FlyoutPanel1.OptionsBeakPanel.BorderColor = System.Drawing.Color.Black
        Me.FlyoutPanel1.OwnerControl = Me.BTN_Filter
        Me.FlyoutPanel1.Size = New System.Drawing.Size(273, 47)
        Me.FlyoutPanel1.TabIndex = 9
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.Controls.Add(Me.CHK_ShowSolids)
        Me.FlyoutPanelControl1.Controls.Add(Me.CHK_ShowPipeMaterials)
        Me.FlyoutPanelControl1.Controls.Add(Me.CHK_ShowInsulation)
        Me.FlyoutPanelControl1.Controls.Add(Me.CHK_ShowJunctions)
        Me.FlyoutPanelControl1.Controls.Add(Me.CHK_ShowFluids)
        Me.FlyoutPanelControl1.Controls.Add(Me.CHK_ShowFittings)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.FlyoutPanel1
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(273, 47)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'CHK_ShowSolids
        '
        Me.CHK_ShowSolids.AutoSize = True
        Me.CHK_ShowSolids.Location = New System.Drawing.Point(184, 27)
        Me.CHK_ShowSolids.Margin = New System.Windows.Forms.Padding(2)
        Me.CHK_ShowSolids.Name = "CHK_ShowSolids"
        Me.CHK_ShowSolids.Size = New System.Drawing.Size(54, 17)
        Me.CHK_ShowSolids.TabIndex = 6
        Me.CHK_ShowSolids.Text = "Solids"
        Me.CHK_ShowSolids.UseVisualStyleBackColor = True
        Me.CHK_ShowSolids.Visible = False
        '
        'BTN_CreateNewLibrary
        '
        Me.BTN_CreateNewLibrary.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_CreateNewLibrary.Location = New System.Drawing.Point(10, 8)
        Me.BTN_CreateNewLibrary.Name = "BTN_CreateNewLibrary"
        Me.BTN_CreateNewLibrary.Size = New System.Drawing.Size(123, 23)
        Me.BTN_CreateNewLibrary.TabIndex = 7
        Me.BTN_CreateNewLibrary.Text = "Create New Library..."
        Me.BTN_CreateNewLibrary.UseVisualStyleBackColor = False
        '
        'BTN_BrowseLibraries
        '
        Me.BTN_BrowseLibraries.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_BrowseLibraries.Location = New System.Drawing.Point(139, 8)
        Me.BTN_BrowseLibraries.Name = "BTN_BrowseLibraries"
        Me.BTN_BrowseLibraries.Size = New System.Drawing.Size(123, 23)
        Me.BTN_BrowseLibraries.TabIndex = 3
        Me.BTN_BrowseLibraries.Text = "Add Existing Library..."
        Me.BTN_BrowseLibraries.UseVisualStyleBackColor = False
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.NavBarGroup2.Appearance.BorderColor = System.Drawing.Color.Black
        Me.NavBarGroup2.Appearance.Options.UseBackColor = True
        Me.NavBarGroup2.Appearance.Options.UseBorderColor = True
        Me.NavBarGroup2.Caption = "Selected Library Information"
        Me.NavBarGroup2.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem4)})
        Me.NavBarGroup2.Name = "NavBarGroup2"
        '
        'NavBarItem4
        '
        Me.NavBarItem4.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarItem4.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.NavBarItem4.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.NavBarItem4.Appearance.Options.UseBackColor = True
        Me.NavBarItem4.Appearance.Options.UseBorderColor = True
        Me.NavBarItem4.Caption = "NavBarItem1"
        Me.NavBarItem4.Name = "NavBarItem4"
        '
        'NavBarGroup3
        '
        Me.NavBarGroup3.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.NavBarGroup3.Appearance.BorderColor = System.Drawing.Color.Black
        Me.NavBarGroup3.Appearance.Options.UseBackColor = True
        Me.NavBarGroup3.Appearance.Options.UseBorderColor = True
        Me.NavBarGroup3.Caption = "Selected Content Information"
        Me.NavBarGroup3.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem6)})
        Me.NavBarGroup3.Name = "NavBarGroup3"
        '
        'NavBarItem6
        '
        Me.NavBarItem6.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarItem6.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.NavBarItem6.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.NavBarItem6.Appearance.Options.UseBackColor = True
        Me.NavBarItem6.Appearance.Options.UseBorderColor = True
        Me.NavBarItem6.Caption = "NavBarItem1"
        Me.NavBarItem6.Name = "NavBarItem6"
        '
        'TIM_Search
        '
        Me.TIM_Search.Interval = 2000
        '
        'LibraryBrowser_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PNL_MainControls)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "LibraryBrowser_UC"
        Me.Size = New System.Drawing.Size(673, 533)
        Me.mContentTypes.ResumeLayout(False)
        Me.PNL_MainControls.ResumeLayout(False)
        Me.PNL_MainControls.PerformLayout()
        Me.mActions.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        CType(Me.FlyoutPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanel1.ResumeLayout(False)
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        Me.FlyoutPanelControl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
