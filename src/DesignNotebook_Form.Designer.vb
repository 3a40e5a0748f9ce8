<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignNotebook_Form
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
        Me.AccordionControlElement2 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_Contents = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.GRP_ContentInfo = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.GRP_LibraryInfo = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem2 = New DevExpress.XtraNavBar.NavBarItem()
        Me.GRP_Library = New DevExpress.XtraNavBar.NavBarGroup()
        Me.LBL_Message = New System.Windows.Forms.Label()
        Me.PNL_Message = New System.Windows.Forms.Panel()
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl()
        Me.FLY_Message = New DevExpress.Utils.FlyoutPanel()
        Me.PNL_MessageSpace = New System.Windows.Forms.Panel()
        Me.ACC_GasTranAdv = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.PNL_Footer = New System.Windows.Forms.Panel()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.PIC_FormGrip = New System.Windows.Forms.PictureBox()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.PNL_FooterSeparator = New System.Windows.Forms.Panel()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.PNL_AnalysisSetup = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PNL_SectionSpace = New System.Windows.Forms.Panel()
        Me.PNL_SectionUCSpace = New System.Windows.Forms.Panel()
        Me.PNL_NavSeparator = New System.Windows.Forms.Panel()
        Me.PNL_Title = New System.Windows.Forms.Panel()
        Me.LBL_Title = New System.Windows.Forms.Label()
        Me.AccordionControl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.ACC_Libraries = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.PNL_Message.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        CType(Me.FLY_Message, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Message.SuspendLayout()
        Me.PNL_Footer.SuspendLayout()
        CType(Me.PIC_FormGrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_AnalysisSetup.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PNL_SectionSpace.SuspendLayout()
        Me.PNL_Title.SuspendLayout()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AccordionControlElement2
        '
        Me.AccordionControlElement2.Name = "AccordionControlElement2"
        Me.AccordionControlElement2.Style = DevExpress.XtraBars.Navigation.ElementStyle.Group
        Me.AccordionControlElement2.Text = "Edit Pipe Materials"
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
        'LBL_Message
        '
        Me.LBL_Message.AutoSize = True
        Me.LBL_Message.ForeColor = System.Drawing.Color.Blue
        Me.LBL_Message.Location = New System.Drawing.Point(5, 16)
        Me.LBL_Message.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Message.Name = "LBL_Message"
        Me.LBL_Message.Size = New System.Drawing.Size(65, 17)
        Me.LBL_Message.TabIndex = 0
        Me.LBL_Message.Text = "message"
        '
        'PNL_Message
        '
        Me.PNL_Message.Controls.Add(Me.LBL_Message)
        Me.PNL_Message.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Message.Location = New System.Drawing.Point(2, 2)
        Me.PNL_Message.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_Message.Name = "PNL_Message"
        Me.PNL_Message.Size = New System.Drawing.Size(196, 51)
        Me.PNL_Message.TabIndex = 0
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.FlyoutPanelControl1.Appearance.Options.UseBackColor = True
        Me.FlyoutPanelControl1.Controls.Add(Me.PNL_Message)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.FLY_Message
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(200, 55)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'FLY_Message
        '
        Me.FLY_Message.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.FLY_Message.Appearance.Options.UseBackColor = True
        Me.FLY_Message.Controls.Add(Me.FlyoutPanelControl1)
        Me.FLY_Message.Location = New System.Drawing.Point(499, 1)
        Me.FLY_Message.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FLY_Message.Name = "FLY_Message"
        Me.FLY_Message.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.Center
        Me.FLY_Message.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.Fade
        Me.FLY_Message.Options.CloseOnOuterClick = True
        Me.FLY_Message.OptionsBeakPanel.BackColor = System.Drawing.SystemColors.Info
        Me.FLY_Message.OptionsButtonPanel.ButtonPanelHeight = 37
        Me.FLY_Message.OwnerControl = Me.PNL_MessageSpace
        Me.FLY_Message.Size = New System.Drawing.Size(200, 55)
        Me.FLY_Message.TabIndex = 156
        '
        'PNL_MessageSpace
        '
        Me.PNL_MessageSpace.Location = New System.Drawing.Point(3, 2)
        Me.PNL_MessageSpace.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_MessageSpace.Name = "PNL_MessageSpace"
        Me.PNL_MessageSpace.Size = New System.Drawing.Size(267, 55)
        Me.PNL_MessageSpace.TabIndex = 157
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
        'PNL_Footer
        '
        Me.PNL_Footer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_Footer.Controls.Add(Me.PNL_MessageSpace)
        Me.PNL_Footer.Controls.Add(Me.FLY_Message)
        Me.PNL_Footer.Controls.Add(Me.BTN_Close)
        Me.PNL_Footer.Controls.Add(Me.PIC_FormGrip)
        Me.PNL_Footer.Controls.Add(Me.BTN_Help)
        Me.PNL_Footer.Controls.Add(Me.PNL_FooterSeparator)
        Me.PNL_Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_Footer.Location = New System.Drawing.Point(0, 496)
        Me.PNL_Footer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_Footer.Name = "PNL_Footer"
        Me.PNL_Footer.Size = New System.Drawing.Size(1067, 58)
        Me.PNL_Footer.TabIndex = 1
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.aft16_close
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(932, 14)
        Me.BTN_Close.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(120, 33)
        Me.BTN_Close.TabIndex = 155
        Me.BTN_Close.Text = "Cl&ose"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'PIC_FormGrip
        '
        Me.PIC_FormGrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_FormGrip.Location = New System.Drawing.Point(1056, 48)
        Me.PIC_FormGrip.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PIC_FormGrip.Name = "PIC_FormGrip"
        Me.PIC_FormGrip.Size = New System.Drawing.Size(11, 10)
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
        Me.BTN_Help.Location = New System.Drawing.Point(811, 14)
        Me.BTN_Help.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(113, 33)
        Me.BTN_Help.TabIndex = 153
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'PNL_FooterSeparator
        '
        Me.PNL_FooterSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_FooterSeparator.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_FooterSeparator.Location = New System.Drawing.Point(0, 0)
        Me.PNL_FooterSeparator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_FooterSeparator.Name = "PNL_FooterSeparator"
        Me.PNL_FooterSeparator.Size = New System.Drawing.Size(1067, 2)
        Me.PNL_FooterSeparator.TabIndex = 5
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(121, 6)
        Me.CheckEdit1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "CheckEdit1"
        Me.CheckEdit1.Size = New System.Drawing.Size(100, 24)
        Me.CheckEdit1.TabIndex = 1
        '
        'PNL_AnalysisSetup
        '
        Me.PNL_AnalysisSetup.Controls.Add(Me.Panel1)
        Me.PNL_AnalysisSetup.Controls.Add(Me.PNL_Footer)
        Me.PNL_AnalysisSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_AnalysisSetup.Location = New System.Drawing.Point(0, 0)
        Me.PNL_AnalysisSetup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_AnalysisSetup.Name = "PNL_AnalysisSetup"
        Me.PNL_AnalysisSetup.Size = New System.Drawing.Size(1067, 554)
        Me.PNL_AnalysisSetup.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PNL_SectionSpace)
        Me.Panel1.Controls.Add(Me.AccordionControl)
        Me.Panel1.Controls.Add(Me.SimpleButton1)
        Me.Panel1.Controls.Add(Me.CheckEdit1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1067, 496)
        Me.Panel1.TabIndex = 0
        '
        'PNL_SectionSpace
        '
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_SectionUCSpace)
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_NavSeparator)
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_Title)
        Me.PNL_SectionSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SectionSpace.Location = New System.Drawing.Point(221, 0)
        Me.PNL_SectionSpace.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_SectionSpace.Name = "PNL_SectionSpace"
        Me.PNL_SectionSpace.Size = New System.Drawing.Size(846, 496)
        Me.PNL_SectionSpace.TabIndex = 2
        '
        'PNL_SectionUCSpace
        '
        Me.PNL_SectionUCSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SectionUCSpace.Location = New System.Drawing.Point(3, 46)
        Me.PNL_SectionUCSpace.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_SectionUCSpace.Name = "PNL_SectionUCSpace"
        Me.PNL_SectionUCSpace.Size = New System.Drawing.Size(843, 450)
        Me.PNL_SectionUCSpace.TabIndex = 8
        '
        'PNL_NavSeparator
        '
        Me.PNL_NavSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_NavSeparator.Dock = System.Windows.Forms.DockStyle.Left
        Me.PNL_NavSeparator.Location = New System.Drawing.Point(0, 46)
        Me.PNL_NavSeparator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_NavSeparator.Name = "PNL_NavSeparator"
        Me.PNL_NavSeparator.Size = New System.Drawing.Size(3, 450)
        Me.PNL_NavSeparator.TabIndex = 7
        '
        'PNL_Title
        '
        Me.PNL_Title.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_Title.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_Title.Controls.Add(Me.LBL_Title)
        Me.PNL_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_Title.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Title.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PNL_Title.Name = "PNL_Title"
        Me.PNL_Title.Size = New System.Drawing.Size(846, 46)
        Me.PNL_Title.TabIndex = 1
        '
        'LBL_Title
        '
        Me.LBL_Title.AutoSize = True
        Me.LBL_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Title.Location = New System.Drawing.Point(9, 15)
        Me.LBL_Title.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Title.Name = "LBL_Title"
        Me.LBL_Title.Size = New System.Drawing.Size(139, 17)
        Me.LBL_Title.TabIndex = 0
        Me.LBL_Title.Text = "Section Title Here"
        '
        'AccordionControl
        '
        Me.AccordionControl.Appearance.AccordionControl.BorderColor = System.Drawing.Color.Black
        Me.AccordionControl.Appearance.AccordionControl.Options.UseBorderColor = True
        Me.AccordionControl.DistanceBetweenRootGroups = 2
        Me.AccordionControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.AccordionControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_Libraries})
        Me.AccordionControl.ExpandGroupOnHeaderClick = False
        Me.AccordionControl.ExpandItemOnHeaderClick = False
        Me.AccordionControl.GroupHeight = 30
        Me.AccordionControl.ItemHeight = 25
        Me.AccordionControl.Location = New System.Drawing.Point(0, 0)
        Me.AccordionControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.AccordionControl.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.AccordionControl.Name = "AccordionControl"
        Me.AccordionControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AccordionControl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Hidden
        Me.AccordionControl.Size = New System.Drawing.Size(221, 496)
        Me.AccordionControl.TabIndex = 0
        '
        'ACC_Libraries
        '
        Me.ACC_Libraries.Name = "ACC_Libraries"
        Me.ACC_Libraries.Style = DevExpress.XtraBars.Navigation.ElementStyle.Group
        Me.ACC_Libraries.Text = "Libraries"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(39, 39)
        Me.SimpleButton1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(100, 28)
        Me.SimpleButton1.TabIndex = 1
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'DesignNotebook_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1067, 554)
        Me.Controls.Add(Me.PNL_AnalysisSetup)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "DesignNotebook_Form"
        Me.Text = "Design Notebook"
        Me.PNL_Message.ResumeLayout(False)
        Me.PNL_Message.PerformLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        CType(Me.FLY_Message, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Message.ResumeLayout(False)
        Me.PNL_Footer.ResumeLayout(False)
        CType(Me.PIC_FormGrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_AnalysisSetup.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PNL_SectionSpace.ResumeLayout(False)
        Me.PNL_Title.ResumeLayout(False)
        Me.PNL_Title.PerformLayout()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AccordionControlElement2 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents GRP_Contents As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem3 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GRP_ContentInfo As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GRP_LibraryInfo As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem2 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GRP_Library As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents LBL_Message As System.Windows.Forms.Label
    Friend WithEvents PNL_Message As System.Windows.Forms.Panel
    Friend WithEvents FlyoutPanelControl1 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents FLY_Message As DevExpress.Utils.FlyoutPanel
    Friend WithEvents PNL_MessageSpace As System.Windows.Forms.Panel
    Friend WithEvents ACC_GasTranAdv As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents PNL_Footer As System.Windows.Forms.Panel
    Public WithEvents BTN_Close As System.Windows.Forms.Button
    Friend WithEvents PIC_FormGrip As System.Windows.Forms.PictureBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Friend WithEvents PNL_FooterSeparator As System.Windows.Forms.Panel
    Friend WithEvents CheckEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PNL_AnalysisSetup As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PNL_SectionSpace As System.Windows.Forms.Panel
    Friend WithEvents PNL_SectionUCSpace As System.Windows.Forms.Panel
    Friend WithEvents PNL_NavSeparator As System.Windows.Forms.Panel
    Friend WithEvents PNL_Title As System.Windows.Forms.Panel
    Friend WithEvents LBL_Title As System.Windows.Forms.Label
    Friend WithEvents AccordionControl As DevExpress.XtraBars.Navigation.AccordionControl
    Friend WithEvents ACC_Libraries As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
End Class
