<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LibraryMgr_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PNL_AnalysisSetup = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PNL_SectionSpace = New System.Windows.Forms.Panel()
        Me.PNL_SectionUCSpace = New System.Windows.Forms.Panel()
        Me.PNL_NavSeparator = New System.Windows.Forms.Panel()
        Me.PNL_Title = New System.Windows.Forms.Panel()
        Me.LBL_Title = New System.Windows.Forms.Label()
        Me.AccordionControl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.ACC_AvailableLibraries = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Junctions = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Fluids = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Solids = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_PipeMaterials = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Insulations = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Fittings = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_CostLib = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.PNL_Footer = New System.Windows.Forms.Panel()
        Me.PNL_Key = New System.Windows.Forms.Panel()
        Me.LBL_ReadOnlyKey = New System.Windows.Forms.Label()
        Me.LBL_AFTInternalKey = New System.Windows.Forms.Label()
        Me.PNL_MessageSpace = New System.Windows.Forms.Panel()
        Me.FLY_Message = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl()
        Me.PNL_Message = New System.Windows.Forms.Panel()
        Me.LBL_Message = New System.Windows.Forms.Label()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.PIC_FormGrip = New System.Windows.Forms.PictureBox()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.PNL_FooterSeparator = New System.Windows.Forms.Panel()
        Me.GRP_Library = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem2 = New DevExpress.XtraNavBar.NavBarItem()
        Me.GRP_LibraryInfo = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.GRP_ContentInfo = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.GRP_Contents = New DevExpress.XtraNavBar.NavBarGroup()
        Me.ACC_GasTranAdv = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.AccordionControlElement2 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.PNL_AnalysisSetup.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PNL_SectionSpace.SuspendLayout()
        Me.PNL_Title.SuspendLayout()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Footer.SuspendLayout()
        Me.PNL_Key.SuspendLayout()
        CType(Me.FLY_Message, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Message.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        Me.PNL_Message.SuspendLayout()
        CType(Me.PIC_FormGrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PNL_AnalysisSetup
        '
        Me.PNL_AnalysisSetup.Controls.Add(Me.Panel1)
        Me.PNL_AnalysisSetup.Controls.Add(Me.PNL_Footer)
        Me.PNL_AnalysisSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_AnalysisSetup.Location = New System.Drawing.Point(0, 0)
        Me.PNL_AnalysisSetup.Name = "PNL_AnalysisSetup"
        Me.PNL_AnalysisSetup.Size = New System.Drawing.Size(841, 849)
        Me.PNL_AnalysisSetup.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PNL_SectionSpace)
        Me.Panel1.Controls.Add(Me.AccordionControl)
        Me.Panel1.Controls.Add(Me.SimpleButton1)
        Me.Panel1.Controls.Add(Me.CheckEdit1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(841, 802)
        Me.Panel1.TabIndex = 0
        '
        'PNL_SectionSpace
        '
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_SectionUCSpace)
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_NavSeparator)
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_Title)
        Me.PNL_SectionSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SectionSpace.Location = New System.Drawing.Point(166, 0)
        Me.PNL_SectionSpace.Name = "PNL_SectionSpace"
        Me.PNL_SectionSpace.Size = New System.Drawing.Size(675, 802)
        Me.PNL_SectionSpace.TabIndex = 2
        '
        'PNL_SectionUCSpace
        '
        Me.PNL_SectionUCSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SectionUCSpace.Location = New System.Drawing.Point(2, 38)
        Me.PNL_SectionUCSpace.Name = "PNL_SectionUCSpace"
        Me.PNL_SectionUCSpace.Size = New System.Drawing.Size(673, 764)
        Me.PNL_SectionUCSpace.TabIndex = 8
        '
        'PNL_NavSeparator
        '
        Me.PNL_NavSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_NavSeparator.Dock = System.Windows.Forms.DockStyle.Left
        Me.PNL_NavSeparator.Location = New System.Drawing.Point(0, 38)
        Me.PNL_NavSeparator.Name = "PNL_NavSeparator"
        Me.PNL_NavSeparator.Size = New System.Drawing.Size(2, 764)
        Me.PNL_NavSeparator.TabIndex = 7
        '
        'PNL_Title
        '
        Me.PNL_Title.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_Title.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_Title.Controls.Add(Me.LBL_Title)
        Me.PNL_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_Title.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Title.Name = "PNL_Title"
        Me.PNL_Title.Size = New System.Drawing.Size(675, 38)
        Me.PNL_Title.TabIndex = 1
        '
        'LBL_Title
        '
        Me.LBL_Title.AutoSize = True
        Me.LBL_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Title.Location = New System.Drawing.Point(7, 12)
        Me.LBL_Title.Name = "LBL_Title"
        Me.LBL_Title.Size = New System.Drawing.Size(110, 13)
        Me.LBL_Title.TabIndex = 0
        Me.LBL_Title.Text = "Section Title Here"
        '
        'AccordionControl
        '
        Me.AccordionControl.Appearance.AccordionControl.BorderColor = System.Drawing.Color.Black
        Me.AccordionControl.Appearance.AccordionControl.Options.UseBorderColor = True
        Me.AccordionControl.DistanceBetweenRootGroups = 2
        Me.AccordionControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.AccordionControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_AvailableLibraries, Me.ACC_Junctions, Me.ACC_Fluids, Me.ACC_Solids, Me.ACC_PipeMaterials, Me.ACC_Insulations, Me.ACC_Fittings, Me.ACC_CostLib})
        Me.AccordionControl.ExpandGroupOnHeaderClick = False
        Me.AccordionControl.ExpandItemOnHeaderClick = False
        Me.AccordionControl.GroupHeight = 30
        Me.AccordionControl.ItemHeight = 25
        Me.AccordionControl.Location = New System.Drawing.Point(0, 0)
        Me.AccordionControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.AccordionControl.Name = "AccordionControl"
        Me.AccordionControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AccordionControl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Hidden
        Me.AccordionControl.Size = New System.Drawing.Size(166, 802)
        Me.AccordionControl.TabIndex = 0
        Me.AccordionControl.Text = "AccordionControl1"
        '
        'ACC_AvailableLibraries
        '
        Me.ACC_AvailableLibraries.Name = "ACC_AvailableLibraries"
        Me.ACC_AvailableLibraries.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_AvailableLibraries.Text = "Library Browser"
        '
        'ACC_Junctions
        '
        Me.ACC_Junctions.Name = "ACC_Junctions"
        Me.ACC_Junctions.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Junctions.Text = "Edit Junctions"
        '
        'ACC_Fluids
        '
        Me.ACC_Fluids.Name = "ACC_Fluids"
        Me.ACC_Fluids.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Fluids.Text = "Edit Fluids"
        '
        'ACC_Solids
        '
        Me.ACC_Solids.Name = "ACC_Solids"
        Me.ACC_Solids.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Solids.Text = "Edit Solids"
        Me.ACC_Solids.Visible = False
        '
        'ACC_PipeMaterials
        '
        Me.ACC_PipeMaterials.Name = "ACC_PipeMaterials"
        Me.ACC_PipeMaterials.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_PipeMaterials.Text = "Edit Pipe Materials"
        '
        'ACC_Insulations
        '
        Me.ACC_Insulations.Name = "ACC_Insulations"
        Me.ACC_Insulations.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Insulations.Text = "Edit Insulations"
        '
        'ACC_Fittings
        '
        Me.ACC_Fittings.Name = "ACC_Fittings"
        Me.ACC_Fittings.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Fittings.Text = "Edit Fittings & Losses"
        '
        'ACC_CostLib
        '
        Me.ACC_CostLib.Name = "ACC_CostLib"
        Me.ACC_CostLib.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_CostLib.Text = "Edit Costs..."
        Me.ACC_CostLib.Visible = False
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(29, 32)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButton1.TabIndex = 1
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(91, 5)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "CheckEdit1"
        Me.CheckEdit1.Size = New System.Drawing.Size(75, 20)
        Me.CheckEdit1.TabIndex = 1
        '
        'PNL_Footer
        '
        Me.PNL_Footer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_Footer.Controls.Add(Me.PNL_Key)
        Me.PNL_Footer.Controls.Add(Me.PNL_MessageSpace)
        Me.PNL_Footer.Controls.Add(Me.FLY_Message)
        Me.PNL_Footer.Controls.Add(Me.BTN_Close)
        Me.PNL_Footer.Controls.Add(Me.PIC_FormGrip)
        Me.PNL_Footer.Controls.Add(Me.BTN_Help)
        Me.PNL_Footer.Controls.Add(Me.PNL_FooterSeparator)
        Me.PNL_Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_Footer.Location = New System.Drawing.Point(0, 802)
        Me.PNL_Footer.Name = "PNL_Footer"
        Me.PNL_Footer.Size = New System.Drawing.Size(841, 47)
        Me.PNL_Footer.TabIndex = 1
        '
        'PNL_Key
        '
        Me.PNL_Key.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PNL_Key.Controls.Add(Me.LBL_ReadOnlyKey)
        Me.PNL_Key.Controls.Add(Me.LBL_AFTInternalKey)
        Me.PNL_Key.Location = New System.Drawing.Point(174, 9)
        Me.PNL_Key.Name = "PNL_Key"
        Me.PNL_Key.Size = New System.Drawing.Size(170, 30)
        Me.PNL_Key.TabIndex = 158
        Me.PNL_Key.Visible = False
        '
        'LBL_ReadOnlyKey
        '
        Me.LBL_ReadOnlyKey.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnlyKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_ReadOnlyKey.Location = New System.Drawing.Point(0, 15)
        Me.LBL_ReadOnlyKey.Name = "LBL_ReadOnlyKey"
        Me.LBL_ReadOnlyKey.Size = New System.Drawing.Size(169, 15)
        Me.LBL_ReadOnlyKey.TabIndex = 31
        Me.LBL_ReadOnlyKey.Text = "Read Only Library"
        '
        'LBL_AFTInternalKey
        '
        Me.LBL_AFTInternalKey.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AFTInternalKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_AFTInternalKey.Location = New System.Drawing.Point(0, 1)
        Me.LBL_AFTInternalKey.Name = "LBL_AFTInternalKey"
        Me.LBL_AFTInternalKey.Size = New System.Drawing.Size(169, 15)
        Me.LBL_AFTInternalKey.TabIndex = 29
        Me.LBL_AFTInternalKey.Text = "AFT Internal Library"
        '
        'PNL_MessageSpace
        '
        Me.PNL_MessageSpace.Location = New System.Drawing.Point(2, 2)
        Me.PNL_MessageSpace.Name = "PNL_MessageSpace"
        Me.PNL_MessageSpace.Size = New System.Drawing.Size(200, 45)
        Me.PNL_MessageSpace.TabIndex = 157
        '
        'FLY_Message
        '
        Me.FLY_Message.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.FLY_Message.Appearance.Options.UseBackColor = True
        Me.FLY_Message.Controls.Add(Me.FlyoutPanelControl1)
        Me.FLY_Message.Location = New System.Drawing.Point(374, 1)
        Me.FLY_Message.Name = "FLY_Message"
        Me.FLY_Message.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.BottomCenter
        Me.FLY_Message.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.None
        Me.FLY_Message.Options.CloseOnOuterClick = True
        Me.FLY_Message.OptionsBeakPanel.BackColor = System.Drawing.SystemColors.Info
        Me.FLY_Message.OwnerControl = Me.PNL_MessageSpace
        Me.FLY_Message.Size = New System.Drawing.Size(150, 45)
        Me.FLY_Message.TabIndex = 156
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.FlyoutPanelControl1.Appearance.Options.UseBackColor = True
        Me.FlyoutPanelControl1.Controls.Add(Me.PNL_Message)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.FLY_Message
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(150, 45)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'PNL_Message
        '
        Me.PNL_Message.Controls.Add(Me.LBL_Message)
        Me.PNL_Message.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Message.Location = New System.Drawing.Point(2, 2)
        Me.PNL_Message.Name = "PNL_Message"
        Me.PNL_Message.Size = New System.Drawing.Size(146, 41)
        Me.PNL_Message.TabIndex = 0
        '
        'LBL_Message
        '
        Me.LBL_Message.AutoSize = True
        Me.LBL_Message.ForeColor = System.Drawing.Color.Blue
        Me.LBL_Message.Location = New System.Drawing.Point(4, 13)
        Me.LBL_Message.Name = "LBL_Message"
        Me.LBL_Message.Size = New System.Drawing.Size(49, 13)
        Me.LBL_Message.TabIndex = 0
        Me.LBL_Message.Text = "message"
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.aft16_close
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(740, 11)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Close.TabIndex = 155
        Me.BTN_Close.Text = "Cl&ose"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'PIC_FormGrip
        '
        Me.PIC_FormGrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_FormGrip.Location = New System.Drawing.Point(833, 39)
        Me.PIC_FormGrip.Name = "PIC_FormGrip"
        Me.PIC_FormGrip.Size = New System.Drawing.Size(8, 8)
        Me.PIC_FormGrip.TabIndex = 154
        Me.PIC_FormGrip.TabStop = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(649, 11)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Help.TabIndex = 153
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'PNL_FooterSeparator
        '
        Me.PNL_FooterSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_FooterSeparator.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_FooterSeparator.Location = New System.Drawing.Point(0, 0)
        Me.PNL_FooterSeparator.Name = "PNL_FooterSeparator"
        Me.PNL_FooterSeparator.Size = New System.Drawing.Size(841, 2)
        Me.PNL_FooterSeparator.TabIndex = 5
        '
        'GRP_Library
        '
        Me.GRP_Library.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Library.Appearance.BorderColor = System.Drawing.Color.Black
        Me.GRP_Library.Appearance.Options.UseBackColor = True
        Me.GRP_Library.Appearance.Options.UseBorderColor = True
        Me.GRP_Library.Caption = "Manage Libraries"
        Me.GRP_Library.Expanded = True
        Me.GRP_Library.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem2)})
        Me.GRP_Library.Name = "GRP_Library"
        '
        'NavBarItem2
        '
        Me.NavBarItem2.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarItem2.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.NavBarItem2.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.NavBarItem2.Appearance.Options.UseBackColor = True
        Me.NavBarItem2.Appearance.Options.UseBorderColor = True
        Me.NavBarItem2.Caption = "NavBarItem1"
        Me.NavBarItem2.Name = "NavBarItem2"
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
        'GRP_Contents
        '
        Me.GRP_Contents.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Contents.Appearance.BorderColor = System.Drawing.Color.Black
        Me.GRP_Contents.Appearance.Options.UseBackColor = True
        Me.GRP_Contents.Appearance.Options.UseBorderColor = True
        Me.GRP_Contents.Caption = "Manage Contents"
        Me.GRP_Contents.Expanded = True
        Me.GRP_Contents.Name = "GRP_Contents"
        '
        'ACC_GasTranAdv
        '
        Me.ACC_GasTranAdv.Appearance.Hovered.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ACC_GasTranAdv.Appearance.Hovered.Options.UseFont = True
        Me.ACC_GasTranAdv.Appearance.Pressed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ACC_GasTranAdv.Appearance.Pressed.Options.UseFont = True
        Me.ACC_GasTranAdv.ImageOptions.Image = My.Resources.Resources.aft16_Function
        Me.ACC_GasTranAdv.Name = "ACC_GasTranAdv"
        Me.ACC_GasTranAdv.Text = "Advanced Transient Parameters"
        '
        'AccordionControlElement2
        '
        Me.AccordionControlElement2.Name = "AccordionControlElement2"
        Me.AccordionControlElement2.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AccordionControlElement2.Text = "Edit Pipe Materials"
        '
        'LibraryMgr_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(841, 849)
        Me.ControlBox = False
        Me.Controls.Add(Me.PNL_AnalysisSetup)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "LibraryMgr_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Library Manager"
        Me.PNL_AnalysisSetup.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PNL_SectionSpace.ResumeLayout(False)
        Me.PNL_Title.ResumeLayout(False)
        Me.PNL_Title.PerformLayout()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Footer.ResumeLayout(False)
        Me.PNL_Key.ResumeLayout(False)
        CType(Me.FLY_Message, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Message.ResumeLayout(False)
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        Me.PNL_Message.ResumeLayout(False)
        Me.PNL_Message.PerformLayout()
        CType(Me.PIC_FormGrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PNL_AnalysisSetup As Windows.Forms.Panel
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents PNL_SectionSpace As Windows.Forms.Panel
    Friend WithEvents PNL_SectionUCSpace As Windows.Forms.Panel
    Friend WithEvents PNL_NavSeparator As Windows.Forms.Panel
    Friend WithEvents PNL_Title As Windows.Forms.Panel
    Friend WithEvents LBL_Title As Windows.Forms.Label
    Friend WithEvents AccordionControl As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents ACC_AvailableLibraries As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PNL_Footer As Windows.Forms.Panel
    Friend WithEvents PIC_FormGrip As Windows.Forms.PictureBox
    Public WithEvents BTN_Help As Windows.Forms.Button
    Friend WithEvents PNL_FooterSeparator As Windows.Forms.Panel
    Public WithEvents BTN_Close As Windows.Forms.Button
    Friend WithEvents GRP_Library As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_LibraryInfo As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem2 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GRP_ContentInfo As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem3 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GRP_Contents As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents ACC_Junctions As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_Fittings As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_Fluids As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_Insulations As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_PipeMaterials As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_GasTranAdv As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_Solids As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents AccordionControlElement2 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents PNL_MessageSpace As Windows.Forms.Panel
    Friend WithEvents FLY_Message As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl1 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents PNL_Message As Windows.Forms.Panel
    Friend WithEvents LBL_Message As Windows.Forms.Label
    Friend WithEvents PNL_Key As Windows.Forms.Panel
    Friend WithEvents LBL_ReadOnlyKey As Windows.Forms.Label
    Friend WithEvents LBL_AFTInternalKey As Windows.Forms.Label
    Friend WithEvents ACC_CostLib As DevExpress.XtraBars.Navigation.AccordionControlElement
End Class
