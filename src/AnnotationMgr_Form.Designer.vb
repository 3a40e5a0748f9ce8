<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotationMgr_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents BTN_Hide As System.Windows.Forms.Button
    Public WithEvents LST_Scenarios As RENVEVIAListBox
    Public WithEvents BTN_RemoveScenario As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotationMgr_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.AftPanel1 = New AFTPanel()
        Me.TreeList_Annotations = New DevExpress.XtraTreeList.TreeList()
        Me.cl_Name = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Id = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Text = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Anchor = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_Scenario = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.Treelist_Annotations_TTController = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip_PipeList = New System.Windows.Forms.ToolStrip()
        Me.tb_All = New System.Windows.Forms.ToolStripButton()
        Me.tb_None = New System.Windows.Forms.ToolStripButton()
        Me.tb_Invert = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tb_Edit = New System.Windows.Forms.ToolStripButton()
        Me.tb_Delete = New System.Windows.Forms.ToolStripButton()
        Me.tbClose = New System.Windows.Forms.ToolStripButton()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.LST_Scenarios = New RENVEVIAListBox()
        Me.BTN_Hide = New System.Windows.Forms.Button()
        Me.BTN_RemoveScenario = New System.Windows.Forms.Button()
        Me.mTreelist_Annotations = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.chk_All = New DevExpress.XtraEditors.CheckEdit()
        Me.LinkLBL_ViewBaseLayer = New System.Windows.Forms.LinkLabel()
        Me.LBL_Directions = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.AftPanel1.SuspendLayout()
        CType(Me.TreeList_Annotations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip_PipeList.SuspendLayout()
        Me.mTreelist_Annotations.SuspendLayout()
        CType(Me.chk_All.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(648, 10)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 5
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        Me.BTN_OK.Visible = False
        '
        'AftPanel1
        '
        Me.AftPanel1.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel1.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel1.Caption = ""
        Me.AftPanel1.Controls.Add(Me.TreeList_Annotations)
        Me.AftPanel1.Controls.Add(Me.Panel1)
        Me.AftPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AftPanel1.GradientAngle = 90.0!
        Me.AftPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.Location = New System.Drawing.Point(10, 66)
        Me.AftPanel1.Name = "AftPanel1"
        Me.AftPanel1.Padding = New System.Windows.Forms.Padding(4)
        Me.AftPanel1.Size = New System.Drawing.Size(741, 206)
        Me.AftPanel1.TabIndex = 12
        Me.AftPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TreeList_Annotations
        '
        Me.TreeList_Annotations.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList_Annotations.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_Name, Me.cl_Id, Me.cl_Text, Me.cl_Anchor, Me.cl_Scenario})
        Me.TreeList_Annotations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList_Annotations.Location = New System.Drawing.Point(4, 4)
        Me.TreeList_Annotations.LookAndFeel.SkinName = "Office 2019 White"
        Me.TreeList_Annotations.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeList_Annotations.Name = "TreeList_Annotations"
        Me.TreeList_Annotations.BeginUnboundLoad()
        Me.TreeList_Annotations.AppendNode(New Object() {Nothing, Nothing, Nothing, Nothing, Nothing}, -1)
        Me.TreeList_Annotations.AppendNode(New Object() {Nothing, Nothing, Nothing, Nothing, Nothing}, -1)
        Me.TreeList_Annotations.EndUnboundLoad()
        Me.TreeList_Annotations.OptionsCustomization.AllowBandMoving = False
        Me.TreeList_Annotations.OptionsCustomization.AllowBandResizing = False
        Me.TreeList_Annotations.OptionsCustomization.AllowColumnMoving = False
        Me.TreeList_Annotations.OptionsFilter.AllowAutoFilterConditionChange = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Annotations.OptionsFilter.AllowFilterEditor = False
        Me.TreeList_Annotations.OptionsFilter.AllowMRUFilterList = False
        Me.TreeList_Annotations.OptionsFind.AllowFindPanel = False
        Me.TreeList_Annotations.OptionsLayout.AddNewColumns = False
        Me.TreeList_Annotations.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeList_Annotations.OptionsSelection.EnableAppearanceHotTrackedRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.TreeList_Annotations.OptionsSelection.MultiSelect = True
        Me.TreeList_Annotations.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.TreeList_Annotations.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList_Annotations.OptionsView.ShowButtons = False
        Me.TreeList_Annotations.OptionsView.ShowHorzLines = False
        Me.TreeList_Annotations.OptionsView.ShowIndicator = False
        Me.TreeList_Annotations.OptionsView.ShowRoot = False
        Me.TreeList_Annotations.OptionsView.ShowTreeLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Annotations.OptionsView.ShowVertLines = False
        Me.TreeList_Annotations.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.TreeList_Annotations.Size = New System.Drawing.Size(733, 173)
        Me.TreeList_Annotations.TabIndex = 12
        Me.TreeList_Annotations.ToolTipController = Me.Treelist_Annotations_TTController
        '
        'cl_Name
        '
        Me.cl_Name.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_Name.AppearanceHeader.Options.UseForeColor = True
        Me.cl_Name.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_Name.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_Name.Caption = "      Annotation"
        Me.cl_Name.FieldName = "Name"
        Me.cl_Name.Name = "cl_Name"
        Me.cl_Name.OptionsColumn.AllowEdit = False
        Me.cl_Name.OptionsColumn.AllowSort = True
        Me.cl_Name.OptionsFilter.AllowAutoFilter = False
        Me.cl_Name.OptionsFilter.AllowFilter = False
        Me.cl_Name.Visible = True
        Me.cl_Name.VisibleIndex = 0
        Me.cl_Name.Width = 207
        '
        'cl_Id
        '
        Me.cl_Id.Caption = "Type"
        Me.cl_Id.FieldName = "ID"
        Me.cl_Id.Name = "cl_Id"
        Me.cl_Id.OptionsColumn.AllowEdit = False
        Me.cl_Id.OptionsFilter.AllowFilter = False
        Me.cl_Id.Visible = True
        Me.cl_Id.VisibleIndex = 1
        Me.cl_Id.Width = 38
        '
        'cl_Text
        '
        Me.cl_Text.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_Text.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_Text.Caption = "Text"
        Me.cl_Text.FieldName = "Text"
        Me.cl_Text.Name = "cl_Text"
        Me.cl_Text.OptionsColumn.AllowEdit = False
        Me.cl_Text.OptionsColumn.AllowSort = False
        Me.cl_Text.OptionsFilter.AllowAutoFilter = False
        Me.cl_Text.OptionsFilter.AllowFilter = False
        Me.cl_Text.Visible = True
        Me.cl_Text.VisibleIndex = 2
        Me.cl_Text.Width = 234
        '
        'cl_Anchor
        '
        Me.cl_Anchor.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_Anchor.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_Anchor.Caption = "Anchor Type"
        Me.cl_Anchor.FieldName = "Anchor"
        Me.cl_Anchor.Name = "cl_Anchor"
        Me.cl_Anchor.OptionsColumn.AllowEdit = False
        Me.cl_Anchor.OptionsColumn.AllowSort = False
        Me.cl_Anchor.OptionsFilter.AllowAutoFilter = False
        Me.cl_Anchor.OptionsFilter.AllowFilter = False
        Me.cl_Anchor.Width = 234
        '
        'cl_Scenario
        '
        Me.cl_Scenario.Caption = "Scenarios Included In"
        Me.cl_Scenario.FieldName = "cl_Scenario"
        Me.cl_Scenario.Name = "cl_Scenario"
        Me.cl_Scenario.OptionsColumn.AllowEdit = False
        Me.cl_Scenario.OptionsColumn.AllowSort = False
        Me.cl_Scenario.OptionsFilter.AllowAutoFilter = False
        Me.cl_Scenario.OptionsFilter.AllowFilter = False
        Me.cl_Scenario.Visible = True
        Me.cl_Scenario.VisibleIndex = 3
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckBoxOptions.Style = CType(3, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit1.ImageOptions.Images = Me.ImageCollection1
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(4, "three_dots_64x64.png")
        '
        'Treelist_Annotations_TTController
        '
        Me.Treelist_Annotations_TTController.AutoPopDelay = 60000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToolStrip_PipeList)
        Me.Panel1.Controls.Add(Me.BTN_Help)
        Me.Panel1.Controls.Add(Me.LST_Scenarios)
        Me.Panel1.Controls.Add(Me.BTN_Hide)
        Me.Panel1.Controls.Add(Me.BTN_OK)
        Me.Panel1.Controls.Add(Me.BTN_RemoveScenario)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(4, 177)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(733, 25)
        Me.Panel1.TabIndex = 11
        '
        'ToolStrip_PipeList
        '
        Me.ToolStrip_PipeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip_PipeList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_PipeList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_PipeList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_All, Me.tb_None, Me.tb_Invert, Me.ToolStripSeparator1, Me.tb_Edit, Me.tb_Delete, Me.tbClose})
        Me.ToolStrip_PipeList.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_PipeList.Name = "ToolStrip_PipeList"
        Me.ToolStrip_PipeList.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip_PipeList.Size = New System.Drawing.Size(733, 25)
        Me.ToolStrip_PipeList.TabIndex = 11
        Me.ToolStrip_PipeList.Text = "ToolStrip1"
        '
        'tb_All
        '
        Me.tb_All.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_All.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_All.Name = "tb_All"
        Me.tb_All.Size = New System.Drawing.Size(25, 22)
        Me.tb_All.Text = "All"
        '
        'tb_None
        '
        Me.tb_None.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_None.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_None.Name = "tb_None"
        Me.tb_None.Size = New System.Drawing.Size(40, 22)
        Me.tb_None.Text = "None"
        '
        'tb_Invert
        '
        Me.tb_Invert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_Invert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_Invert.Name = "tb_Invert"
        Me.tb_Invert.Size = New System.Drawing.Size(41, 22)
        Me.tb_Invert.Text = "Invert"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'tb_Edit
        '
        Me.tb_Edit.Image = My.Resources.Resources.aft16_annotation_edit
        Me.tb_Edit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_Edit.Name = "tb_Edit"
        Me.tb_Edit.Size = New System.Drawing.Size(51, 22)
        Me.tb_Edit.Text = "Edit"
        Me.tb_Edit.Visible = False
        '
        'tb_Delete
        '
        Me.tb_Delete.Image = My.Resources.Resources.aft16_Delete
        Me.tb_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_Delete.Name = "tb_Delete"
        Me.tb_Delete.Size = New System.Drawing.Size(64, 22)
        Me.tb_Delete.Text = "Delete"
        Me.tb_Delete.Visible = False
        '
        'tbClose
        '
        Me.tbClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tbClose.Image = My.Resources.Resources.aft16_close
        Me.tbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbClose.Name = "tbClose"
        Me.tbClose.Size = New System.Drawing.Size(60, 22)
        Me.tbClose.Text = "Close"
        Me.tbClose.Visible = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(633, 6)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 6
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'LST_Scenarios
        '
        Me.LST_Scenarios.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Scenarios.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Scenarios.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Scenarios.Location = New System.Drawing.Point(528, 10)
        Me.LST_Scenarios.Name = "LST_Scenarios"
        Me.LST_Scenarios.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Scenarios.SelectedIndexLast = 0
        Me.LST_Scenarios.Size = New System.Drawing.Size(195, 17)
        Me.LST_Scenarios.TabIndex = 4
        Me.LST_Scenarios.Visible = False
        '
        'BTN_Hide
        '
        Me.BTN_Hide.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Hide.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Hide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Hide.Location = New System.Drawing.Point(537, 8)
        Me.BTN_Hide.Name = "BTN_Hide"
        Me.BTN_Hide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Hide.Size = New System.Drawing.Size(90, 22)
        Me.BTN_Hide.TabIndex = 9
        Me.BTN_Hide.Text = "Hide/&Unhide"
        Me.BTN_Hide.UseVisualStyleBackColor = False
        Me.BTN_Hide.Visible = False
        '
        'BTN_RemoveScenario
        '
        Me.BTN_RemoveScenario.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RemoveScenario.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RemoveScenario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RemoveScenario.Location = New System.Drawing.Point(599, 6)
        Me.BTN_RemoveScenario.Name = "BTN_RemoveScenario"
        Me.BTN_RemoveScenario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RemoveScenario.Size = New System.Drawing.Size(90, 47)
        Me.BTN_RemoveScenario.TabIndex = 10
        Me.BTN_RemoveScenario.Text = "&Remove from Current Scenario"
        Me.BTN_RemoveScenario.UseVisualStyleBackColor = False
        Me.BTN_RemoveScenario.Visible = False
        '
        'mTreelist_Annotations
        '
        Me.mTreelist_Annotations.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mTreelist_Annotations.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mEdit, Me.mDelete})
        Me.mTreelist_Annotations.Name = "mTreelist_Annotations"
        Me.mTreelist_Annotations.Size = New System.Drawing.Size(112, 56)
        '
        'mEdit
        '
        Me.mEdit.Image = My.Resources.Resources.aft16_annotation_edit
        Me.mEdit.Name = "mEdit"
        Me.mEdit.Size = New System.Drawing.Size(111, 26)
        Me.mEdit.Text = "Edit"
        '
        'mDelete
        '
        Me.mDelete.Image = My.Resources.Resources.aft16_Delete
        Me.mDelete.Name = "mDelete"
        Me.mDelete.Size = New System.Drawing.Size(111, 26)
        Me.mDelete.Text = "Delete"
        '
        'chk_All
        '
        Me.chk_All.Location = New System.Drawing.Point(14, 15)
        Me.chk_All.Name = "chk_All"
        Me.chk_All.Properties.Caption = ""
        Me.chk_All.Properties.CheckBoxOptions.Style = CType(3, DevExpress.XtraEditors.Controls.CheckBoxStyle)
        Me.chk_All.Properties.ImageOptions.ImageIndexChecked = 1
        Me.chk_All.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.chk_All.Properties.ImageOptions.Images = Me.ImageCollection1
        Me.chk_All.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.chk_All.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chk_All.Size = New System.Drawing.Size(16, 20)
        Me.chk_All.TabIndex = 86
        Me.chk_All.Visible = False
        '
        'LinkLBL_ViewBaseLayer
        '
        Me.LinkLBL_ViewBaseLayer.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkLBL_ViewBaseLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLBL_ViewBaseLayer.LinkArea = New System.Windows.Forms.LinkArea(6, 4)
        Me.LinkLBL_ViewBaseLayer.Location = New System.Drawing.Point(10, 40)
        Me.LinkLBL_ViewBaseLayer.Name = "LinkLBL_ViewBaseLayer"
        Me.LinkLBL_ViewBaseLayer.Size = New System.Drawing.Size(741, 26)
        Me.LinkLBL_ViewBaseLayer.TabIndex = 88
        Me.LinkLBL_ViewBaseLayer.TabStop = True
        Me.LinkLBL_ViewBaseLayer.Text = "Click here to view Annotations for the All Objects Layer."
        Me.LinkLBL_ViewBaseLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLBL_ViewBaseLayer.UseCompatibleTextRendering = True
        '
        'LBL_Directions
        '
        Me.LBL_Directions.BackColor = System.Drawing.Color.White
        Me.LBL_Directions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Directions.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_Directions.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Directions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Directions.Location = New System.Drawing.Point(10, 10)
        Me.LBL_Directions.Name = "LBL_Directions"
        Me.LBL_Directions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Directions.Size = New System.Drawing.Size(741, 30)
        Me.LBL_Directions.TabIndex = 87
        Me.LBL_Directions.Text = "In Fathom 13, Annotations are now incorporated into the Workspace through the Work" &
    "space Layers feature set."
        Me.LBL_Directions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(676, 71)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 89
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'AnnotationMgr_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_OK
        Me.ClientSize = New System.Drawing.Size(761, 282)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.AftPanel1)
        Me.Controls.Add(Me.LinkLBL_ViewBaseLayer)
        Me.Controls.Add(Me.LBL_Directions)
        Me.Controls.Add(Me.chk_All)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnotationMgr_Form"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Annotation Manager"
        Me.AftPanel1.ResumeLayout(False)
        CType(Me.TreeList_Annotations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip_PipeList.ResumeLayout(False)
        Me.ToolStrip_PipeList.PerformLayout()
        Me.mTreelist_Annotations.ResumeLayout(False)
        CType(Me.chk_All.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip_PipeList As System.Windows.Forms.ToolStrip
    Friend WithEvents tb_All As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_None As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_Invert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_Edit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AftPanel1 As AFTPanel
    Friend WithEvents TreeList_Annotations As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cl_Name As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_Id As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_Text As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_Anchor As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents mTreelist_Annotations As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents chk_All As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents LinkLBL_ViewBaseLayer As System.Windows.Forms.LinkLabel
    Public WithEvents LBL_Directions As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cl_Scenario As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Treelist_Annotations_TTController As DevExpress.Utils.ToolTipController
End Class
