<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UndefinedObjects_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.

    <System.Diagnostics.DebuggerNonUserCode()>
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents LST_UndefinedProperties As CodeBase.RENVEVIAListBox
    Public WithEvents LST_UndefinedPipes As CodeBase.RENVEVIAListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UndefinedObjects_UC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LST_UndefinedProperties = New CodeBase.RENVEVIAListBox()
        Me.LST_UndefinedJcts = New CodeBase.RENVEVIAListBox()
        Me.LST_UndefinedPipes = New CodeBase.RENVEVIAListBox()
        Me.NVB_Status = New DevExpress.XtraNavBar.NavBarControl()
        Me.GRP_UndPipes = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.PNL_Pipes = New System.Windows.Forms.Panel()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroupControlContainer2 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.PNL_Props = New System.Windows.Forms.Panel()
        Me.NavBarGroupControlContainer5 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.PNL_Jcts = New System.Windows.Forms.Panel()
        Me.GRP_UndJcts = New DevExpress.XtraNavBar.NavBarGroup()
        Me.GRP_UndProps = New DevExpress.XtraNavBar.NavBarGroup()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.BarBTN_Save = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBTN_Copy = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBTN_Expand = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBTN_Contract = New DevExpress.XtraBars.BarButtonItem()
        Me.BarBTN_Close = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.NVB_Status, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NVB_Status.SuspendLayout()
        Me.NavBarGroupControlContainer1.SuspendLayout()
        Me.PNL_Pipes.SuspendLayout()
        Me.NavBarGroupControlContainer2.SuspendLayout()
        Me.PNL_Props.SuspendLayout()
        Me.NavBarGroupControlContainer5.SuspendLayout()
        Me.PNL_Jcts.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LST_UndefinedProperties
        '
        Me.LST_UndefinedProperties.BackColor = System.Drawing.SystemColors.Window
        Me.LST_UndefinedProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LST_UndefinedProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LST_UndefinedProperties.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_UndefinedProperties.IntegralHeight = False
        Me.LST_UndefinedProperties.Location = New System.Drawing.Point(0, 0)
        Me.LST_UndefinedProperties.Name = "LST_UndefinedProperties"
        Me.LST_UndefinedProperties.SelectedIndexLast = 0
        Me.LST_UndefinedProperties.Size = New System.Drawing.Size(265, 220)
        Me.LST_UndefinedProperties.TabIndex = 1
        '
        'LST_UndefinedJcts
        '
        Me.LST_UndefinedJcts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_UndefinedJcts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LST_UndefinedJcts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LST_UndefinedJcts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_UndefinedJcts.IntegralHeight = False
        Me.LST_UndefinedJcts.Location = New System.Drawing.Point(0, 0)
        Me.LST_UndefinedJcts.Name = "LST_UndefinedJcts"
        Me.LST_UndefinedJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_UndefinedJcts.SelectedIndexLast = 0
        Me.LST_UndefinedJcts.Size = New System.Drawing.Size(265, 220)
        Me.LST_UndefinedJcts.TabIndex = 1
        '
        'LST_UndefinedPipes
        '
        Me.LST_UndefinedPipes.BackColor = System.Drawing.SystemColors.Window
        Me.LST_UndefinedPipes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LST_UndefinedPipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LST_UndefinedPipes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_UndefinedPipes.IntegralHeight = False
        Me.LST_UndefinedPipes.Location = New System.Drawing.Point(0, 0)
        Me.LST_UndefinedPipes.Name = "LST_UndefinedPipes"
        Me.LST_UndefinedPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_UndefinedPipes.SelectedIndexLast = 0
        Me.LST_UndefinedPipes.Size = New System.Drawing.Size(265, 220)
        Me.LST_UndefinedPipes.TabIndex = 1
        '
        'NVB_Status
        '
        Me.NVB_Status.ActiveGroup = Me.GRP_UndPipes
        Me.NVB_Status.Appearance.Background.Options.UseBackColor = True
        Me.NVB_Status.Appearance.GroupHeader.BorderColor = System.Drawing.Color.Black
        Me.NVB_Status.Appearance.GroupHeader.Options.UseBorderColor = True
        Me.NVB_Status.BackColor = System.Drawing.SystemColors.Control
        Me.NVB_Status.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NVB_Status.Controls.Add(Me.NavBarGroupControlContainer1)
        Me.NVB_Status.Controls.Add(Me.NavBarGroupControlContainer2)
        Me.NVB_Status.Controls.Add(Me.NavBarGroupControlContainer5)
        Me.NVB_Status.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NVB_Status.ExplorerBarGroupInterval = 0
        Me.NVB_Status.ExplorerBarGroupOuterIndent = 0
        Me.NVB_Status.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.NVB_Status.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.GRP_UndPipes, Me.GRP_UndJcts, Me.GRP_UndProps})
        Me.NVB_Status.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1})
        Me.NVB_Status.Location = New System.Drawing.Point(0, 0)
        Me.NVB_Status.LookAndFeel.SkinName = "AFT"
        Me.NVB_Status.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.NVB_Status.LookAndFeel.UseDefaultLookAndFeel = False
        Me.NVB_Status.Name = "NVB_Status"
        Me.NVB_Status.OptionsNavPane.ExpandedWidth = 284
        Me.NVB_Status.ShowIcons = DevExpress.Utils.DefaultBoolean.[True]
        Me.NVB_Status.Size = New System.Drawing.Size(284, 562)
        Me.NVB_Status.TabIndex = 17
        Me.NVB_Status.Text = "NavBarControl1"
        '
        'GRP_UndPipes
        '
        Me.GRP_UndPipes.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_UndPipes.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.GRP_UndPipes.Appearance.Options.UseBackColor = True
        Me.GRP_UndPipes.Appearance.Options.UseForeColor = True
        Me.GRP_UndPipes.Caption = "Undefined Pipes"
        Me.GRP_UndPipes.ControlContainer = Me.NavBarGroupControlContainer1
        Me.GRP_UndPipes.Expanded = True
        Me.GRP_UndPipes.GroupClientHeight = 221
        Me.GRP_UndPipes.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.GRP_UndPipes.ImageOptions.SmallImage = My.Resources.Resources.aft16_PipeNotSelect
        Me.GRP_UndPipes.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1)})
        Me.GRP_UndPipes.Name = "GRP_UndPipes"
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarGroupControlContainer1.Appearance.Options.UseBackColor = True
        Me.NavBarGroupControlContainer1.Controls.Add(Me.PNL_Pipes)
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(265, 220)
        Me.NavBarGroupControlContainer1.TabIndex = 0
        '
        'PNL_Pipes
        '
        Me.PNL_Pipes.Controls.Add(Me.LST_UndefinedPipes)
        Me.PNL_Pipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Pipes.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Pipes.Name = "PNL_Pipes"
        Me.PNL_Pipes.Size = New System.Drawing.Size(265, 220)
        Me.PNL_Pipes.TabIndex = 0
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
        Me.NavBarGroupControlContainer2.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarGroupControlContainer2.Appearance.Options.UseBackColor = True
        Me.NavBarGroupControlContainer2.Controls.Add(Me.PNL_Props)
        Me.NavBarGroupControlContainer2.Name = "NavBarGroupControlContainer2"
        Me.NavBarGroupControlContainer2.Size = New System.Drawing.Size(265, 220)
        Me.NavBarGroupControlContainer2.TabIndex = 1
        '
        'PNL_Props
        '
        Me.PNL_Props.Controls.Add(Me.LST_UndefinedProperties)
        Me.PNL_Props.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Props.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Props.Name = "PNL_Props"
        Me.PNL_Props.Size = New System.Drawing.Size(265, 220)
        Me.PNL_Props.TabIndex = 0
        '
        'NavBarGroupControlContainer5
        '
        Me.NavBarGroupControlContainer5.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarGroupControlContainer5.Appearance.Options.UseBackColor = True
        Me.NavBarGroupControlContainer5.Controls.Add(Me.PNL_Jcts)
        Me.NavBarGroupControlContainer5.Name = "NavBarGroupControlContainer5"
        Me.NavBarGroupControlContainer5.Size = New System.Drawing.Size(265, 220)
        Me.NavBarGroupControlContainer5.TabIndex = 5
        '
        'PNL_Jcts
        '
        Me.PNL_Jcts.Controls.Add(Me.LST_UndefinedJcts)
        Me.PNL_Jcts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Jcts.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Jcts.Name = "PNL_Jcts"
        Me.PNL_Jcts.Size = New System.Drawing.Size(265, 220)
        Me.PNL_Jcts.TabIndex = 1
        '
        'GRP_UndJcts
        '
        Me.GRP_UndJcts.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_UndJcts.Appearance.BorderColor = System.Drawing.Color.Black
        Me.GRP_UndJcts.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.GRP_UndJcts.Appearance.Options.UseBackColor = True
        Me.GRP_UndJcts.Appearance.Options.UseBorderColor = True
        Me.GRP_UndJcts.Appearance.Options.UseForeColor = True
        Me.GRP_UndJcts.Caption = "Undefined Junctions"
        Me.GRP_UndJcts.ControlContainer = Me.NavBarGroupControlContainer5
        Me.GRP_UndJcts.Expanded = True
        Me.GRP_UndJcts.GroupClientHeight = 221
        Me.GRP_UndJcts.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.GRP_UndJcts.ImageOptions.SmallImage = My.Resources.Resources.aft16_jctnotSelect
        Me.GRP_UndJcts.Name = "GRP_UndJcts"
        '
        'GRP_UndProps
        '
        Me.GRP_UndProps.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_UndProps.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRP_UndProps.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.GRP_UndProps.Appearance.Options.UseBackColor = True
        Me.GRP_UndProps.Appearance.Options.UseFont = True
        Me.GRP_UndProps.Appearance.Options.UseForeColor = True
        Me.GRP_UndProps.Caption = "Undefined Properties"
        Me.GRP_UndProps.ControlContainer = Me.NavBarGroupControlContainer2
        Me.GRP_UndProps.Expanded = True
        Me.GRP_UndProps.GroupClientHeight = 221
        Me.GRP_UndProps.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.GRP_UndProps.ImageOptions.LargeImage = CType(resources.GetObject("GRP_UndProps.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.GRP_UndProps.ImageOptions.SmallImage = My.Resources.Resources.aft16_PipeNotSelect
        Me.GRP_UndProps.Name = "GRP_UndProps"
        '
        'BarManager1
        '
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarBTN_Save, Me.BarBTN_Copy, Me.BarBTN_Expand, Me.BarBTN_Contract, Me.BarBTN_Close})
        Me.BarManager1.MaxItemId = 5
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarBTN_Save), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBTN_Copy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBTN_Expand, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBTN_Contract), New DevExpress.XtraBars.LinkPersistInfo(Me.BarBTN_Close, True)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'BarBTN_Save
        '
        Me.BarBTN_Save.Caption = "Save All..."
        Me.BarBTN_Save.Id = 0
        Me.BarBTN_Save.ImageOptions.Image = My.Resources.Resources.tl_Common_1004_save
        Me.BarBTN_Save.Name = "BarBTN_Save"
        Me.BarBTN_Save.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarBTN_Copy
        '
        Me.BarBTN_Copy.Caption = "Copy All"
        Me.BarBTN_Copy.Id = 1
        Me.BarBTN_Copy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.BarBTN_Copy.Name = "BarBTN_Copy"
        Me.BarBTN_Copy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarBTN_Expand
        '
        Me.BarBTN_Expand.Caption = "Expand All"
        Me.BarBTN_Expand.Id = 2
        Me.BarBTN_Expand.ImageOptions.Image = My.Resources.Resources.aft16_showAll
        Me.BarBTN_Expand.Name = "BarBTN_Expand"
        '
        'BarBTN_Contract
        '
        Me.BarBTN_Contract.Caption = "Contract All"
        Me.BarBTN_Contract.Id = 3
        Me.BarBTN_Contract.ImageOptions.Image = My.Resources.Resources.aft16_showSelected
        Me.BarBTN_Contract.Name = "BarBTN_Contract"
        '
        'BarBTN_Close
        '
        Me.BarBTN_Close.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarBTN_Close.Caption = "Close"
        Me.BarBTN_Close.Id = 4
        Me.BarBTN_Close.ImageOptions.Image = My.Resources.Resources.aft16_close
        Me.BarBTN_Close.Name = "BarBTN_Close"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(284, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 562)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(284, 28)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 562)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(284, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 562)
        '
        'UndefinedObjectsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.NVB_Status)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Name = "UndefinedObjectsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(284, 590)
        CType(Me.NVB_Status, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NVB_Status.ResumeLayout(False)
        Me.NavBarGroupControlContainer1.ResumeLayout(False)
        Me.PNL_Pipes.ResumeLayout(False)
        Me.NavBarGroupControlContainer2.ResumeLayout(False)
        Me.PNL_Props.ResumeLayout(False)
        Me.NavBarGroupControlContainer5.ResumeLayout(False)
        Me.PNL_Jcts.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents LST_UndefinedJcts As CodeBase.RENVEVIAListBox
    Friend WithEvents NVB_Status As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents GRP_UndPipes As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents PNL_Pipes As System.Windows.Forms.Panel
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents PNL_Props As System.Windows.Forms.Panel
    Friend WithEvents NavBarGroupControlContainer5 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents PNL_Jcts As System.Windows.Forms.Panel
    Friend WithEvents GRP_UndJcts As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_UndProps As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents BarBTN_Save As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBTN_Copy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBTN_Expand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBTN_Contract As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarBTN_Close As DevExpress.XtraBars.BarButtonItem
End Class
