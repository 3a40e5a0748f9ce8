<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIControls_Form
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIControls_Form))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MdiControlsGraph1 = New CodeBase.MDIControlsGraph_UC()
        Me.tabTop = New DevExpress.XtraTab.XtraTabControl()
        Me.tbScenario = New DevExpress.XtraTab.XtraTabPage()
        Me.tbProperties = New DevExpress.XtraTab.XtraTabPage()
        Me.tbGraphList = New DevExpress.XtraTab.XtraTabPage()
        Me.tbTransientObject = New DevExpress.XtraTab.XtraTabPage()
        Me.tbRenumber = New DevExpress.XtraTab.XtraTabPage()
        Me.tbPipeAnimation = New DevExpress.XtraTab.XtraTabPage()
        Me.tbLayers = New DevExpress.XtraTab.XtraTabPage()
        Me.tbSelection = New DevExpress.XtraTab.XtraTabPage()
        Me.GRD_Selection = New CodeBase.RENVEVIAGrid()
        Me.tabBottom = New DevExpress.XtraTab.XtraTabControl()
        Me.tbOverview = New DevExpress.XtraTab.XtraTabPage()
        Me.tbChecklist = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlTop = New CodeBase.AFTPanel()
        Me.pnlBottom = New CodeBase.AFTPanel()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.SBR1 = New DevExpress.XtraBars.Bar()
        Me.rbOverview = New DevExpress.XtraBars.BarButtonItem()
        Me.rbModuleSelect = New DevExpress.XtraBars.BarButtonItem()
        Me.rbCheckList = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.tabTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTop.SuspendLayout()
        Me.tbGraphList.SuspendLayout()
        Me.tbSelection.SuspendLayout()
        CType(Me.GRD_Selection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBottom.SuspendLayout()
        Me.tbChecklist.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 0
        '
        'MdiControlsGraph1
        '
        Me.MdiControlsGraph1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MdiControlsGraph1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MdiControlsGraph1.Location = New System.Drawing.Point(0, 0)
        Me.MdiControlsGraph1.Margin = New System.Windows.Forms.Padding(4)
        Me.MdiControlsGraph1.Name = "MdiControlsGraph1"
        Me.MdiControlsGraph1.Size = New System.Drawing.Size(506, 398)
        Me.MdiControlsGraph1.TabIndex = 1
        '
        'tabTop
        '
        Me.tabTop.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.tabTop.Appearance.Options.UseFont = True
        Me.tabTop.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabTop.AppearancePage.Header.Options.UseFont = True
        Me.tabTop.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabTop.AppearancePage.HeaderActive.Options.UseFont = True
        Me.tabTop.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabTop.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.tabTop.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabTop.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.tabTop.AppearancePage.PageClient.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabTop.AppearancePage.PageClient.Options.UseFont = True
        Me.tabTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTop.HeaderLocation = CType(3, DevExpress.XtraTab.TabHeaderLocation)
        Me.tabTop.Location = New System.Drawing.Point(0, 0)
        Me.tabTop.Name = "tabTop"
        Me.tabTop.SelectedTabPage = Me.tbScenario
        Me.tabTop.Size = New System.Drawing.Size(508, 426)
        Me.tabTop.TabIndex = 0
        Me.tabTop.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbScenario, Me.tbProperties, Me.tbGraphList, Me.tbTransientObject, Me.tbRenumber, Me.tbPipeAnimation, Me.tbLayers, Me.tbSelection})
        '
        'tbScenario
        '
        Me.tbScenario.ImageOptions.Image = My.Resources.Resources.aft16_chart_organisation
        Me.tbScenario.Name = "tbScenario"
        Me.tbScenario.Size = New System.Drawing.Size(506, 398)
        Me.tbScenario.Text = "Scenario"
        '
        'tbProperties
        '
        Me.tbProperties.Name = "tbProperties"
        Me.tbProperties.Size = New System.Drawing.Size(506, 398)
        Me.tbProperties.Text = "Properties"
        '
        'tbGraphList
        '
        Me.tbGraphList.Controls.Add(Me.MdiControlsGraph1)
        Me.tbGraphList.ImageOptions.Image = My.Resources.Resources.aft16_chartcontrol
        Me.tbGraphList.Name = "tbGraphList"
        Me.tbGraphList.Size = New System.Drawing.Size(506, 398)
        Me.tbGraphList.Text = "Graph Control"
        '
        'tbTransientObject
        '
        Me.tbTransientObject.Name = "tbTransientObject"
        Me.tbTransientObject.PageVisible = False
        Me.tbTransientObject.Size = New System.Drawing.Size(506, 398)
        Me.tbTransientObject.Text = "Transient Visualizations"
        '
        'tbRenumber
        '
        Me.tbRenumber.Name = "tbRenumber"
        Me.tbRenumber.Size = New System.Drawing.Size(506, 398)
        Me.tbRenumber.Text = "Renumber Wizard"
        '
        'tbPipeAnimation
        '
        Me.tbPipeAnimation.AutoScroll = True
        Me.tbPipeAnimation.Name = "tbPipeAnimation"
        Me.tbPipeAnimation.PageEnabled = False
        Me.tbPipeAnimation.PageVisible = False
        Me.tbPipeAnimation.Size = New System.Drawing.Size(506, 398)
        Me.tbPipeAnimation.Text = "Visual Report Animation"
        '
        'tbLayers
        '
        Me.tbLayers.ImageOptions.SvgImage = CType(resources.GetObject("tbLayers.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.tbLayers.ImageOptions.SvgImageSize = New System.Drawing.Size(16, 16)
        Me.tbLayers.Name = "tbLayers"
        Me.tbLayers.Size = New System.Drawing.Size(506, 398)
        Me.tbLayers.Text = "Workspace Layers"
        '
        'tbSelection
        '
        Me.tbSelection.Controls.Add(Me.GRD_Selection)
        Me.tbSelection.Name = "tbSelection"
        Me.tbSelection.Size = New System.Drawing.Size(506, 398)
        Me.tbSelection.Text = "Selection"
        '
        'GRD_Selection
        '
        Me.GRD_Selection.AllowBigSelection = False
        Me.GRD_Selection.AllowSelection = False
        Me.GRD_Selection.BackColorBkg = System.Drawing.Color.Transparent
        Me.GRD_Selection.BackColorSel = System.Drawing.SystemColors.MenuHighlight
        Me.GRD_Selection.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_Selection.Cols = 2
        Me.GRD_Selection.ColumnInfo = "2,0,0,0,0,110,Columns:"
        Me.GRD_Selection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_Selection.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_Selection.ExtendLastCol = True
        Me.GRD_Selection.FixedCols = 0
        Me.GRD_Selection.FixedRows = 0
        Me.GRD_Selection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GRD_Selection.GridCollapsed = True
        Me.GRD_Selection.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Selection.Location = New System.Drawing.Point(0, 0)
        Me.GRD_Selection.MouseDownCol = 0
        Me.GRD_Selection.MouseDownRow = 0
        Me.GRD_Selection.Name = "GRD_Selection"
        Me.GRD_Selection.NodeClosedPicture = Nothing
        Me.GRD_Selection.NodeOpenPicture = Nothing
        Me.GRD_Selection.OutlineCol = -1
        Me.GRD_Selection.Rows = 7
        Me.GRD_Selection.SheetBorder = System.Drawing.Color.Transparent
        Me.GRD_Selection.Size = New System.Drawing.Size(405, 318)
        Me.GRD_Selection.StyleInfo = resources.GetString("GRD_Selection.StyleInfo")
        Me.GRD_Selection.TabIndex = 0
        Me.GRD_Selection.TreeColor = System.Drawing.Color.DarkGray
        '
        'tabBottom
        '
        Me.tabBottom.AppearancePage.Header.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabBottom.AppearancePage.Header.Options.UseFont = True
        Me.tabBottom.AppearancePage.HeaderActive.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabBottom.AppearancePage.HeaderActive.Options.UseFont = True
        Me.tabBottom.AppearancePage.HeaderDisabled.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabBottom.AppearancePage.HeaderDisabled.Options.UseFont = True
        Me.tabBottom.AppearancePage.HeaderHotTracked.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabBottom.AppearancePage.HeaderHotTracked.Options.UseFont = True
        Me.tabBottom.AppearancePage.PageClient.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.tabBottom.AppearancePage.PageClient.Options.UseFont = True
        Me.tabBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBottom.HeaderLocation = CType(3, DevExpress.XtraTab.TabHeaderLocation)
        Me.tabBottom.Location = New System.Drawing.Point(0, 0)
        Me.tabBottom.Name = "tabBottom"
        Me.tabBottom.SelectedTabPage = Me.tbOverview
        Me.tabBottom.Size = New System.Drawing.Size(508, 153)
        Me.tabBottom.TabIndex = 0
        Me.tabBottom.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbOverview, Me.tbChecklist})
        '
        'tbOverview
        '
        Me.tbOverview.ImageOptions.Image = My.Resources.Resources.aft16_chart_organisation
        Me.tbOverview.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.tbOverview.Name = "tbOverview"
        Me.tbOverview.Size = New System.Drawing.Size(506, 125)
        Me.tbOverview.Text = "Overview"
        '
        'tbChecklist
        '
        Me.tbChecklist.Controls.Add(Me.GroupControl1)
        Me.tbChecklist.ImageOptions.Image = My.Resources.Resources.aft16_Check_Blue
        Me.tbChecklist.ImageOptions.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.tbChecklist.Name = "tbChecklist"
        Me.tbChecklist.Size = New System.Drawing.Size(506, 125)
        Me.tbChecklist.Text = "Check List"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.DimGray
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl1.Location = New System.Drawing.Point(14, 11)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(331, 100)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Check List"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlTop)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlBottom)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Size = New System.Drawing.Size(508, 586)
        Me.SplitContainer1.SplitterDistance = 427
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 33
        '
        'pnlTop
        '
        Me.pnlTop.BorderColorDark = System.Drawing.Color.DarkGray
        Me.pnlTop.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderColorShowDarkOnly = True
        Me.pnlTop.BorderShowLeft = False
        Me.pnlTop.BorderShowRight = False
        Me.pnlTop.BorderShowTop = False
        Me.pnlTop.Caption = ""
        Me.pnlTop.Controls.Add(Me.tabTop)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.FrameStyle = CodeBase.AFTPanel.FrameStyleEnum.PictureFrame
        Me.pnlTop.GradientAngle = 90.0!
        Me.pnlTop.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlTop.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlTop.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlTop.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlTop.Size = New System.Drawing.Size(508, 427)
        Me.pnlTop.TabIndex = 30
        Me.pnlTop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottom
        '
        Me.pnlBottom.BorderColorDark = System.Drawing.Color.DarkGray
        Me.pnlBottom.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlBottom.BorderShowBottom = False
        Me.pnlBottom.BorderShowLeft = False
        Me.pnlBottom.BorderShowRight = False
        Me.pnlBottom.BorderShowTop = False
        Me.pnlBottom.Caption = ""
        Me.pnlBottom.Controls.Add(Me.tabBottom)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.FrameStyle = CodeBase.AFTPanel.FrameStyleEnum.PictureFrame
        Me.pnlBottom.GradientAngle = 90.0!
        Me.pnlBottom.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlBottom.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlBottom.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlBottom.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlBottom.Location = New System.Drawing.Point(0, 0)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(508, 153)
        Me.pnlBottom.TabIndex = 32
        Me.pnlBottom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMdiChildButtons = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.SBR1})
        Me.BarManager1.CloseButtonAffectAllTabs = False
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.rbOverview, Me.rbModuleSelect, Me.rbCheckList})
        Me.BarManager1.MaxItemId = 4
        Me.BarManager1.StatusBar = Me.SBR1
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        '
        'SBR1
        '
        Me.SBR1.BarName = "Status bar"
        Me.SBR1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.SBR1.DockCol = 0
        Me.SBR1.DockRow = 0
        Me.SBR1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.SBR1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.rbOverview), New DevExpress.XtraBars.LinkPersistInfo(Me.rbModuleSelect), New DevExpress.XtraBars.LinkPersistInfo(Me.rbCheckList, True)})
        Me.SBR1.OptionsBar.AllowQuickCustomization = False
        Me.SBR1.OptionsBar.DrawDragBorder = False
        Me.SBR1.OptionsBar.UseWholeRow = True
        Me.SBR1.Text = "Status bar"
        '
        'rbOverview
        '
        Me.rbOverview.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.rbOverview.Caption = "Overview Map"
        Me.rbOverview.Hint = "Workspace Overview Map"
        Me.rbOverview.Id = 0
        Me.rbOverview.ImageOptions.Image = My.Resources.Resources.aft16_Window_Details
        Me.rbOverview.Name = "rbOverview"
        Me.rbOverview.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'rbModuleSelect
        '
        Me.rbModuleSelect.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.rbModuleSelect.Caption = "Add-on Modules"
        Me.rbModuleSelect.Id = 1
        Me.rbModuleSelect.ImageOptions.Image = My.Resources.Resources.aft16_application_view_list
        Me.rbModuleSelect.Name = "rbModuleSelect"
        Me.rbModuleSelect.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'rbCheckList
        '
        Me.rbCheckList.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.rbCheckList.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.rbCheckList.Caption = "Status/Checklist"
        Me.rbCheckList.Id = 2
        Me.rbCheckList.ImageOptions.Image = My.Resources.Resources.aft16_Button_Green_Circular
        Me.rbCheckList.Name = "rbCheckList"
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(508, 0)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 586)
        Me.BarDockControl1.Manager = Me.BarManager1
        Me.BarDockControl1.Size = New System.Drawing.Size(508, 26)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 586)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(508, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 586)
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        '
        'MDIControls_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(508, 612)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "MDIControls_Form"
        Me.Text = "MDIControls"
        CType(Me.tabTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTop.ResumeLayout(False)
        Me.tbGraphList.ResumeLayout(False)
        Me.tbSelection.ResumeLayout(False)
        CType(Me.GRD_Selection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBottom.ResumeLayout(False)
        Me.tbChecklist.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MdiControlsGraph1 As CodeBase.MDIControlsGraph_UC
    Friend WithEvents tabTop As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbScenario As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbProperties As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbGraphList As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbRenumber As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabBottom As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbOverview As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbChecklist As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlBottom As CodeBase.AFTPanel
    Friend WithEvents pnlTop As CodeBase.AFTPanel
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tbTransientObject As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbPipeAnimation As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents SBR1 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents rbOverview As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbModuleSelect As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rbCheckList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents tbLayers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbSelection As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GRD_Selection As CodeBase.RENVEVIAGrid
End Class
