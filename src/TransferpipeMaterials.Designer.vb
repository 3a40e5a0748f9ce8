<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferpipeMaterials
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents TAB_Specs As RENVEVIATab

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.TAB_Specs = New CodeBase.RENVEVIATab()
        Me.tab_Materials = New CodeBase.RENVEVIATabPage()
        Me.tvw_Objects = New DevExpress.XtraTreeList.TreeList()
        Me.clIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clCode = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clDescription = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clRENVEVIAMaterial = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cb_Material = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.clRENVEVIASize = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cb_Size = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.clRENVEVIAType = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cb_type = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmb_Material = New CodeBase.RENVEVIAComboBox()
        Me.cmb_Size = New CodeBase.RENVEVIAComboBox()
        Me.cmb_Type = New CodeBase.RENVEVIAComboBox()
        Me.optGroupByFoundSchedules = New System.Windows.Forms.RadioButton()
        Me.optGroupByFoundDiameters = New System.Windows.Forms.RadioButton()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Specs.SuspendLayout()
        Me.tab_Materials.SuspendLayout()
        CType(Me.tvw_Objects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Material, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_Size, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cb_type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = CType(My.Resources.Resources.aft16_db_cancel_2, System.Drawing.Image)
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(647, 9)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Cancel.TabIndex = 6
        Me.BTN_Cancel.Text = "  Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = CType(My.Resources.Resources.aft16_check, System.Drawing.Image)
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(542, 9)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(96, 27)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'TAB_Specs
        '
        Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Specs.Controls.Add(Me.tab_Materials)
        Me.TAB_Specs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_Specs.ImageList = Nothing
        Me.TAB_Specs.Location = New System.Drawing.Point(10, 40)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.SelectedIndex = 0
        Me.TAB_Specs.SelectedTab = Me.tab_Materials
        Me.TAB_Specs.SelectedTabPage = Me.tab_Materials
        Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.TAB_Specs.ShowTabs = False
        Me.TAB_Specs.Size = New System.Drawing.Size(750, 391)
        Me.TAB_Specs.TabIndex = 0
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tab_Materials})
        Me.TAB_Specs.TabsSpacing = 0
        '
        'tab_Materials
        '
        Me.tab_Materials.Controls.Add(Me.tvw_Objects)
        Me.tab_Materials.Name = "tab_Materials"
        Me.tab_Materials.Size = New System.Drawing.Size(748, 389)
        Me.tab_Materials.TabVisible = True
        Me.tab_Materials.Text = "Link File Materials to RENVEVIA Materials"
        '
        'tvw_Objects
        '
        Me.tvw_Objects.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.clIndex, Me.clCode, Me.clDescription, Me.clRENVEVIAMaterial, Me.clRENVEVIASize, Me.clRENVEVIAType})
        Me.tvw_Objects.Cursor = System.Windows.Forms.Cursors.Default
        Me.tvw_Objects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvw_Objects.Location = New System.Drawing.Point(0, 0)
        Me.tvw_Objects.Name = "tvw_Objects"
        Me.tvw_Objects.BeginUnboundLoad()
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.AppendNode(New Object(5) {}, 5)
        Me.tvw_Objects.AppendNode(New Object(5) {}, 5)
        Me.tvw_Objects.AppendNode(New Object(5) {}, -1)
        Me.tvw_Objects.EndUnboundLoad()
        Me.tvw_Objects.OptionsBehavior.AutoSelectAllInEditor = False
        Me.tvw_Objects.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.tvw_Objects.OptionsSelection.UseIndicatorForSelection = True
        Me.tvw_Objects.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.cb_Size, Me.cb_type, Me.cb_Material})
        Me.tvw_Objects.ShowButtonMode = DevExpress.XtraTreeList.ShowButtonModeEnum.ShowOnlyInEditor
        Me.tvw_Objects.Size = New System.Drawing.Size(748, 389)
        Me.tvw_Objects.TabIndex = 0
        '
        'clIndex
        '
        Me.clIndex.Caption = "Index"
        Me.clIndex.FieldName = "Index"
        Me.clIndex.Name = "clIndex"
        Me.clIndex.OptionsColumn.AllowMove = False
        Me.clIndex.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clIndex.OptionsColumn.AllowSort = False
        Me.clIndex.OptionsColumn.ShowInCustomizationForm = False
        Me.clIndex.OptionsColumn.ShowInExpressionEditor = False
        '
        'clCode
        '
        Me.clCode.Caption = "File Materials Code"
        Me.clCode.FieldName = "Code"
        Me.clCode.Name = "clCode"
        Me.clCode.OptionsColumn.AllowMove = False
        Me.clCode.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clCode.OptionsColumn.AllowSort = False
        Me.clCode.OptionsColumn.ShowInCustomizationForm = False
        Me.clCode.OptionsColumn.ShowInExpressionEditor = False
        Me.clCode.Visible = True
        Me.clCode.VisibleIndex = 0
        Me.clCode.Width = 126
        '
        'clDescription
        '
        Me.clDescription.Caption = "File Materials Description"
        Me.clDescription.FieldName = "Description"
        Me.clDescription.Name = "clDescription"
        Me.clDescription.OptionsColumn.AllowMove = False
        Me.clDescription.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clDescription.OptionsColumn.AllowSort = False
        Me.clDescription.OptionsColumn.ShowInCustomizationForm = False
        Me.clDescription.OptionsColumn.ShowInExpressionEditor = False
        Me.clDescription.Visible = True
        Me.clDescription.VisibleIndex = 1
        Me.clDescription.Width = 277
        '
        'clRENVEVIAMaterial
        '
        Me.clRENVEVIAMaterial.Caption = "RENVEVIA Material"
        Me.clRENVEVIAMaterial.ColumnEdit = Me.cb_Material
        Me.clRENVEVIAMaterial.FieldName = "Material"
        Me.clRENVEVIAMaterial.Name = "clRENVEVIAMaterial"
        Me.clRENVEVIAMaterial.OptionsColumn.AllowMove = False
        Me.clRENVEVIAMaterial.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clRENVEVIAMaterial.OptionsColumn.AllowSort = False
        Me.clRENVEVIAMaterial.OptionsColumn.ShowInCustomizationForm = False
        Me.clRENVEVIAMaterial.OptionsColumn.ShowInExpressionEditor = False
        Me.clRENVEVIAMaterial.Visible = True
        Me.clRENVEVIAMaterial.VisibleIndex = 2
        Me.clRENVEVIAMaterial.Width = 188
        '
        'cb_Material
        '
        Me.cb_Material.AutoHeight = False
        Me.cb_Material.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cb_Material.Name = "cb_Material"
        Me.cb_Material.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'clRENVEVIASize
        '
        Me.clRENVEVIASize.Caption = "RENVEVIA Size"
        Me.clRENVEVIASize.ColumnEdit = Me.cb_Size
        Me.clRENVEVIASize.FieldName = "Size"
        Me.clRENVEVIASize.Name = "clRENVEVIASize"
        Me.clRENVEVIASize.OptionsColumn.AllowMove = False
        Me.clRENVEVIASize.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clRENVEVIASize.OptionsColumn.AllowSort = False
        Me.clRENVEVIASize.OptionsColumn.ShowInCustomizationForm = False
        Me.clRENVEVIASize.OptionsColumn.ShowInExpressionEditor = False
        Me.clRENVEVIASize.Visible = True
        Me.clRENVEVIASize.VisibleIndex = 3
        Me.clRENVEVIASize.Width = 64
        '
        'cb_Size
        '
        Me.cb_Size.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.cb_Size.AutoHeight = False
        Me.cb_Size.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cb_Size.ImmediatePopup = True
        Me.cb_Size.Name = "cb_Size"
        Me.cb_Size.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'clRENVEVIAType
        '
        Me.clRENVEVIAType.Caption = "RENVEVIA Type"
        Me.clRENVEVIAType.ColumnEdit = Me.cb_type
        Me.clRENVEVIAType.FieldName = "Type"
        Me.clRENVEVIAType.Name = "clRENVEVIAType"
        Me.clRENVEVIAType.Visible = True
        Me.clRENVEVIAType.VisibleIndex = 4
        Me.clRENVEVIAType.Width = 67
        '
        'cb_type
        '
        Me.cb_type.AutoHeight = False
        Me.cb_type.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cb_type.ImmediatePopup = True
        Me.cb_type.Name = "cb_type"
        Me.cb_type.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BTN_OK)
        Me.Panel1.Controls.Add(Me.BTN_Cancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(10, 431)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(750, 45)
        Me.Panel1.TabIndex = 8
        '
        'cmb_Material
        '
        Me.cmb_Material.FormattingEnabled = True
        Me.cmb_Material.Location = New System.Drawing.Point(394, 0)
        Me.cmb_Material.Name = "cmb_Material"
        Me.cmb_Material.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Material.TabIndex = 1
        Me.cmb_Material.Visible = False
        '
        'cmb_Size
        '
        Me.cmb_Size.FormattingEnabled = True
        Me.cmb_Size.Location = New System.Drawing.Point(517, 0)
        Me.cmb_Size.Name = "cmb_Size"
        Me.cmb_Size.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Size.TabIndex = 2
        Me.cmb_Size.Visible = False
        '
        'cmb_Type
        '
        Me.cmb_Type.FormattingEnabled = True
        Me.cmb_Type.Location = New System.Drawing.Point(639, 0)
        Me.cmb_Type.Name = "cmb_Type"
        Me.cmb_Type.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Type.TabIndex = 3
        Me.cmb_Type.Visible = False
        '
        'optGroupByFoundSchedules
        '
        Me.optGroupByFoundSchedules.AutoSize = True
        Me.optGroupByFoundSchedules.Location = New System.Drawing.Point(13, 9)
        Me.optGroupByFoundSchedules.Name = "optGroupByFoundSchedules"
        Me.optGroupByFoundSchedules.Size = New System.Drawing.Size(141, 17)
        Me.optGroupByFoundSchedules.TabIndex = 9
        Me.optGroupByFoundSchedules.Text = "Group By File Schedules"
        Me.optGroupByFoundSchedules.UseVisualStyleBackColor = True
        '
        'optGroupByFoundDiameters
        '
        Me.optGroupByFoundDiameters.AutoSize = True
        Me.optGroupByFoundDiameters.Checked = True
        Me.optGroupByFoundDiameters.Location = New System.Drawing.Point(160, 9)
        Me.optGroupByFoundDiameters.Name = "optGroupByFoundDiameters"
        Me.optGroupByFoundDiameters.Size = New System.Drawing.Size(161, 17)
        Me.optGroupByFoundDiameters.TabIndex = 10
        Me.optGroupByFoundDiameters.TabStop = True
        Me.optGroupByFoundDiameters.Text = "Group by File Pipe Diameters"
        Me.optGroupByFoundDiameters.UseVisualStyleBackColor = True
        '
        'TransferpipeMaterials
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(770, 486)
        Me.ControlBox = False
        Me.Controls.Add(Me.optGroupByFoundDiameters)
        Me.Controls.Add(Me.optGroupByFoundSchedules)
        Me.Controls.Add(Me.cmb_Type)
        Me.Controls.Add(Me.cmb_Size)
        Me.Controls.Add(Me.cmb_Material)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TransferpipeMaterials"
        Me.Padding = New System.Windows.Forms.Padding(10, 40, 10, 10)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Link File Materials to RENVEVIA Materials"
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Specs.ResumeLayout(False)
        Me.tab_Materials.ResumeLayout(False)
        CType(Me.tvw_Objects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_Material, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_Size, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cb_type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmb_Type As CodeBase.RENVEVIAComboBox
    Friend WithEvents cmb_Size As CodeBase.RENVEVIAComboBox
    Friend WithEvents cmb_Material As CodeBase.RENVEVIAComboBox
    Friend WithEvents tvw_Objects As DevExpress.XtraTreeList.TreeList
    Friend WithEvents clIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCode As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clDescription As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clRENVEVIAMaterial As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clRENVEVIASize As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tab_Materials As CodeBase.RENVEVIATabPage
    Friend WithEvents cb_Size As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents cb_type As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents clRENVEVIAType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cb_Material As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents optGroupByFoundSchedules As System.Windows.Forms.RadioButton
    Friend WithEvents optGroupByFoundDiameters As System.Windows.Forms.RadioButton
End Class
