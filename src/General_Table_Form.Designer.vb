<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class General_Table_Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents GRD_Data As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(General_Table_Form))
        Dim ChartTitle2 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.GRD_Data = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_EditTransGrid = New AFTButtonSplit()
        Me.TAB_Specs = New RENVEVIATab()
        Me.TAB_Chart = New RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.GRA_Curve = New RENVEVIAGraph()
        Me.TAB_Table = New RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.PNL_Grid = New System.Windows.Forms.Panel()
        Me.LBL_UnchartedWarning = New System.Windows.Forms.Label()
        Me.PNL_Legend = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_Legend_BottomLeft = New System.Windows.Forms.Button()
        Me.BTN_Legend_BottomMid = New System.Windows.Forms.Button()
        Me.BTN_Legend_BottomRight = New System.Windows.Forms.Button()
        Me.BTN_Legend_MidRight = New System.Windows.Forms.Button()
        Me.BTN_Legend_MidMid = New System.Windows.Forms.Button()
        Me.BTN_Legend_MidLeft = New System.Windows.Forms.Button()
        Me.BTN_Legend_TopRight = New System.Windows.Forms.Button()
        Me.BTN_Legend_TopLeft = New System.Windows.Forms.Button()
        Me.BTN_Legend_TopMid = New System.Windows.Forms.Button()
        Me.LBL_Legend = New System.Windows.Forms.Label()
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mEditGrid.SuspendLayout()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Specs.SuspendLayout()
        Me.TAB_Chart.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Table.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.PNL_Grid.SuspendLayout()
        Me.PNL_Legend.SuspendLayout()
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
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(287, 65)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(287, 35)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
        Me.BTN_OK.TabIndex = 1
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'GRD_Data
        '
        Me.GRD_Data.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GRD_Data.AutoResize = True
        Me.GRD_Data.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_Data.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Data.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_Data.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Data.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Data.Location = New System.Drawing.Point(3, 3)
        Me.GRD_Data.Name = "GRD_Data"
        Me.GRD_Data.NodeClosedPicture = Nothing
        Me.GRD_Data.NodeOpenPicture = Nothing
        Me.GRD_Data.OutlineCol = -1
        Me.GRD_Data.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Data.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Data.Size = New System.Drawing.Size(251, 192)
        Me.GRD_Data.StyleInfo = resources.GetString("GRD_Data.StyleInfo")
        Me.GRD_Data.TabIndex = 3
        Me.GRD_Data.TreeColor = System.Drawing.Color.DarkGray
        '
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(292, 120)
        '
        'mPaste
        '
        Me.mPaste.Image = My.Resources.Resources.aft16_Paste
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(291, 22)
        Me.mPaste.Text = "&Paste"
        '
        'mClear
        '
        Me.mClear.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mClear.Name = "mClear"
        Me.mClear.Size = New System.Drawing.Size(291, 22)
        Me.mClear.Text = "Clear All Data"
        '
        'mImport
        '
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(291, 22)
        Me.mImport.Text = "Import From File..."
        '
        'mCopy
        '
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(291, 22)
        Me.mCopy.Text = "C&opy to Clipboard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(288, 6)
        '
        'mChangeMaxDataPoints
        '
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(291, 22)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        '
        'BTN_EditTransGrid
        '
        Me.BTN_EditTransGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_EditTransGrid.AutoSize = True
        Me.BTN_EditTransGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditTransGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditTransGrid.Location = New System.Drawing.Point(7, 201)
        Me.BTN_EditTransGrid.Name = "BTN_EditTransGrid"
        Me.BTN_EditTransGrid.Size = New System.Drawing.Size(113, 23)
        Me.BTN_EditTransGrid.SplitMenu = Nothing
        Me.BTN_EditTransGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditTransGrid.TabIndex = 151
        Me.BTN_EditTransGrid.Text = "          Edit Table"
        Me.BTN_EditTransGrid.UseVisualStyleBackColor = True
        '
        'TAB_Specs
        '
        Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Specs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TAB_Specs.Controls.Add(Me.TAB_Chart)
        Me.TAB_Specs.Controls.Add(Me.TAB_Table)
        Me.TAB_Specs.ImageList = Nothing
        Me.TAB_Specs.Location = New System.Drawing.Point(12, 12)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.SelectedIndex = 0
        Me.TAB_Specs.SelectedTab = Me.TAB_Chart
        Me.TAB_Specs.SelectedTabPage = Me.TAB_Chart
        Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Specs.ShowTabs = True
        Me.TAB_Specs.Size = New System.Drawing.Size(268, 263)
        Me.TAB_Specs.TabIndex = 152
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Chart, Me.TAB_Table})
        Me.TAB_Specs.TabsSpacing = 0
        '
        'TAB_Chart
        '
        Me.TAB_Chart.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Chart.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Chart.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_Chart.Name = "TAB_Chart"
        Me.TAB_Chart.PageVisible = False
        Me.TAB_Chart.Size = New System.Drawing.Size(266, 238)
        Me.TAB_Chart.TabVisible = False
        Me.TAB_Chart.Text = "Chart"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.GRA_Curve)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Padding = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(266, 238)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'GRA_Curve
        '
        Me.GRA_Curve.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRA_Curve.AutoLayout = False
        Me.GRA_Curve.BackColor = System.Drawing.SystemColors.Window
        Me.GRA_Curve.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_Curve.Legend.Name = "Default Legend"
        Me.GRA_Curve.Location = New System.Drawing.Point(10, 22)
        Me.GRA_Curve.Name = "GRA_Curve"
        Me.GRA_Curve.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_Curve.Size = New System.Drawing.Size(243, 207)
        Me.GRA_Curve.TabIndex = 4
        ChartTitle2.Text = ""
        Me.GRA_Curve.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle2})
        '
        'TAB_Table
        '
        Me.TAB_Table.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Table.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Table.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Table.Name = "TAB_Table"
        Me.TAB_Table.Size = New System.Drawing.Size(266, 238)
        Me.TAB_Table.TabVisible = True
        Me.TAB_Table.Text = "Table"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.PNL_Grid)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(266, 238)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'PNL_Grid
        '
        Me.PNL_Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNL_Grid.AutoScroll = True
        Me.PNL_Grid.Controls.Add(Me.GRD_Data)
        Me.PNL_Grid.Controls.Add(Me.BTN_EditTransGrid)
        Me.PNL_Grid.Location = New System.Drawing.Point(3, 3)
        Me.PNL_Grid.Name = "PNL_Grid"
        Me.PNL_Grid.Size = New System.Drawing.Size(260, 232)
        Me.PNL_Grid.TabIndex = 153
        '
        'LBL_UnchartedWarning
        '
        Me.LBL_UnchartedWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_UnchartedWarning.ForeColor = System.Drawing.Color.Red
        Me.LBL_UnchartedWarning.Location = New System.Drawing.Point(286, 69)
        Me.LBL_UnchartedWarning.Name = "LBL_UnchartedWarning"
        Me.LBL_UnchartedWarning.Size = New System.Drawing.Size(86, 80)
        Me.LBL_UnchartedWarning.TabIndex = 153
        Me.LBL_UnchartedWarning.Text = "Some graphs were not plotted due to unit differences. Click here to see details."
        Me.LBL_UnchartedWarning.Visible = False
        '
        'PNL_Legend
        '
        Me.PNL_Legend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNL_Legend.Controls.Add(Me.Panel1)
        Me.PNL_Legend.Controls.Add(Me.LBL_Legend)
        Me.PNL_Legend.Location = New System.Drawing.Point(283, 185)
        Me.PNL_Legend.Name = "PNL_Legend"
        Me.PNL_Legend.Size = New System.Drawing.Size(95, 90)
        Me.PNL_Legend.TabIndex = 155
        Me.PNL_Legend.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BTN_Legend_BottomLeft)
        Me.Panel1.Controls.Add(Me.BTN_Legend_BottomMid)
        Me.Panel1.Controls.Add(Me.BTN_Legend_BottomRight)
        Me.Panel1.Controls.Add(Me.BTN_Legend_MidRight)
        Me.Panel1.Controls.Add(Me.BTN_Legend_MidMid)
        Me.Panel1.Controls.Add(Me.BTN_Legend_MidLeft)
        Me.Panel1.Controls.Add(Me.BTN_Legend_TopRight)
        Me.Panel1.Controls.Add(Me.BTN_Legend_TopLeft)
        Me.Panel1.Controls.Add(Me.BTN_Legend_TopMid)
        Me.Panel1.Location = New System.Drawing.Point(14, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(66, 66)
        Me.Panel1.TabIndex = 156
        '
        'BTN_Legend_BottomLeft
        '
        Me.BTN_Legend_BottomLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_BottomLeft.Location = New System.Drawing.Point(0, 44)
        Me.BTN_Legend_BottomLeft.Name = "BTN_Legend_BottomLeft"
        Me.BTN_Legend_BottomLeft.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_BottomLeft.TabIndex = 2
        Me.BTN_Legend_BottomLeft.Tag = "3,1"
        Me.BTN_Legend_BottomLeft.UseVisualStyleBackColor = True
        '
        'BTN_Legend_BottomMid
        '
        Me.BTN_Legend_BottomMid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_BottomMid.Location = New System.Drawing.Point(22, 44)
        Me.BTN_Legend_BottomMid.Name = "BTN_Legend_BottomMid"
        Me.BTN_Legend_BottomMid.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_BottomMid.TabIndex = 3
        Me.BTN_Legend_BottomMid.Tag = "3,2"
        Me.BTN_Legend_BottomMid.UseVisualStyleBackColor = True
        '
        'BTN_Legend_BottomRight
        '
        Me.BTN_Legend_BottomRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_BottomRight.Location = New System.Drawing.Point(44, 44)
        Me.BTN_Legend_BottomRight.Name = "BTN_Legend_BottomRight"
        Me.BTN_Legend_BottomRight.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_BottomRight.TabIndex = 4
        Me.BTN_Legend_BottomRight.Tag = "3,3"
        Me.BTN_Legend_BottomRight.UseVisualStyleBackColor = True
        '
        'BTN_Legend_MidRight
        '
        Me.BTN_Legend_MidRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_MidRight.Location = New System.Drawing.Point(44, 22)
        Me.BTN_Legend_MidRight.Name = "BTN_Legend_MidRight"
        Me.BTN_Legend_MidRight.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_MidRight.TabIndex = 5
        Me.BTN_Legend_MidRight.Tag = "2,3"
        Me.BTN_Legend_MidRight.UseVisualStyleBackColor = True
        '
        'BTN_Legend_MidMid
        '
        Me.BTN_Legend_MidMid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_MidMid.Location = New System.Drawing.Point(22, 22)
        Me.BTN_Legend_MidMid.Name = "BTN_Legend_MidMid"
        Me.BTN_Legend_MidMid.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_MidMid.TabIndex = 6
        Me.BTN_Legend_MidMid.Tag = "2,2"
        Me.BTN_Legend_MidMid.UseVisualStyleBackColor = True
        '
        'BTN_Legend_MidLeft
        '
        Me.BTN_Legend_MidLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_MidLeft.Location = New System.Drawing.Point(0, 22)
        Me.BTN_Legend_MidLeft.Name = "BTN_Legend_MidLeft"
        Me.BTN_Legend_MidLeft.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_MidLeft.TabIndex = 8
        Me.BTN_Legend_MidLeft.Tag = "2,1"
        Me.BTN_Legend_MidLeft.UseVisualStyleBackColor = True
        '
        'BTN_Legend_TopRight
        '
        Me.BTN_Legend_TopRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_TopRight.Location = New System.Drawing.Point(44, 0)
        Me.BTN_Legend_TopRight.Name = "BTN_Legend_TopRight"
        Me.BTN_Legend_TopRight.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_TopRight.TabIndex = 9
        Me.BTN_Legend_TopRight.Tag = "1,3"
        Me.BTN_Legend_TopRight.UseVisualStyleBackColor = True
        '
        'BTN_Legend_TopLeft
        '
        Me.BTN_Legend_TopLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_TopLeft.Location = New System.Drawing.Point(0, 0)
        Me.BTN_Legend_TopLeft.Name = "BTN_Legend_TopLeft"
        Me.BTN_Legend_TopLeft.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_TopLeft.TabIndex = 1
        Me.BTN_Legend_TopLeft.Tag = "1,1"
        Me.BTN_Legend_TopLeft.UseVisualStyleBackColor = True
        '
        'BTN_Legend_TopMid
        '
        Me.BTN_Legend_TopMid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Legend_TopMid.Location = New System.Drawing.Point(22, 0)
        Me.BTN_Legend_TopMid.Name = "BTN_Legend_TopMid"
        Me.BTN_Legend_TopMid.Size = New System.Drawing.Size(22, 22)
        Me.BTN_Legend_TopMid.TabIndex = 7
        Me.BTN_Legend_TopMid.Tag = "1,2"
        Me.BTN_Legend_TopMid.UseVisualStyleBackColor = True
        '
        'LBL_Legend
        '
        Me.LBL_Legend.AutoSize = True
        Me.LBL_Legend.Location = New System.Drawing.Point(4, 8)
        Me.LBL_Legend.Name = "LBL_Legend"
        Me.LBL_Legend.Size = New System.Drawing.Size(90, 13)
        Me.LBL_Legend.TabIndex = 0
        Me.LBL_Legend.Text = "Legend Location:"
        '
        'GeneralTableForm
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(381, 287)
        Me.Controls.Add(Me.PNL_Legend)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.LBL_UnchartedWarning)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GeneralTableForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Table Data"
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_Chart.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Table.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.PNL_Grid.ResumeLayout(False)
        Me.PNL_Grid.PerformLayout()
        Me.PNL_Legend.ResumeLayout(False)
        Me.PNL_Legend.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_EditTransGrid As AFTButtonSplit
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents TAB_Chart As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_Table As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents PNL_Grid As System.Windows.Forms.Panel
    Friend WithEvents LBL_UnchartedWarning As System.Windows.Forms.Label
    Friend WithEvents PNL_Legend As System.Windows.Forms.Panel
    Friend WithEvents LBL_Legend As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BTN_Legend_BottomLeft As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_BottomMid As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_BottomRight As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_MidRight As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_MidMid As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_MidLeft As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_TopRight As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_TopLeft As System.Windows.Forms.Button
    Friend WithEvents BTN_Legend_TopMid As System.Windows.Forms.Button
#End Region
End Class
