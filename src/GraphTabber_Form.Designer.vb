<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphTabber_Form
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
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.SBR = New DevExpress.XtraBars.Bar()
        Me.AftLabelPoweredBy1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BTN_AlertText = New DevExpress.XtraBars.BarButtonItem()
        Me.SBR_Text = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.tb_ZoomGlobalTrack = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.SB_PipeInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem5 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DockManager1
        '
        Me.DockManager1.Controller = Me.BarAndDockingController1
        Me.DockManager1.Form = Me
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane"})
        '
        'BarAndDockingController1
        '
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = False
        '
        'DocumentManager1
        '
        Me.DocumentManager1.BarAndDockingController = Me.BarAndDockingController1
        Me.DocumentManager1.ContainerControl = Me
        Me.DocumentManager1.ShowToolTips = DevExpress.Utils.DefaultBoolean.[True]
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'TabbedView1
        '
        Me.TabbedView1.DocumentGroupProperties.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TabbedView1.DocumentGroupProperties.ShowDocumentSelectorButton = False
        Me.TabbedView1.DocumentProperties.AllowFloatOnDoubleClick = False
        Me.TabbedView1.FloatingDocumentContainer = DevExpress.XtraBars.Docking2010.Views.FloatingDocumentContainer.SingleDocument
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMdiChildButtons = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.SBR})
        Me.BarManager1.CloseButtonAffectAllTabs = False
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarEditItem1, Me.tb_ZoomGlobalTrack, Me.BarSubItem1, Me.BarListItem1, Me.AftLabelPoweredBy1, Me.SB_PipeInfo, Me.SBR_Text, Me.BarStaticItem5, Me.BarButtonItem2, Me.BTN_AlertText})
        Me.BarManager1.MaxItemId = 16
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemHyperLinkEdit1})
        Me.BarManager1.StatusBar = Me.SBR
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        '
        'SBR
        '
        Me.SBR.BarName = "Custom 2"
        Me.SBR.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.SBR.DockCol = 0
        Me.SBR.DockRow = 0
        Me.SBR.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.SBR.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.AftLabelPoweredBy1), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_AlertText), New DevExpress.XtraBars.LinkPersistInfo(Me.SBR_Text)})
        Me.SBR.OptionsBar.AllowQuickCustomization = False
        Me.SBR.OptionsBar.DrawDragBorder = False
        Me.SBR.OptionsBar.UseWholeRow = True
        Me.SBR.Text = "Custom 2"
        '
        'AftLabelPoweredBy1
        '
        Me.AftLabelPoweredBy1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.AftLabelPoweredBy1.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
        Me.AftLabelPoweredBy1.Caption = "Powered by <i><color=blue><u>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<href=https://www.vendor.example/products/fathom>Fathom</href> " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</u><color=black>"
        Me.AftLabelPoweredBy1.Id = 5
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.BackColor = System.Drawing.Color.White
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.Options.UseBackColor = True
        Me.AftLabelPoweredBy1.Name = "AftLabelPoweredBy1"
        '
        'BTN_AlertText
        '
        Me.BTN_AlertText.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BTN_AlertText.Caption = "Alert!"
        Me.BTN_AlertText.Id = 14
        Me.BTN_AlertText.ItemAppearance.Normal.BackColor = System.Drawing.Color.Red
        Me.BTN_AlertText.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_AlertText.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BTN_AlertText.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BTN_AlertText.ItemAppearance.Normal.Options.UseFont = True
        Me.BTN_AlertText.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BTN_AlertText.Name = "BTN_AlertText"
        '
        'SBR_Text
        '
        Me.SBR_Text.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.SBR_Text.Caption = "Status"
        Me.SBR_Text.Id = 8
        Me.SBR_Text.ItemAppearance.Pressed.Options.UseTextOptions = True
        Me.SBR_Text.ItemAppearance.Pressed.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.SBR_Text.Name = "SBR_Text"
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1139, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 575)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(1139, 22)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlRight.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 575)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl1.Location = New System.Drawing.Point(1139, 0)
        Me.BarDockControl1.Manager = Me.BarManager1
        Me.BarDockControl1.Size = New System.Drawing.Size(0, 575)
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 0
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'tb_ZoomGlobalTrack
        '
        Me.tb_ZoomGlobalTrack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_ZoomGlobalTrack.Caption = "Zoom"
        Me.tb_ZoomGlobalTrack.Edit = Me.RepositoryItemZoomTrackBar1
        Me.tb_ZoomGlobalTrack.EditValue = "100"
        Me.tb_ZoomGlobalTrack.Id = 1
        Me.tb_ZoomGlobalTrack.Name = "tb_ZoomGlobalTrack"
        Me.tb_ZoomGlobalTrack.Size = New System.Drawing.Size(200, 16)
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Maximum = 200
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 2
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarListItem1
        '
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 3
        Me.BarListItem1.Name = "BarListItem1"
        '
        'SB_PipeInfo
        '
        Me.SB_PipeInfo.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.SB_PipeInfo.Id = 7
        Me.SB_PipeInfo.ImageOptions.Image = My.Resources.Resources.Junction_32
        Me.SB_PipeInfo.Name = "SB_PipeInfo"
        Me.SB_PipeInfo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.SB_PipeInfo.Size = New System.Drawing.Size(0, 16)
        '
        'BarStaticItem5
        '
        Me.BarStaticItem5.Caption = "BarStaticItem5"
        Me.BarStaticItem5.Id = 11
        Me.BarStaticItem5.Name = "BarStaticItem5"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 13
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        '
        'GraphTabber_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1139, 597)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "GraphTabber_Form"
        Me.Text = "Graph Results"
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents BarAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents SBR As DevExpress.XtraBars.Bar
    Friend WithEvents AftLabelPoweredBy1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BTN_AlertText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SBR_Text As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents tb_ZoomGlobalTrack As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarListItem1 As DevExpress.XtraBars.BarListItem
    Friend WithEvents SB_PipeInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem5 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
End Class
