<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotationPropertyEditor_Form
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
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotationPropertyEditor_Form))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemLookUpEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.PgToolbar1 = New DevExpress.XtraVerticalGrid.PGToolbar()
        Me.PgCategoryCheckButton1 = New DevExpress.XtraVerticalGrid.PGCategoryCheckButton()
        Me.PropertyGridControl1 = New DevExpress.XtraVerticalGrid.PropertyGridControl()
        Me.RepositoryItemColorPickEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.RepositoryItemMemoExEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit()
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemButtonEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.PgAlphabeticalCheckButton1 = New DevExpress.XtraVerticalGrid.PGAlphabeticalCheckButton()
        Me.chkGrid = New System.Windows.Forms.CheckBox()
        Me.PgSearchControl1 = New DevExpress.XtraVerticalGrid.PGSearchControl()
        Me.RenveviaButtonSplit1 = New AFTButtonSplit()
        Me.mDefault = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mDefaultSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDefaultUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mDefaultApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.PgPanel1 = New DevExpress.XtraVerticalGrid.PGPanel()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PgToolbar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PgToolbar1.SuspendLayout()
        CType(Me.PropertyGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorPickEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PgSearchControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mDefault.SuspendLayout()
        CType(Me.PgPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PgPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RepositoryItemTrackBar1
        '
        Me.RepositoryItemTrackBar1.LabelAppearance.Options.UseTextOptions = True
        Me.RepositoryItemTrackBar1.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemTrackBar1.LargeChange = 1
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        Me.RepositoryItemTrackBar1.ShowLabels = True
        Me.RepositoryItemTrackBar1.ShowValueToolTip = True
        '
        'RepositoryItemLookUpEdit1
        '
        Me.RepositoryItemLookUpEdit1.AutoHeight = False
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'RepositoryItemLookUpEdit2
        '
        Me.RepositoryItemLookUpEdit2.AutoHeight = False
        Me.RepositoryItemLookUpEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemLookUpEdit2.Name = "RepositoryItemLookUpEdit2"
        '
        'PgToolbar1
        '
        Me.PgToolbar1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.PgToolbar1.Appearance.Options.UseBackColor = True
        Me.PgPanel1.SetColumn(Me.PgToolbar1, 0)
        Me.PgToolbar1.Controls.Add(Me.PgCategoryCheckButton1)
        Me.PgToolbar1.Controls.Add(Me.PgAlphabeticalCheckButton1)
        Me.PgToolbar1.Controls.Add(Me.chkGrid)
        Me.PgToolbar1.Controls.Add(Me.PgSearchControl1)
        Me.PgToolbar1.Controls.Add(Me.RenveviaButtonSplit1)
        Me.PgToolbar1.Controls.Add(Me.btnHelp)
        Me.PgToolbar1.Location = New System.Drawing.Point(0, 2)
        Me.PgToolbar1.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.PgToolbar1.Name = "PgToolbar1"
        Me.PgPanel1.SetRow(Me.PgToolbar1, 0)
        Me.PgToolbar1.Size = New System.Drawing.Size(296, 28)
        Me.PgToolbar1.TabIndex = 3
        '
        'PgCategoryCheckButton1
        '
        Me.PgCategoryCheckButton1.ImageOptions.SvgImage = CType(resources.GetObject("PgCategoryCheckButton1.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.PgCategoryCheckButton1.Location = New System.Drawing.Point(2, 3)
        Me.PgCategoryCheckButton1.Name = "PgCategoryCheckButton1"
        Me.PgCategoryCheckButton1.PropertyGrid = Me.PropertyGridControl1
        Me.PgCategoryCheckButton1.Size = New System.Drawing.Size(24, 22)
        Me.PgCategoryCheckButton1.TabIndex = 0
        '
        'PropertyGridControl1
        '
        Me.PropertyGridControl1.ActiveViewType = DevExpress.XtraVerticalGrid.PropertyGridView.Office
        Me.PropertyGridControl1.Appearance.Category.Options.UseTextOptions = True
        Me.PropertyGridControl1.Appearance.Category.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.PropertyGridControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PgPanel1.SetColumn(Me.PropertyGridControl1, 0)
        Me.PropertyGridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridControl1.DefaultEditors.AddRange(New DevExpress.XtraVerticalGrid.Rows.DefaultEditor() {New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(System.Drawing.Color), Me.RepositoryItemColorPickEdit1), New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Boolean), Me.RepositoryItemCheckEdit1)})
        Me.PropertyGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridControl1.Location = New System.Drawing.Point(3, 35)
        Me.PropertyGridControl1.LookAndFeel.SkinName = "Office 2019 White"
        Me.PropertyGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PropertyGridControl1.Name = "PropertyGridControl1"
        Me.PropertyGridControl1.OptionsFind.FindFilterColumns = "Caption;SearchTags"
        Me.PropertyGridControl1.OptionsView.AllowReadOnlyRowAppearance = DevExpress.Utils.DefaultBoolean.[True]
        Me.PropertyGridControl1.OptionsView.AllowRowHeaderReadOnlyAppearance = DevExpress.Utils.DefaultBoolean.[False]
        Me.PropertyGridControl1.OptionsView.ShowRootLevelIndent = False
        Me.PropertyGridControl1.RecordWidth = 130
        Me.PropertyGridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorPickEdit1, Me.RepositoryItemButtonEdit1, Me.RepositoryItemCheckEdit1, Me.RepositoryItemMemoExEdit1, Me.RepositoryItemImageComboBox1, Me.RepositoryItemButtonEdit2})
        Me.PgPanel1.SetRow(Me.PropertyGridControl1, 1)
        Me.PropertyGridControl1.RowHeaderWidth = 70
        Me.PropertyGridControl1.ShowButtonMode = DevExpress.XtraVerticalGrid.ShowButtonModeEnum.ShowAlways
        Me.PropertyGridControl1.Size = New System.Drawing.Size(290, 478)
        Me.PropertyGridControl1.TabIndex = 2
        '
        'RepositoryItemColorPickEdit1
        '
        Me.RepositoryItemColorPickEdit1.AutoHeight = False
        Me.RepositoryItemColorPickEdit1.AutomaticColor = System.Drawing.Color.Black
        Me.RepositoryItemColorPickEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemColorPickEdit1.Name = "RepositoryItemColorPickEdit1"
        Me.RepositoryItemColorPickEdit1.NullColor = System.Drawing.Color.Empty
        Me.RepositoryItemColorPickEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.ContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'RepositoryItemMemoExEdit1
        '
        Me.RepositoryItemMemoExEdit1.AutoHeight = False
        Me.RepositoryItemMemoExEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemMemoExEdit1.Name = "RepositoryItemMemoExEdit1"
        Me.RepositoryItemMemoExEdit1.PopupFormMinSize = New System.Drawing.Size(100, 100)
        Me.RepositoryItemMemoExEdit1.PopupFormSize = New System.Drawing.Size(100, 100)
        Me.RepositoryItemMemoExEdit1.PopupWidthMode = DevExpress.XtraEditors.PopupWidthMode.UseEditorWidth
        Me.RepositoryItemMemoExEdit1.ShowIcon = False
        Me.RepositoryItemMemoExEdit1.UseAdvancedMode = DevExpress.Utils.DefaultBoolean.[True]
        '
        'RepositoryItemImageComboBox1
        '
        Me.RepositoryItemImageComboBox1.AutoHeight = False
        EditorButtonImageOptions1.Image = CType(resources.GetObject("EditorButtonImageOptions1.Image"), System.Drawing.Image)
        SerializableAppearanceObject1.ForeColor = System.Drawing.Color.Blue
        SerializableAppearanceObject1.Options.UseForeColor = True
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "1:1", -1, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "Set the aspect ratio to 1:1", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        '
        'RepositoryItemButtonEdit2
        '
        Me.RepositoryItemButtonEdit2.AutoHeight = False
        Me.RepositoryItemButtonEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit2.Name = "RepositoryItemButtonEdit2"
        Me.RepositoryItemButtonEdit2.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'PgAlphabeticalCheckButton1
        '
        Me.PgAlphabeticalCheckButton1.ImageOptions.SvgImage = CType(resources.GetObject("PgAlphabeticalCheckButton1.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.PgAlphabeticalCheckButton1.Location = New System.Drawing.Point(30, 3)
        Me.PgAlphabeticalCheckButton1.Name = "PgAlphabeticalCheckButton1"
        Me.PgAlphabeticalCheckButton1.PropertyGrid = Me.PropertyGridControl1
        Me.PgAlphabeticalCheckButton1.Size = New System.Drawing.Size(24, 22)
        Me.PgAlphabeticalCheckButton1.TabIndex = 1
        Me.PgAlphabeticalCheckButton1.TabStop = False
        '
        'chkGrid
        '
        Me.chkGrid.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkGrid.AutoSize = True
        Me.chkGrid.FlatAppearance.BorderSize = 0
        Me.chkGrid.Image = My.Resources.Resources.AFT16_Graph_ShowData
        Me.chkGrid.Location = New System.Drawing.Point(59, 3)
        Me.chkGrid.Name = "chkGrid"
        Me.chkGrid.Size = New System.Drawing.Size(22, 22)
        Me.chkGrid.TabIndex = 3
        Me.chkGrid.UseVisualStyleBackColor = True
        '
        'PgSearchControl1
        '
        Me.PgSearchControl1.Client = Me.PropertyGridControl1
        Me.PgSearchControl1.Location = New System.Drawing.Point(86, 4)
        Me.PgSearchControl1.Name = "PgSearchControl1"
        Me.PgSearchControl1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.PgSearchControl1.Properties.Client = Me.PropertyGridControl1
        Me.PgSearchControl1.Size = New System.Drawing.Size(96, 20)
        Me.PgToolbar1.SetStretched(Me.PgSearchControl1, True)
        Me.PgSearchControl1.TabIndex = 2
        '
        'RenveviaButtonSplit1
        '
        Me.RenveviaButtonSplit1.ContextMenuStrip = Me.mDefault
        Me.RenveviaButtonSplit1.Location = New System.Drawing.Point(187, 2)
        Me.RenveviaButtonSplit1.Name = "RenveviaButtonSplit1"
        Me.RenveviaButtonSplit1.Size = New System.Drawing.Size(75, 23)
        Me.RenveviaButtonSplit1.SplitMenu = Nothing
        Me.RenveviaButtonSplit1.SplitMenuStrip = Me.mDefault
        Me.RenveviaButtonSplit1.TabIndex = 4
        Me.RenveviaButtonSplit1.Text = "Defaults"
        Me.RenveviaButtonSplit1.UseVisualStyleBackColor = False
        '
        'mDefault
        '
        Me.mDefault.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mDefaultSet, Me.mDefaultUser, Me.mDefaultApp})
        Me.mDefault.Name = "mDefault"
        Me.mDefault.Size = New System.Drawing.Size(206, 70)
        '
        'mDefaultSet
        '
        Me.mDefaultSet.Name = "mDefaultSet"
        Me.mDefaultSet.Size = New System.Drawing.Size(205, 22)
        Me.mDefaultSet.Text = "Set As Default"
        '
        'mDefaultUser
        '
        Me.mDefaultUser.Name = "mDefaultUser"
        Me.mDefaultUser.Size = New System.Drawing.Size(205, 22)
        Me.mDefaultUser.Text = "Load User Default"
        '
        'mDefaultApp
        '
        Me.mDefaultApp.Name = "mDefaultApp"
        Me.mDefaultApp.Size = New System.Drawing.Size(205, 22)
        Me.mDefaultApp.Text = "Load Application Default"
        '
        'btnHelp
        '
        Me.btnHelp.Image = My.Resources.Resources.aft16_Help
        Me.btnHelp.Location = New System.Drawing.Point(268, 2)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(25, 23)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'PgPanel1
        '
        Me.PgPanel1.Columns.AddRange(New DevExpress.Utils.Layout.TablePanelColumn() {New DevExpress.Utils.Layout.TablePanelColumn(DevExpress.Utils.Layout.TablePanelEntityStyle.Relative, 1.0!)})
        Me.PgPanel1.Controls.Add(Me.PropertyGridControl1)
        Me.PgPanel1.Controls.Add(Me.PgToolbar1)
        Me.PgPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PgPanel1.Location = New System.Drawing.Point(0, 0)
        Me.PgPanel1.Name = "PgPanel1"
        Me.PgPanel1.Rows.AddRange(New DevExpress.Utils.Layout.TablePanelRow() {New DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.AutoSize, 1.0!), New DevExpress.Utils.Layout.TablePanelRow(DevExpress.Utils.Layout.TablePanelEntityStyle.AutoSize, 1.0!)})
        Me.PgPanel1.Size = New System.Drawing.Size(296, 516)
        Me.PgPanel1.TabIndex = 3
        '
        'AnnotationPropertyEditor_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(296, 516)
        Me.Controls.Add(Me.PgPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "AnnotationPropertyEditor_Form"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Annotation Editor"
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PgToolbar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PgToolbar1.ResumeLayout(False)
        Me.PgToolbar1.PerformLayout()
        CType(Me.PropertyGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorPickEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoExEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PgSearchControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mDefault.ResumeLayout(False)
        CType(Me.PgPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PgPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemLookUpEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents PgToolbar1 As DevExpress.XtraVerticalGrid.PGToolbar
    Friend WithEvents PgPanel1 As DevExpress.XtraVerticalGrid.PGPanel
    Friend WithEvents PropertyGridControl1 As DevExpress.XtraVerticalGrid.PropertyGridControl
    Friend WithEvents RepositoryItemColorPickEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents PgCategoryCheckButton1 As DevExpress.XtraVerticalGrid.PGCategoryCheckButton
    Friend WithEvents PgAlphabeticalCheckButton1 As DevExpress.XtraVerticalGrid.PGAlphabeticalCheckButton
    Friend WithEvents PgSearchControl1 As DevExpress.XtraVerticalGrid.PGSearchControl
    Friend WithEvents chkGrid As System.Windows.Forms.CheckBox
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RenveviaButtonSplit1 As AFTButtonSplit
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents mDefault As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mDefaultSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDefaultUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDefaultApp As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents RepositoryItemMemoExEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoExEdit
    Friend WithEvents RepositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents RepositoryItemButtonEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
End Class
