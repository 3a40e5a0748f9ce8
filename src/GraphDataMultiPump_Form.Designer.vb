<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphDataMultiPump_Form
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tvw = New DevExpress.XtraTreeList.TreeList()
        Me.clTag = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clPump = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clCatalog = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.chkCatalog = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clCorrected = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.chkCorrected = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clCorrection = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.chkCorrection = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clFull = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clMin = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clAOR = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.chkAOR = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clPOR = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.chkPOR = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.clCatalogEnabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clCorrectedEnabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clCorrectionEnabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clFullEnabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clMinEnabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clAOREnabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clPORenabled = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.btn_Plots = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.cmbParameters = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.cmbGroup = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.chkFull = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.chkMin = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ParametersAndUnits = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataTable2 = New System.Data.DataTable()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.tvw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatalog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCorrected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_Plots, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFull, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParametersAndUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvw
        '
        Me.tvw.Appearance.HorzLine.BackColor = System.Drawing.Color.LightGray
        Me.tvw.Appearance.HorzLine.Options.UseBackColor = True
        Me.tvw.Appearance.VertLine.BackColor = System.Drawing.Color.LightGray
        Me.tvw.Appearance.VertLine.Options.UseBackColor = True
        Me.tvw.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tvw.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.clTag, Me.clIndex, Me.clPump, Me.clCatalog, Me.clCorrected, Me.clCorrection, Me.clFull, Me.clMin, Me.clAOR, Me.clPOR, Me.clCatalogEnabled, Me.clCorrectedEnabled, Me.clCorrectionEnabled, Me.clFullEnabled, Me.clMinEnabled, Me.clAOREnabled, Me.clPORenabled})
        Me.tvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvw.Location = New System.Drawing.Point(1, 0)
        Me.tvw.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.tvw.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tvw.Name = "tvw"
        Me.tvw.OptionsBehavior.AllowExpandOnDblClick = False
        Me.tvw.OptionsBehavior.PopulateServiceColumns = True
        Me.tvw.OptionsClipboard.AllowCopy = DevExpress.Utils.DefaultBoolean.[False]
        Me.tvw.OptionsCustomization.AllowFilter = False
        Me.tvw.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.[Single]
        Me.tvw.OptionsMenu.EnableColumnMenu = False
        Me.tvw.OptionsMenu.EnableFooterMenu = False
        Me.tvw.OptionsMenu.ShowAutoFilterRowItem = False
        Me.tvw.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.tvw.OptionsSelection.UseIndicatorForSelection = True
        Me.tvw.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.tvw.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never
        Me.tvw.OptionsView.ShowIndicator = False
        Me.tvw.OptionsView.ShowRoot = False
        Me.tvw.OptionsView.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.Percent50
        Me.tvw.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.chkCatalog, Me.chkCorrected, Me.chkCorrection, Me.chkAOR, Me.btn_Plots, Me.cmbParameters, Me.cmbGroup, Me.chkPOR, Me.chkFull, Me.chkMin})
        Me.tvw.Size = New System.Drawing.Size(432, 40)
        Me.tvw.TabIndex = 0
        Me.tvw.ToolTipController = Me.ToolTipController1
        '
        'clTag
        '
        Me.clTag.Caption = "Tag"
        Me.clTag.FieldName = "YAxis"
        Me.clTag.Name = "clTag"
        Me.clTag.Width = 142
        '
        'clIndex
        '
        Me.clIndex.Caption = "Index"
        Me.clIndex.FieldName = "Index"
        Me.clIndex.Name = "clIndex"
        Me.clIndex.Width = 107
        '
        'clPump
        '
        Me.clPump.Caption = "Pump"
        Me.clPump.FieldName = "Parameter"
        Me.clPump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.clPump.MinWidth = 83
        Me.clPump.Name = "clPump"
        Me.clPump.OptionsColumn.AllowEdit = False
        Me.clPump.OptionsColumn.AllowMove = False
        Me.clPump.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clPump.OptionsColumn.AllowSize = False
        Me.clPump.OptionsColumn.AllowSort = False
        Me.clPump.OptionsColumn.ShowInCustomizationForm = False
        Me.clPump.OptionsColumn.ShowInExpressionEditor = False
        Me.clPump.ShowButtonMode = DevExpress.XtraTreeList.ShowButtonModeEnum.ShowAlways
        Me.clPump.Visible = True
        Me.clPump.VisibleIndex = 0
        Me.clPump.Width = 190
        '
        'clCatalog
        '
        Me.clCatalog.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clCatalog.AppearanceHeader.Options.UseFont = True
        Me.clCatalog.AppearanceHeader.Options.UseTextOptions = True
        Me.clCatalog.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clCatalog.Caption = "CAT"
        Me.clCatalog.ColumnEdit = Me.chkCatalog
        Me.clCatalog.FieldName = "catalog"
        Me.clCatalog.MinWidth = 24
        Me.clCatalog.Name = "clCatalog"
        Me.clCatalog.OptionsColumn.AllowMove = False
        Me.clCatalog.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clCatalog.OptionsColumn.AllowSize = False
        Me.clCatalog.OptionsColumn.AllowSort = False
        Me.clCatalog.OptionsColumn.FixedWidth = True
        Me.clCatalog.OptionsColumn.ShowInCustomizationForm = False
        Me.clCatalog.OptionsColumn.ShowInExpressionEditor = False
        Me.clCatalog.ToolTip = "Plot Catalog"
        Me.clCatalog.Visible = True
        Me.clCatalog.VisibleIndex = 1
        Me.clCatalog.Width = 30
        '
        'chkCatalog
        '
        Me.chkCatalog.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.chkCatalog.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkCatalog.LookAndFeel.UseWindowsXPTheme = True
        Me.chkCatalog.Name = "chkCatalog"
        Me.chkCatalog.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'clCorrected
        '
        Me.clCorrected.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clCorrected.AppearanceHeader.Options.UseFont = True
        Me.clCorrected.AppearanceHeader.Options.UseTextOptions = True
        Me.clCorrected.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clCorrected.Caption = "CRD"
        Me.clCorrected.ColumnEdit = Me.chkCorrected
        Me.clCorrected.FieldName = "mn"
        Me.clCorrected.MinWidth = 24
        Me.clCorrected.Name = "clCorrected"
        Me.clCorrected.OptionsColumn.AllowMove = False
        Me.clCorrected.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clCorrected.OptionsColumn.AllowSize = False
        Me.clCorrected.OptionsColumn.AllowSort = False
        Me.clCorrected.OptionsColumn.FixedWidth = True
        Me.clCorrected.OptionsColumn.ShowInCustomizationForm = False
        Me.clCorrected.OptionsColumn.ShowInExpressionEditor = False
        Me.clCorrected.ToolTip = "Plot Corrected"
        Me.clCorrected.Visible = True
        Me.clCorrected.VisibleIndex = 2
        Me.clCorrected.Width = 30
        '
        'chkCorrected
        '
        Me.chkCorrected.AutoHeight = False
        Me.chkCorrected.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.chkCorrected.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkCorrected.LookAndFeel.UseWindowsXPTheme = True
        Me.chkCorrected.Name = "chkCorrected"
        '
        'clCorrection
        '
        Me.clCorrection.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clCorrection.AppearanceHeader.Options.UseFont = True
        Me.clCorrection.AppearanceHeader.Options.UseTextOptions = True
        Me.clCorrection.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clCorrection.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.clCorrection.Caption = "CRN"
        Me.clCorrection.ColumnEdit = Me.chkCorrection
        Me.clCorrection.FieldName = "Steady"
        Me.clCorrection.MinWidth = 24
        Me.clCorrection.Name = "clCorrection"
        Me.clCorrection.OptionsColumn.AllowMove = False
        Me.clCorrection.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clCorrection.OptionsColumn.AllowSize = False
        Me.clCorrection.OptionsColumn.AllowSort = False
        Me.clCorrection.OptionsColumn.FixedWidth = True
        Me.clCorrection.OptionsColumn.ShowInCustomizationForm = False
        Me.clCorrection.OptionsColumn.ShowInExpressionEditor = False
        Me.clCorrection.ToolTip = "Plot Correction"
        Me.clCorrection.Visible = True
        Me.clCorrection.VisibleIndex = 3
        Me.clCorrection.Width = 30
        '
        'chkCorrection
        '
        Me.chkCorrection.AutoHeight = False
        Me.chkCorrection.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.chkCorrection.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkCorrection.LookAndFeel.UseWindowsXPTheme = True
        Me.chkCorrection.Name = "chkCorrection"
        '
        'clFull
        '
        Me.clFull.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clFull.AppearanceHeader.Options.UseFont = True
        Me.clFull.AppearanceHeader.Options.UseTextOptions = True
        Me.clFull.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clFull.Caption = "FUL"
        Me.clFull.ColumnEdit = Me.chkCatalog
        Me.clFull.FieldName = "full"
        Me.clFull.MinWidth = 24
        Me.clFull.Name = "clFull"
        Me.clFull.OptionsColumn.AllowMove = False
        Me.clFull.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clFull.OptionsColumn.AllowSize = False
        Me.clFull.OptionsColumn.AllowSort = False
        Me.clFull.OptionsColumn.FixedWidth = True
        Me.clFull.OptionsColumn.ShowInCustomizationForm = False
        Me.clFull.OptionsColumn.ShowInExpressionEditor = False
        Me.clFull.ToolTip = "Plot Full Speed"
        Me.clFull.Visible = True
        Me.clFull.VisibleIndex = 4
        Me.clFull.Width = 30
        '
        'clMin
        '
        Me.clMin.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clMin.AppearanceHeader.Options.UseFont = True
        Me.clMin.AppearanceHeader.Options.UseTextOptions = True
        Me.clMin.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clMin.Caption = "MIN"
        Me.clMin.ColumnEdit = Me.chkCatalog
        Me.clMin.FieldName = "minimum"
        Me.clMin.MinWidth = 24
        Me.clMin.Name = "clMin"
        Me.clMin.OptionsColumn.AllowMove = False
        Me.clMin.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clMin.OptionsColumn.AllowSize = False
        Me.clMin.OptionsColumn.AllowSort = False
        Me.clMin.OptionsColumn.FixedWidth = True
        Me.clMin.OptionsColumn.ShowInCustomizationForm = False
        Me.clMin.OptionsColumn.ShowInExpressionEditor = False
        Me.clMin.ToolTip = "Plot Minimum"
        Me.clMin.Visible = True
        Me.clMin.VisibleIndex = 5
        Me.clMin.Width = 30
        '
        'clAOR
        '
        Me.clAOR.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clAOR.AppearanceHeader.Options.UseFont = True
        Me.clAOR.AppearanceHeader.Options.UseTextOptions = True
        Me.clAOR.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clAOR.AppearanceHeader.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.clAOR.Caption = "AOR"
        Me.clAOR.ColumnEdit = Me.chkAOR
        Me.clAOR.FieldName = "Design Alerts"
        Me.clAOR.MinWidth = 24
        Me.clAOR.Name = "clAOR"
        Me.clAOR.OptionsColumn.AllowMove = False
        Me.clAOR.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clAOR.OptionsColumn.AllowSize = False
        Me.clAOR.OptionsColumn.AllowSort = False
        Me.clAOR.OptionsColumn.FixedWidth = True
        Me.clAOR.OptionsColumn.ShowInCustomizationForm = False
        Me.clAOR.OptionsColumn.ShowInExpressionEditor = False
        Me.clAOR.ToolTip = "Plot AOR"
        Me.clAOR.Visible = True
        Me.clAOR.VisibleIndex = 6
        Me.clAOR.Width = 30
        '
        'chkAOR
        '
        Me.chkAOR.AutoHeight = False
        Me.chkAOR.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.chkAOR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkAOR.LookAndFeel.UseWindowsXPTheme = True
        Me.chkAOR.Name = "chkAOR"
        '
        'clPOR
        '
        Me.clPOR.AppearanceHeader.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.clPOR.AppearanceHeader.Options.UseFont = True
        Me.clPOR.AppearanceHeader.Options.UseTextOptions = True
        Me.clPOR.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clPOR.Caption = "POR"
        Me.clPOR.ColumnEdit = Me.chkPOR
        Me.clPOR.FieldName = "FormatIndex"
        Me.clPOR.Name = "clPOR"
        Me.clPOR.OptionsColumn.AllowMove = False
        Me.clPOR.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clPOR.OptionsColumn.AllowSize = False
        Me.clPOR.OptionsColumn.AllowSort = False
        Me.clPOR.OptionsColumn.FixedWidth = True
        Me.clPOR.OptionsColumn.ShowInCustomizationForm = False
        Me.clPOR.OptionsColumn.ShowInExpressionEditor = False
        Me.clPOR.ToolTip = "Plot POR"
        Me.clPOR.Visible = True
        Me.clPOR.VisibleIndex = 7
        Me.clPOR.Width = 30
        '
        'chkPOR
        '
        Me.chkPOR.AutoHeight = False
        Me.chkPOR.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.chkPOR.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chkPOR.LookAndFeel.UseWindowsXPTheme = True
        Me.chkPOR.Name = "chkPOR"
        Me.chkPOR.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'clCatalogEnabled
        '
        Me.clCatalogEnabled.Name = "clCatalogEnabled"
        '
        'clCorrectedEnabled
        '
        Me.clCorrectedEnabled.Name = "clCorrectedEnabled"
        '
        'clCorrectionEnabled
        '
        Me.clCorrectionEnabled.Name = "clCorrectionEnabled"
        '
        'clFullEnabled
        '
        Me.clFullEnabled.Name = "clFullEnabled"
        '
        'clMinEnabled
        '
        Me.clMinEnabled.Name = "clMinEnabled"
        '
        'clAOREnabled
        '
        Me.clAOREnabled.Name = "clAOREnabled"
        '
        'clPORenabled
        '
        Me.clPORenabled.Name = "clPORenabled"
        '
        'btn_Plots
        '
        Me.btn_Plots.AutoHeight = False
        Me.btn_Plots.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btn_Plots.Name = "btn_Plots"
        '
        'cmbParameters
        '
        Me.cmbParameters.AutoHeight = False
        Me.cmbParameters.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.cmbParameters.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbParameters.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Parameter", "Parameter"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ParameterValue", "ParameterValue", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default], DevExpress.Data.ColumnSortOrder.None, DevExpress.Utils.DefaultBoolean.[Default])})
        Me.cmbParameters.DisplayMember = "Parameter"
        Me.cmbParameters.Name = "cmbParameters"
        Me.cmbParameters.ShowFooter = False
        Me.cmbParameters.ShowHeader = False
        Me.cmbParameters.ShowLines = False
        Me.cmbParameters.ValueMember = "ParameterValue"
        '
        'cmbGroup
        '
        Me.cmbGroup.AutoHeight = False
        Me.cmbGroup.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'chkFull
        '
        Me.chkFull.AutoHeight = False
        Me.chkFull.Name = "chkFull"
        '
        'chkMin
        '
        Me.chkMin.AutoHeight = False
        Me.chkMin.Name = "chkMin"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ParametersAndUnits
        '
        Me.ParametersAndUnits.DataSetName = "NewDataSet"
        Me.ParametersAndUnits.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1, Me.DataTable2})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn5})
        Me.DataTable1.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"ParameterValue"}, True)})
        Me.DataTable1.PrimaryKey = New System.Data.DataColumn() {Me.DataColumn2}
        Me.DataTable1.TableName = "Parameters"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Parameter"
        '
        'DataColumn2
        '
        Me.DataColumn2.AllowDBNull = False
        Me.DataColumn2.ColumnName = "ParameterValue"
        Me.DataColumn2.DataType = GetType(Integer)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "UnitType"
        Me.DataColumn5.DataType = GetType(Integer)
        '
        'DataTable2
        '
        Me.DataTable2.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4, Me.DataColumn6, Me.DataColumn7})
        Me.DataTable2.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"Unit", "UnitType"}, True)})
        Me.DataTable2.PrimaryKey = New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn6}
        Me.DataTable2.TableName = "Units"
        '
        'DataColumn3
        '
        Me.DataColumn3.AllowDBNull = False
        Me.DataColumn3.ColumnName = "Unit"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "UnitValue"
        Me.DataColumn4.DataType = GetType(Integer)
        '
        'DataColumn6
        '
        Me.DataColumn6.AllowDBNull = False
        Me.DataColumn6.ColumnName = "UnitType"
        Me.DataColumn6.DataType = GetType(Integer)
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "TypeValue"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'GraphDatMultiPump
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.Controls.Add(Me.tvw)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "GraphDatMultiPump"
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Size = New System.Drawing.Size(434, 40)
        CType(Me.tvw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatalog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCorrected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_Plots, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbParameters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFull, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParametersAndUnits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvw As DevExpress.XtraTreeList.TreeList
    Friend WithEvents btn_Plots As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents chkCatalog As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkCorrected As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkCorrection As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkAOR As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents cmbParameters As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents cmbGroup As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents clPump As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCatalog As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCorrected As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCorrection As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clAOR As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents ParametersAndUnits As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataTable2 As System.Data.DataTable
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents clTag As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents clPOR As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents chkPOR As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents clFull As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clMin As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents chkFull As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents chkMin As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents clIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCatalogEnabled As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCorrectedEnabled As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCorrectionEnabled As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clFullEnabled As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clMinEnabled As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clAOREnabled As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clPORenabled As DevExpress.XtraTreeList.Columns.TreeListColumn
End Class
