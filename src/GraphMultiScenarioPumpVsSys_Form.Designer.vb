<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphMultiScenarioPumpVsSys_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphMultiScenarioPumpVsSys_Form))
        Me.grdMulti = New DevExpress.XtraTreeList.TreeList()
        Me.clPlottype = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.clScenario = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clComp = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clSystem = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clCorrected = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clPump = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clFull = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clMin = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clAOR = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clPOR = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clEfficiency = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clSheet = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.clCell = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.pnlChecks = New System.Windows.Forms.Panel()
        Me.chkPor = New System.Windows.Forms.CheckBox()
        Me.chkAor = New System.Windows.Forms.CheckBox()
        Me.chkMin = New System.Windows.Forms.CheckBox()
        Me.chkFull = New System.Windows.Forms.CheckBox()
        Me.chkPump = New System.Windows.Forms.CheckBox()
        Me.chkCorrected = New System.Windows.Forms.CheckBox()
        Me.chkSystem = New System.Windows.Forms.CheckBox()
        Me.chkComposite = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pnlExcel = New System.Windows.Forms.Panel()
        Me.chkSingleXColumn = New System.Windows.Forms.CheckBox()
        Me.chkHeaders = New System.Windows.Forms.CheckBox()
        Me.btnGetWorkbookName = New System.Windows.Forms.Button()
        Me.txtWorkbook = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tbCompo = New System.Windows.Forms.ToolStripButton()
        Me.tbSystem = New System.Windows.Forms.ToolStripButton()
        Me.tbCorrected = New System.Windows.Forms.ToolStripButton()
        Me.tbIndividual = New System.Windows.Forms.ToolStripButton()
        Me.tbFull = New System.Windows.Forms.ToolStripButton()
        Me.tbAOR = New System.Windows.Forms.ToolStripButton()
        Me.tbPOR = New System.Windows.Forms.ToolStripButton()
        Me.tbEff = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tbCheckALL = New System.Windows.Forms.ToolStripButton()
        Me.tbCheckNone = New System.Windows.Forms.ToolStripButton()
        Me.tbInvert = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbExpand = New System.Windows.Forms.ToolStripButton()
        Me.tbCollapse = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbShowColors = New System.Windows.Forms.ToolStripButton()
        Me.tbShowScenarioFullPath = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tbSortPlotsByCurveType = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btn_Apply = New CodeBase.AFTButtonSplit()
        Me.mnu_Generate = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGenerate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGenResetFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGenerateExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGenerateAndExcel = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.grdMulti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlChecks.SuspendLayout()
        Me.pnlExcel.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.mnu_Generate.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdMulti
        '
        Me.grdMulti.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.clPlottype, Me.clScenario, Me.clComp, Me.clSystem, Me.clCorrected, Me.clPump, Me.clFull, Me.clMin, Me.clAOR, Me.clPOR, Me.clEfficiency, Me.clSheet, Me.clCell})
        Me.grdMulti.CustomizationFormBounds = New System.Drawing.Rectangle(1286, 506, 250, 242)
        Me.grdMulti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMulti.Location = New System.Drawing.Point(10, 58)
        Me.grdMulti.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.grdMulti.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grdMulti.Name = "grdMulti"
        Me.grdMulti.BeginUnboundLoad()
        Me.grdMulti.AppendNode(New Object() {"test", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, -1)
        Me.grdMulti.AppendNode(New Object() {"plot 3", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, 0)
        Me.grdMulti.AppendNode(New Object() {"plot 2", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, 0)
        Me.grdMulti.AppendNode(New Object() {"plot 1", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, 0)
        Me.grdMulti.EndUnboundLoad()
        Me.grdMulti.OptionsCustomization.AllowBandMoving = False
        Me.grdMulti.OptionsCustomization.AllowColumnMoving = False
        Me.grdMulti.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.grdMulti.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grdMulti.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.grdMulti.OptionsView.ShowIndicator = False
        Me.grdMulti.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemPictureEdit1})
        Me.grdMulti.Size = New System.Drawing.Size(764, 433)
        Me.grdMulti.TabIndex = 2
        '
        'clPlottype
        '
        Me.clPlottype.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.clPlottype.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clPlottype.Caption = " Scenario/Plots"
        Me.clPlottype.ColumnEdit = Me.RepositoryItemPictureEdit1
        Me.clPlottype.FieldName = "Key"
        Me.clPlottype.MinWidth = 70
        Me.clPlottype.Name = "clPlottype"
        Me.clPlottype.OptionsColumn.AllowEdit = False
        Me.clPlottype.OptionsColumn.AllowMove = False
        Me.clPlottype.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clPlottype.OptionsColumn.AllowSort = False
        Me.clPlottype.Visible = True
        Me.clPlottype.VisibleIndex = 0
        Me.clPlottype.Width = 384
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Appearance.Options.UseTextOptions = True
        Me.RepositoryItemPictureEdit1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        Me.RepositoryItemPictureEdit1.PictureAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clScenario
        '
        Me.clScenario.Caption = "Scenario"
        Me.clScenario.FieldName = "ScenarioOrPlot"
        Me.clScenario.MinWidth = 68
        Me.clScenario.Name = "clScenario"
        Me.clScenario.OptionsColumn.AllowEdit = False
        Me.clScenario.OptionsColumn.AllowMove = False
        Me.clScenario.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clScenario.OptionsColumn.AllowSort = False
        Me.clScenario.OptionsColumn.ReadOnly = True
        Me.clScenario.OptionsColumn.ShowInCustomizationForm = False
        Me.clScenario.OptionsColumn.ShowInExpressionEditor = False
        Me.clScenario.Width = 78
        '
        'clComp
        '
        Me.clComp.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clComp.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.clComp.AppearanceCell.Options.UseFont = True
        Me.clComp.AppearanceCell.Options.UseForeColor = True
        Me.clComp.AppearanceCell.Options.UseTextOptions = True
        Me.clComp.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clComp.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clComp.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clComp.Caption = " "
        Me.clComp.FieldName = "Comp"
        Me.clComp.Name = "clComp"
        Me.clComp.OptionsColumn.AllowEdit = False
        Me.clComp.OptionsColumn.AllowMove = False
        Me.clComp.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clComp.OptionsColumn.AllowSize = False
        Me.clComp.OptionsColumn.AllowSort = False
        Me.clComp.OptionsColumn.ReadOnly = True
        Me.clComp.OptionsColumn.ShowInCustomizationForm = False
        Me.clComp.OptionsColumn.ShowInExpressionEditor = False
        Me.clComp.Width = 35
        '
        'clSystem
        '
        Me.clSystem.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clSystem.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.clSystem.AppearanceCell.Options.UseFont = True
        Me.clSystem.AppearanceCell.Options.UseForeColor = True
        Me.clSystem.AppearanceCell.Options.UseTextOptions = True
        Me.clSystem.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clSystem.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clSystem.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clSystem.Caption = " "
        Me.clSystem.FieldName = "System"
        Me.clSystem.Name = "clSystem"
        Me.clSystem.OptionsColumn.AllowEdit = False
        Me.clSystem.OptionsColumn.AllowMove = False
        Me.clSystem.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clSystem.OptionsColumn.AllowSize = False
        Me.clSystem.OptionsColumn.AllowSort = False
        Me.clSystem.OptionsColumn.ReadOnly = True
        Me.clSystem.OptionsColumn.ShowInCustomizationForm = False
        Me.clSystem.OptionsColumn.ShowInExpressionEditor = False
        Me.clSystem.Width = 35
        '
        'clCorrected
        '
        Me.clCorrected.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clCorrected.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.clCorrected.AppearanceCell.Options.UseFont = True
        Me.clCorrected.AppearanceCell.Options.UseForeColor = True
        Me.clCorrected.AppearanceCell.Options.UseTextOptions = True
        Me.clCorrected.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clCorrected.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clCorrected.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clCorrected.Caption = " "
        Me.clCorrected.FieldName = "Corrected"
        Me.clCorrected.Name = "clCorrected"
        Me.clCorrected.OptionsColumn.AllowEdit = False
        Me.clCorrected.OptionsColumn.AllowMove = False
        Me.clCorrected.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clCorrected.OptionsColumn.AllowSize = False
        Me.clCorrected.OptionsColumn.AllowSort = False
        Me.clCorrected.OptionsColumn.ReadOnly = True
        Me.clCorrected.OptionsColumn.ShowInCustomizationForm = False
        Me.clCorrected.OptionsColumn.ShowInExpressionEditor = False
        Me.clCorrected.Width = 20
        '
        'clPump
        '
        Me.clPump.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clPump.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.clPump.AppearanceCell.Options.UseFont = True
        Me.clPump.AppearanceCell.Options.UseForeColor = True
        Me.clPump.AppearanceCell.Options.UseTextOptions = True
        Me.clPump.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clPump.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clPump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clPump.Caption = " "
        Me.clPump.FieldName = "Pump"
        Me.clPump.Name = "clPump"
        Me.clPump.Width = 20
        '
        'clFull
        '
        Me.clFull.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clFull.AppearanceCell.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.clFull.AppearanceCell.Options.UseFont = True
        Me.clFull.AppearanceCell.Options.UseForeColor = True
        Me.clFull.AppearanceCell.Options.UseTextOptions = True
        Me.clFull.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clFull.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clFull.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clFull.Caption = " "
        Me.clFull.FieldName = "Full"
        Me.clFull.Name = "clFull"
        Me.clFull.OptionsColumn.AllowEdit = False
        Me.clFull.OptionsColumn.AllowMove = False
        Me.clFull.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clFull.OptionsColumn.AllowSize = False
        Me.clFull.OptionsColumn.AllowSort = False
        Me.clFull.OptionsColumn.ReadOnly = True
        Me.clFull.OptionsColumn.ShowInCustomizationForm = False
        Me.clFull.OptionsColumn.ShowInExpressionEditor = False
        Me.clFull.Width = 20
        '
        'clMin
        '
        Me.clMin.Caption = " "
        Me.clMin.FieldName = "Min"
        Me.clMin.Name = "clMin"
        '
        'clAOR
        '
        Me.clAOR.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clAOR.AppearanceCell.ForeColor = System.Drawing.Color.Aqua
        Me.clAOR.AppearanceCell.Options.UseFont = True
        Me.clAOR.AppearanceCell.Options.UseForeColor = True
        Me.clAOR.AppearanceCell.Options.UseTextOptions = True
        Me.clAOR.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clAOR.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clAOR.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clAOR.Caption = " "
        Me.clAOR.FieldName = "AOR"
        Me.clAOR.Name = "clAOR"
        Me.clAOR.OptionsColumn.AllowEdit = False
        Me.clAOR.OptionsColumn.AllowMove = False
        Me.clAOR.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clAOR.OptionsColumn.AllowSize = False
        Me.clAOR.OptionsColumn.AllowSort = False
        Me.clAOR.OptionsColumn.ReadOnly = True
        Me.clAOR.OptionsColumn.ShowInCustomizationForm = False
        Me.clAOR.OptionsColumn.ShowInExpressionEditor = False
        Me.clAOR.Width = 20
        '
        'clPOR
        '
        Me.clPOR.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clPOR.AppearanceCell.ForeColor = System.Drawing.Color.Blue
        Me.clPOR.AppearanceCell.Options.UseFont = True
        Me.clPOR.AppearanceCell.Options.UseForeColor = True
        Me.clPOR.AppearanceCell.Options.UseTextOptions = True
        Me.clPOR.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clPOR.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clPOR.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clPOR.Caption = " "
        Me.clPOR.FieldName = "POR"
        Me.clPOR.Name = "clPOR"
        Me.clPOR.OptionsColumn.AllowEdit = False
        Me.clPOR.OptionsColumn.AllowMove = False
        Me.clPOR.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clPOR.OptionsColumn.AllowSize = False
        Me.clPOR.OptionsColumn.AllowSort = False
        Me.clPOR.OptionsColumn.ReadOnly = True
        Me.clPOR.OptionsColumn.ShowInCustomizationForm = False
        Me.clPOR.OptionsColumn.ShowInExpressionEditor = False
        Me.clPOR.Width = 20
        '
        'clEfficiency
        '
        Me.clEfficiency.AppearanceCell.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Bold)
        Me.clEfficiency.AppearanceCell.ForeColor = System.Drawing.Color.Gray
        Me.clEfficiency.AppearanceCell.Options.UseFont = True
        Me.clEfficiency.AppearanceCell.Options.UseForeColor = True
        Me.clEfficiency.AppearanceCell.Options.UseTextOptions = True
        Me.clEfficiency.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clEfficiency.AppearanceCell.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.clEfficiency.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.clEfficiency.Caption = " "
        Me.clEfficiency.FieldName = "Efficiency"
        Me.clEfficiency.Name = "clEfficiency"
        Me.clEfficiency.OptionsColumn.AllowEdit = False
        Me.clEfficiency.OptionsColumn.AllowMove = False
        Me.clEfficiency.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.clEfficiency.OptionsColumn.AllowSize = False
        Me.clEfficiency.OptionsColumn.AllowSort = False
        Me.clEfficiency.OptionsColumn.ReadOnly = True
        Me.clEfficiency.OptionsColumn.ShowInCustomizationForm = False
        Me.clEfficiency.OptionsColumn.ShowInExpressionEditor = False
        Me.clEfficiency.Width = 20
        '
        'clSheet
        '
        Me.clSheet.Caption = "Sheet"
        Me.clSheet.FieldName = "Sheet"
        Me.clSheet.Name = "clSheet"
        Me.clSheet.OptionsColumn.AllowMove = False
        Me.clSheet.OptionsColumn.AllowSort = False
        Me.clSheet.Visible = True
        Me.clSheet.VisibleIndex = 1
        Me.clSheet.Width = 48
        '
        'clCell
        '
        Me.clCell.Caption = "Cell"
        Me.clCell.FieldName = "Cell"
        Me.clCell.Name = "clCell"
        Me.clCell.OptionsColumn.AllowMove = False
        Me.clCell.OptionsColumn.AllowSort = False
        Me.clCell.Visible = True
        Me.clCell.VisibleIndex = 2
        Me.clCell.Width = 69
        '
        'pnlChecks
        '
        Me.pnlChecks.Controls.Add(Me.chkPor)
        Me.pnlChecks.Controls.Add(Me.chkAor)
        Me.pnlChecks.Controls.Add(Me.chkMin)
        Me.pnlChecks.Controls.Add(Me.chkFull)
        Me.pnlChecks.Controls.Add(Me.chkPump)
        Me.pnlChecks.Controls.Add(Me.chkCorrected)
        Me.pnlChecks.Controls.Add(Me.chkSystem)
        Me.pnlChecks.Controls.Add(Me.chkComposite)
        Me.pnlChecks.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChecks.Location = New System.Drawing.Point(10, 10)
        Me.pnlChecks.Name = "pnlChecks"
        Me.pnlChecks.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.pnlChecks.Size = New System.Drawing.Size(764, 19)
        Me.pnlChecks.TabIndex = 0
        '
        'chkPor
        '
        Me.chkPor.AutoSize = True
        Me.chkPor.Checked = True
        Me.chkPor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPor.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkPor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkPor.Location = New System.Drawing.Point(605, 0)
        Me.chkPor.Name = "chkPor"
        Me.chkPor.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkPor.Size = New System.Drawing.Size(56, 19)
        Me.chkPor.TabIndex = 7
        Me.chkPor.Text = "POR"
        Me.chkPor.UseVisualStyleBackColor = True
        '
        'chkAor
        '
        Me.chkAor.AutoSize = True
        Me.chkAor.Checked = True
        Me.chkAor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAor.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkAor.Location = New System.Drawing.Point(549, 0)
        Me.chkAor.Name = "chkAor"
        Me.chkAor.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkAor.Size = New System.Drawing.Size(56, 19)
        Me.chkAor.TabIndex = 6
        Me.chkAor.Text = "AOR"
        Me.chkAor.UseVisualStyleBackColor = True
        '
        'chkMin
        '
        Me.chkMin.AutoSize = True
        Me.chkMin.Checked = True
        Me.chkMin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMin.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMin.ForeColor = System.Drawing.Color.Gray
        Me.chkMin.Location = New System.Drawing.Point(459, 0)
        Me.chkMin.Name = "chkMin"
        Me.chkMin.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkMin.Size = New System.Drawing.Size(90, 19)
        Me.chkMin.TabIndex = 5
        Me.chkMin.Text = "Min Speed"
        Me.chkMin.UseVisualStyleBackColor = True
        '
        'chkFull
        '
        Me.chkFull.AutoSize = True
        Me.chkFull.Checked = True
        Me.chkFull.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFull.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkFull.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFull.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkFull.Location = New System.Drawing.Point(369, 0)
        Me.chkFull.Name = "chkFull"
        Me.chkFull.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkFull.Size = New System.Drawing.Size(90, 19)
        Me.chkFull.TabIndex = 4
        Me.chkFull.Text = "Full Speed"
        Me.chkFull.UseVisualStyleBackColor = True
        '
        'chkPump
        '
        Me.chkPump.AutoSize = True
        Me.chkPump.Checked = True
        Me.chkPump.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPump.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkPump.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPump.ForeColor = System.Drawing.Color.MediumOrchid
        Me.chkPump.Location = New System.Drawing.Point(249, 0)
        Me.chkPump.Name = "chkPump"
        Me.chkPump.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkPump.Size = New System.Drawing.Size(120, 19)
        Me.chkPump.TabIndex = 3
        Me.chkPump.Text = "Individual Pump"
        Me.chkPump.UseVisualStyleBackColor = True
        '
        'chkCorrected
        '
        Me.chkCorrected.AutoSize = True
        Me.chkCorrected.Checked = True
        Me.chkCorrected.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrected.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkCorrected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCorrected.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkCorrected.Location = New System.Drawing.Point(164, 0)
        Me.chkCorrected.Name = "chkCorrected"
        Me.chkCorrected.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkCorrected.Size = New System.Drawing.Size(85, 19)
        Me.chkCorrected.TabIndex = 2
        Me.chkCorrected.Text = "Corrected"
        Me.chkCorrected.UseVisualStyleBackColor = True
        '
        'chkSystem
        '
        Me.chkSystem.AutoSize = True
        Me.chkSystem.Checked = True
        Me.chkSystem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSystem.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSystem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chkSystem.Location = New System.Drawing.Point(94, 0)
        Me.chkSystem.Name = "chkSystem"
        Me.chkSystem.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkSystem.Size = New System.Drawing.Size(70, 19)
        Me.chkSystem.TabIndex = 1
        Me.chkSystem.Text = "System"
        Me.chkSystem.UseVisualStyleBackColor = True
        '
        'chkComposite
        '
        Me.chkComposite.AutoSize = True
        Me.chkComposite.Checked = True
        Me.chkComposite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkComposite.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkComposite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComposite.ForeColor = System.Drawing.Color.Red
        Me.chkComposite.Location = New System.Drawing.Point(6, 0)
        Me.chkComposite.Name = "chkComposite"
        Me.chkComposite.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkComposite.Size = New System.Drawing.Size(88, 19)
        Me.chkComposite.TabIndex = 0
        Me.chkComposite.Text = "Composite"
        Me.chkComposite.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = My.Resources.Resources.aft16_close
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(686, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 27)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "       Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'pnlExcel
        '
        Me.pnlExcel.Controls.Add(Me.chkSingleXColumn)
        Me.pnlExcel.Controls.Add(Me.chkHeaders)
        Me.pnlExcel.Controls.Add(Me.btnGetWorkbookName)
        Me.pnlExcel.Controls.Add(Me.txtWorkbook)
        Me.pnlExcel.Controls.Add(Me.Label1)
        Me.pnlExcel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExcel.Location = New System.Drawing.Point(10, 29)
        Me.pnlExcel.Name = "pnlExcel"
        Me.pnlExcel.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlExcel.Size = New System.Drawing.Size(764, 29)
        Me.pnlExcel.TabIndex = 1
        '
        'chkSingleXColumn
        '
        Me.chkSingleXColumn.AutoSize = True
        Me.chkSingleXColumn.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkSingleXColumn.Enabled = False
        Me.chkSingleXColumn.Location = New System.Drawing.Point(575, 4)
        Me.chkSingleXColumn.Name = "chkSingleXColumn"
        Me.chkSingleXColumn.Padding = New System.Windows.Forms.Padding(0, 0, 4, 0)
        Me.chkSingleXColumn.Size = New System.Drawing.Size(129, 21)
        Me.chkSingleXColumn.TabIndex = 4
        Me.chkSingleXColumn.Text = "Single X-Axis Column"
        Me.chkSingleXColumn.UseVisualStyleBackColor = True
        '
        'chkHeaders
        '
        Me.chkHeaders.AutoSize = True
        Me.chkHeaders.Checked = True
        Me.chkHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHeaders.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkHeaders.Location = New System.Drawing.Point(459, 4)
        Me.chkHeaders.Name = "chkHeaders"
        Me.chkHeaders.Padding = New System.Windows.Forms.Padding(8, 0, 4, 0)
        Me.chkHeaders.Size = New System.Drawing.Size(116, 21)
        Me.chkHeaders.TabIndex = 3
        Me.chkHeaders.Text = "Include Headers"
        Me.chkHeaders.UseVisualStyleBackColor = True
        '
        'btnGetWorkbookName
        '
        Me.btnGetWorkbookName.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnGetWorkbookName.Location = New System.Drawing.Point(427, 4)
        Me.btnGetWorkbookName.Name = "btnGetWorkbookName"
        Me.btnGetWorkbookName.Size = New System.Drawing.Size(32, 21)
        Me.btnGetWorkbookName.TabIndex = 2
        Me.btnGetWorkbookName.Text = "..."
        Me.btnGetWorkbookName.UseVisualStyleBackColor = True
        '
        'txtWorkbook
        '
        Me.txtWorkbook.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtWorkbook.Location = New System.Drawing.Point(146, 4)
        Me.txtWorkbook.Name = "txtWorkbook"
        Me.txtWorkbook.ReadOnly = True
        Me.txtWorkbook.Size = New System.Drawing.Size(281, 20)
        Me.txtWorkbook.TabIndex = 1
        Me.txtWorkbook.Text = "Export.xlsx"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.Label1.Size = New System.Drawing.Size(142, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Excel Export Workbook:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tbCompo, Me.tbSystem, Me.tbCorrected, Me.tbIndividual, Me.tbFull, Me.tbAOR, Me.tbPOR, Me.tbEff})
        Me.ToolStrip1.Location = New System.Drawing.Point(10, 66)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(679, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(81, 22)
        Me.ToolStripLabel1.Text = "Check by Tag:"
        '
        'tbCompo
        '
        Me.tbCompo.Checked = True
        Me.tbCompo.CheckOnClick = True
        Me.tbCompo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbCompo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbCompo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbCompo.ForeColor = System.Drawing.Color.Maroon
        Me.tbCompo.Image = CType(resources.GetObject("tbCompo.Image"), System.Drawing.Image)
        Me.tbCompo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCompo.Name = "tbCompo"
        Me.tbCompo.Size = New System.Drawing.Size(70, 22)
        Me.tbCompo.Text = "Composite"
        '
        'tbSystem
        '
        Me.tbSystem.Checked = True
        Me.tbSystem.CheckOnClick = True
        Me.tbSystem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbSystem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbSystem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbSystem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tbSystem.Image = CType(resources.GetObject("tbSystem.Image"), System.Drawing.Image)
        Me.tbSystem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSystem.Name = "tbSystem"
        Me.tbSystem.Size = New System.Drawing.Size(52, 22)
        Me.tbSystem.Text = "System"
        '
        'tbCorrected
        '
        Me.tbCorrected.Checked = True
        Me.tbCorrected.CheckOnClick = True
        Me.tbCorrected.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbCorrected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbCorrected.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbCorrected.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tbCorrected.Image = CType(resources.GetObject("tbCorrected.Image"), System.Drawing.Image)
        Me.tbCorrected.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCorrected.Name = "tbCorrected"
        Me.tbCorrected.Size = New System.Drawing.Size(67, 22)
        Me.tbCorrected.Text = "Corrected"
        '
        'tbIndividual
        '
        Me.tbIndividual.Checked = True
        Me.tbIndividual.CheckOnClick = True
        Me.tbIndividual.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbIndividual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbIndividual.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbIndividual.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbIndividual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbIndividual.Name = "tbIndividual"
        Me.tbIndividual.Size = New System.Drawing.Size(65, 22)
        Me.tbIndividual.Text = "Individual"
        '
        'tbFull
        '
        Me.tbFull.Checked = True
        Me.tbFull.CheckOnClick = True
        Me.tbFull.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbFull.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbFull.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbFull.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tbFull.Image = CType(resources.GetObject("tbFull.Image"), System.Drawing.Image)
        Me.tbFull.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbFull.Name = "tbFull"
        Me.tbFull.Size = New System.Drawing.Size(68, 22)
        Me.tbFull.Text = "Full Speed"
        '
        'tbAOR
        '
        Me.tbAOR.Checked = True
        Me.tbAOR.CheckOnClick = True
        Me.tbAOR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbAOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbAOR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbAOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbAOR.Image = CType(resources.GetObject("tbAOR.Image"), System.Drawing.Image)
        Me.tbAOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbAOR.Name = "tbAOR"
        Me.tbAOR.Size = New System.Drawing.Size(36, 22)
        Me.tbAOR.Text = "AOR"
        '
        'tbPOR
        '
        Me.tbPOR.Checked = True
        Me.tbPOR.CheckOnClick = True
        Me.tbPOR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbPOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbPOR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbPOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbPOR.Image = CType(resources.GetObject("tbPOR.Image"), System.Drawing.Image)
        Me.tbPOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbPOR.Name = "tbPOR"
        Me.tbPOR.Size = New System.Drawing.Size(35, 22)
        Me.tbPOR.Text = "POR"
        '
        'tbEff
        '
        Me.tbEff.Checked = True
        Me.tbEff.CheckOnClick = True
        Me.tbEff.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbEff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbEff.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tbEff.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbEff.Image = CType(resources.GetObject("tbEff.Image"), System.Drawing.Image)
        Me.tbEff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbEff.Name = "tbEff"
        Me.tbEff.Size = New System.Drawing.Size(65, 22)
        Me.tbEff.Text = "Efficiency"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbCheckALL, Me.tbCheckNone, Me.tbInvert, Me.ToolStripSeparator1, Me.tbExpand, Me.tbCollapse, Me.ToolStripSeparator2, Me.tbShowColors, Me.tbShowScenarioFullPath, Me.ToolStripButton1, Me.tbSortPlotsByCurveType})
        Me.ToolStrip2.Location = New System.Drawing.Point(10, 491)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(764, 25)
        Me.ToolStrip2.TabIndex = 3
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tbCheckALL
        '
        Me.tbCheckALL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbCheckALL.Image = CType(resources.GetObject("tbCheckALL.Image"), System.Drawing.Image)
        Me.tbCheckALL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCheckALL.Name = "tbCheckALL"
        Me.tbCheckALL.Size = New System.Drawing.Size(25, 22)
        Me.tbCheckALL.Text = "&All"
        '
        'tbCheckNone
        '
        Me.tbCheckNone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbCheckNone.Image = CType(resources.GetObject("tbCheckNone.Image"), System.Drawing.Image)
        Me.tbCheckNone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCheckNone.Name = "tbCheckNone"
        Me.tbCheckNone.Size = New System.Drawing.Size(40, 22)
        Me.tbCheckNone.Text = "&None"
        '
        'tbInvert
        '
        Me.tbInvert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbInvert.Image = CType(resources.GetObject("tbInvert.Image"), System.Drawing.Image)
        Me.tbInvert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbInvert.Name = "tbInvert"
        Me.tbInvert.Size = New System.Drawing.Size(41, 22)
        Me.tbInvert.Text = "Invert"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tbExpand
        '
        Me.tbExpand.Image = My.Resources.Resources.tb_ExpandAllTree
        Me.tbExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbExpand.Name = "tbExpand"
        Me.tbExpand.Size = New System.Drawing.Size(82, 22)
        Me.tbExpand.Text = "Expand All"
        '
        'tbCollapse
        '
        Me.tbCollapse.Image = My.Resources.Resources.tb_CollapseTree
        Me.tbCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCollapse.Name = "tbCollapse"
        Me.tbCollapse.Size = New System.Drawing.Size(89, 22)
        Me.tbCollapse.Text = "Collapse All"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tbShowColors
        '
        Me.tbShowColors.Checked = True
        Me.tbShowColors.CheckOnClick = True
        Me.tbShowColors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbShowColors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbShowColors.Image = My.Resources.Resources.tb_CollapseTree
        Me.tbShowColors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbShowColors.Name = "tbShowColors"
        Me.tbShowColors.Size = New System.Drawing.Size(77, 22)
        Me.tbShowColors.Text = "Show Colors"
        '
        'tbShowScenarioFullPath
        '
        Me.tbShowScenarioFullPath.Checked = True
        Me.tbShowScenarioFullPath.CheckOnClick = True
        Me.tbShowScenarioFullPath.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tbShowScenarioFullPath.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbShowScenarioFullPath.Image = My.Resources.Resources.tb_CollapseTree
        Me.tbShowScenarioFullPath.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbShowScenarioFullPath.Name = "tbShowScenarioFullPath"
        Me.tbShowScenarioFullPath.Size = New System.Drawing.Size(137, 22)
        Me.tbShowScenarioFullPath.Text = "Show Scenario Full Path"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(56, 22)
        Me.ToolStripButton1.Text = "Reset All"
        '
        'tbSortPlotsByCurveType
        '
        Me.tbSortPlotsByCurveType.CheckOnClick = True
        Me.tbSortPlotsByCurveType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbSortPlotsByCurveType.Image = My.Resources.Resources.tb_CollapseTree
        Me.tbSortPlotsByCurveType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSortPlotsByCurveType.Name = "tbSortPlotsByCurveType"
        Me.tbSortPlotsByCurveType.Size = New System.Drawing.Size(139, 22)
        Me.tbSortPlotsByCurveType.Text = "Sort Plots by Curve Type"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblStatus)
        Me.Panel3.Controls.Add(Me.btn_Apply)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(10, 516)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(764, 35)
        Me.Panel3.TabIndex = 7
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(4, 4, 0, 0)
        Me.lblStatus.Size = New System.Drawing.Size(352, 35)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Status"
        '
        'btn_Apply
        '
        Me.btn_Apply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Apply.AutoSize = True
        Me.btn_Apply.ContextMenuStrip = Me.mnu_Generate
        Me.btn_Apply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Apply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Apply.Location = New System.Drawing.Point(550, 5)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Padding = New System.Windows.Forms.Padding(2)
        Me.btn_Apply.Size = New System.Drawing.Size(130, 27)
        Me.btn_Apply.SplitMenu = Nothing
        Me.btn_Apply.SplitMenuStrip = Me.mnu_Generate
        Me.btn_Apply.TabIndex = 1
        Me.btn_Apply.Text = "     Generate Graph"
        Me.btn_Apply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Apply.UseVisualStyleBackColor = True
        '
        'mnu_Generate
        '
        Me.mnu_Generate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGenerate, Me.mnuGenResetFormat, Me.mnuGenerateExcel, Me.mnuSeparator, Me.mnuGenerateAndExcel})
        Me.mnu_Generate.Name = "mnu_Generate"
        Me.mnu_Generate.Size = New System.Drawing.Size(223, 98)
        '
        'mnuGenerate
        '
        Me.mnuGenerate.Name = "mnuGenerate"
        Me.mnuGenerate.Size = New System.Drawing.Size(222, 22)
        Me.mnuGenerate.Text = "Generate Graph"
        '
        'mnuGenResetFormat
        '
        Me.mnuGenResetFormat.Name = "mnuGenResetFormat"
        Me.mnuGenResetFormat.Size = New System.Drawing.Size(222, 22)
        Me.mnuGenResetFormat.Text = "Generate (Reset Formatting)"
        '
        'mnuGenerateExcel
        '
        Me.mnuGenerateExcel.Name = "mnuGenerateExcel"
        Me.mnuGenerateExcel.Size = New System.Drawing.Size(222, 22)
        Me.mnuGenerateExcel.Text = "Generate to Excel"
        '
        'mnuSeparator
        '
        Me.mnuSeparator.Name = "mnuSeparator"
        Me.mnuSeparator.Size = New System.Drawing.Size(219, 6)
        '
        'mnuGenerateAndExcel
        '
        Me.mnuGenerateAndExcel.Name = "mnuGenerateAndExcel"
        Me.mnuGenerateAndExcel.Size = New System.Drawing.Size(222, 22)
        Me.mnuGenerateAndExcel.Text = "Generate Graph and to Excel"
        '
        'GraphMultiScenarioPumpVsSys_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdMulti)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlExcel)
        Me.Controls.Add(Me.pnlChecks)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "GraphMultiScenarioPumpVsSys_Form"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disconnected Multiple Scenario Graph Selection"
        CType(Me.grdMulti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlChecks.ResumeLayout(False)
        Me.pnlChecks.PerformLayout()
        Me.pnlExcel.ResumeLayout(False)
        Me.pnlExcel.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.mnu_Generate.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdMulti As DevExpress.XtraTreeList.TreeList
    Friend WithEvents clScenario As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clComp As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clSystem As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCorrected As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clFull As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clAOR As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clPOR As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clEfficiency As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clPump As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnlChecks As System.Windows.Forms.Panel
    Friend WithEvents chkPump As System.Windows.Forms.CheckBox
    Friend WithEvents chkPor As System.Windows.Forms.CheckBox
    Friend WithEvents chkAor As System.Windows.Forms.CheckBox
    Friend WithEvents chkFull As System.Windows.Forms.CheckBox
    Friend WithEvents chkCorrected As System.Windows.Forms.CheckBox
    Friend WithEvents chkSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkComposite As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents clPlottype As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents pnlExcel As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tbCompo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbSystem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCorrected As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbIndividual As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbFull As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbAOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbEff As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tbCheckALL As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbCheckNone As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbInvert As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbShowColors As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents clSheet As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clCell As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWorkbook As System.Windows.Forms.TextBox
    Friend WithEvents btnGetWorkbookName As System.Windows.Forms.Button
    Friend WithEvents btn_Apply As CodeBase.AFTButtonSplit
    Friend WithEvents mnu_Generate As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuGenerate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGenerateExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGenerateAndExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents chkSingleXColumn As System.Windows.Forms.CheckBox
    Friend WithEvents chkHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents tbShowScenarioFullPath As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkMin As System.Windows.Forms.CheckBox
    Friend WithEvents clMin As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents mnuGenResetFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbSortPlotsByCurveType As System.Windows.Forms.ToolStripButton
End Class
