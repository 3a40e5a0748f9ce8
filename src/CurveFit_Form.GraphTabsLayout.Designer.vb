Option Strict Off
Option Explicit On

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim ChartTitle1 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle2 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle3 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle4 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle5 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle6 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle7 As New DevExpress.XtraCharts.ChartTitle
        Dim ChartTitle8 As New DevExpress.XtraCharts.ChartTitle
        '
        'TXT_RefTemp
        '
        TXT_RefTemp.MaxLength = 0
        TXT_RefTemp.Name = "TXT_RefTemp"
        TXT_RefTemp.RightToLeft = RightToLeft.No
        TXT_RefTemp.Size = New Size(50, 20)
        TXT_RefTemp.TabIndex = 1
        '
        'CMB_PressEnthUnits
        '
        CMB_PressEnthUnits.BackColor = SystemColors.Window
        CMB_PressEnthUnits.Cursor = Cursors.Default
        CMB_PressEnthUnits.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_PressEnthUnits.ForeColor = SystemColors.WindowText
        CMB_PressEnthUnits.Location = New Point(91, 285)
        CMB_PressEnthUnits.Name = "CMB_PressEnthUnits"
        CMB_PressEnthUnits.RightToLeft = RightToLeft.No
        CMB_PressEnthUnits.Size = New Size(90, 21)
        CMB_PressEnthUnits.TabIndex = 11
        '
        'CMB_RefEnthalpyUnits
        '
        CMB_RefEnthalpyUnits.BackColor = SystemColors.Window
        CMB_RefEnthalpyUnits.Cursor = Cursors.Default
        CMB_RefEnthalpyUnits.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_RefEnthalpyUnits.ForeColor = SystemColors.WindowText
        CMB_RefEnthalpyUnits.Location = New Point(109, 74)
        CMB_RefEnthalpyUnits.Name = "CMB_RefEnthalpyUnits"
        CMB_RefEnthalpyUnits.RightToLeft = RightToLeft.No
        CMB_RefEnthalpyUnits.Size = New Size(96, 21)
        CMB_RefEnthalpyUnits.TabIndex = 5
        '
        'GRD_PressEnthalpy
        '
        GRD_PressEnthalpy.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        GRD_PressEnthalpy.ColumnInfo = "10,1,0,0,0,95,Columns:"
        GRD_PressEnthalpy.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        GRD_PressEnthalpy.ExtendLastCol = True
        GRD_PressEnthalpy.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        GRD_PressEnthalpy.GridColorFixed = SystemColors.ControlDark
        GRD_PressEnthalpy.Location = New Point(10, 175)
        GRD_PressEnthalpy.Name = "GRD_PressEnthalpy"
        GRD_PressEnthalpy.NodeClosedPicture = Nothing
        GRD_PressEnthalpy.NodeOpenPicture = Nothing
        GRD_PressEnthalpy.OutlineCol = -1
        GRD_PressEnthalpy.Size = New Size(150, 103)
        GRD_PressEnthalpy.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        GRD_PressEnthalpy.TabIndex = 8
        GRD_PressEnthalpy.TreeColor = Color.DarkGray
        '
        'LBL_RefEnthUnits
        '
        LBL_RefEnthUnits.BackColor = Color.Transparent
        LBL_RefEnthUnits.Cursor = Cursors.Default
        LBL_RefEnthUnits.ForeColor = SystemColors.WindowText
        LBL_RefEnthUnits.Location = New Point(107, 76)
        LBL_RefEnthUnits.Name = "LBL_RefEnthUnits"
        LBL_RefEnthUnits.RightToLeft = RightToLeft.No
        LBL_RefEnthUnits.Size = New Size(60, 14)
        LBL_RefEnthUnits.TabIndex = 6
        LBL_RefEnthUnits.Text = "BTU/lbm"
        '
        'LBL_RefEnthalpy
        '
        LBL_RefEnthalpy.BackColor = Color.Transparent
        LBL_RefEnthalpy.Cursor = Cursors.Default
        LBL_RefEnthalpy.ForeColor = SystemColors.ControlText
        LBL_RefEnthalpy.Location = New Point(14, 59)
        LBL_RefEnthalpy.Name = "LBL_RefEnthalpy"
        LBL_RefEnthalpy.RightToLeft = RightToLeft.No
        LBL_RefEnthalpy.Size = New Size(148, 15)
        LBL_RefEnthalpy.TabIndex = 3
        LBL_RefEnthalpy.Text = "Reference &Enthalpy:"
        '
        'LBL_RefTemp
        '
        LBL_RefTemp.BackColor = Color.Transparent
        LBL_RefTemp.Cursor = Cursors.Default
        LBL_RefTemp.ForeColor = SystemColors.ControlText
        LBL_RefTemp.Location = New Point(14, 21)
        LBL_RefTemp.Name = "LBL_RefTemp"
        LBL_RefTemp.RightToLeft = RightToLeft.No
        LBL_RefTemp.Size = New Size(148, 19)
        LBL_RefTemp.TabIndex = 0
        LBL_RefTemp.Text = "Reference &Temperature:"
        '
        'LBL_EnthPress
        '
        LBL_EnthPress.BackColor = Color.Transparent
        LBL_EnthPress.Cursor = Cursors.Default
        LBL_EnthPress.ForeColor = SystemColors.ControlText
        LBL_EnthPress.Location = New Point(9, 158)
        LBL_EnthPress.Name = "LBL_EnthPress"
        LBL_EnthPress.RightToLeft = RightToLeft.No
        LBL_EnthPress.Size = New Size(239, 24)
        LBL_EnthPress.TabIndex = 7
        LBL_EnthPress.Text = "Pressure Data Points for Enthalpy Curve Fit:"
        '
        'LBL_PressEnthUnits
        '
        LBL_PressEnthUnits.BackColor = Color.Transparent
        LBL_PressEnthUnits.Cursor = Cursors.Default
        LBL_PressEnthUnits.ForeColor = SystemColors.ControlText
        LBL_PressEnthUnits.Location = New Point(9, 289)
        LBL_PressEnthUnits.Name = "LBL_PressEnthUnits"
        LBL_PressEnthUnits.RightToLeft = RightToLeft.No
        LBL_PressEnthUnits.Size = New Size(103, 13)
        LBL_PressEnthUnits.TabIndex = 10
        LBL_PressEnthUnits.Text = "Pressure Units:"
        '
        'LBL_RefTempUnits
        '
        LBL_RefTempUnits.BackColor = Color.Transparent
        LBL_RefTempUnits.Cursor = Cursors.Default
        LBL_RefTempUnits.ForeColor = SystemColors.WindowText
        LBL_RefTempUnits.Location = New Point(107, 40)
        LBL_RefTempUnits.Name = "LBL_RefTempUnits"
        LBL_RefTempUnits.RightToLeft = RightToLeft.No
        LBL_RefTempUnits.Size = New Size(60, 14)
        LBL_RefTempUnits.TabIndex = 2
        LBL_RefTempUnits.Text = "deg. F"
        '
        'FRM_PipeDensity
        '
        FRM_PipeDensity.BackColor = SystemColors.Control
        FRM_PipeDensity.Controls.Add(TXT_MaterialDensity)
        FRM_PipeDensity.Controls.Add(CMB_MaterialDensityUnits)
        FRM_PipeDensity.Controls.Add(BTN_DensityConversion)
        FRM_PipeDensity.ForeColor = SystemColors.ControlText
        FRM_PipeDensity.Location = New Point(13, 7)
        FRM_PipeDensity.Name = "FRM_PipeDensity"
        FRM_PipeDensity.Padding = New Padding(0)
        FRM_PipeDensity.RightToLeft = RightToLeft.No
        FRM_PipeDensity.Size = New Size(205, 82)
        FRM_PipeDensity.TabIndex = 0
        FRM_PipeDensity.TabStop = False
        FRM_PipeDensity.Text = "Material Density"
        FRM_PipeDensity.Visible = False
        '
        'TXT_MaterialDensity
        '
        TXT_MaterialDensity.AcceptsReturn = True
        TXT_MaterialDensity.BackColor = SystemColors.Window
        TXT_MaterialDensity.Cursor = Cursors.IBeam
        TXT_MaterialDensity.ForeColor = SystemColors.WindowText
        TXT_MaterialDensity.Location = New Point(12, 19)
        TXT_MaterialDensity.MaxLength = 0
        TXT_MaterialDensity.Name = "TXT_MaterialDensity"
        TXT_MaterialDensity.RightToLeft = RightToLeft.No
        TXT_MaterialDensity.Size = New Size(78, 20)
        TXT_MaterialDensity.TabIndex = 0
        '
        'CMB_MaterialDensityUnits
        '
        CMB_MaterialDensityUnits.BackColor = SystemColors.Window
        CMB_MaterialDensityUnits.Cursor = Cursors.Default
        CMB_MaterialDensityUnits.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_MaterialDensityUnits.ForeColor = SystemColors.WindowText
        CMB_MaterialDensityUnits.Location = New Point(97, 19)
        CMB_MaterialDensityUnits.Name = "CMB_MaterialDensityUnits"
        CMB_MaterialDensityUnits.RightToLeft = RightToLeft.No
        CMB_MaterialDensityUnits.Size = New Size(95, 21)
        CMB_MaterialDensityUnits.TabIndex = 1
        '
        'BTN_DensityConversion
        '
        BTN_DensityConversion.BackColor = SystemColors.Control
        BTN_DensityConversion.Cursor = Cursors.Default
        BTN_DensityConversion.ForeColor = SystemColors.ControlText
        BTN_DensityConversion.Location = New Point(12, 48)
        BTN_DensityConversion.Name = "BTN_DensityConversion"
        BTN_DensityConversion.RightToLeft = RightToLeft.No
        BTN_DensityConversion.Size = New Size(178, 21)
        BTN_DensityConversion.TabIndex = 2
        BTN_DensityConversion.Text = "Unit Weight/Density Conversion..."
        BTN_DensityConversion.UseVisualStyleBackColor = False
        '
        'FRM_DensityPressures
        '
        FRM_DensityPressures.BackColor = SystemColors.Control
        FRM_DensityPressures.Controls.Add(BTN_EditDensityPressures)
        FRM_DensityPressures.Controls.Add(BTN_DensityInfo)
        FRM_DensityPressures.Controls.Add(CMB_PressDensityUnits)
        FRM_DensityPressures.Controls.Add(GRD_PressDensity)
        FRM_DensityPressures.Controls.Add(LBL_PressDensityUnits)
        FRM_DensityPressures.ForeColor = SystemColors.ControlText
        FRM_DensityPressures.Location = New Point(13, 170)
        FRM_DensityPressures.Name = "FRM_DensityPressures"
        FRM_DensityPressures.Padding = New Padding(0)
        FRM_DensityPressures.RightToLeft = RightToLeft.No
        FRM_DensityPressures.Size = New Size(310, 152)
        FRM_DensityPressures.TabIndex = 3
        FRM_DensityPressures.TabStop = False
        FRM_DensityPressures.Text = "Pressure Data Points for Density Curve Fit:"
        FRM_DensityPressures.Visible = False
        '
        'BTN_EditDensityPressures
        '
        BTN_EditDensityPressures.ContextMenuStrip = mEditGrid
        BTN_EditDensityPressures.Image = My.Resources.aft16_Datasheet_Edit
        BTN_EditDensityPressures.ImageAlign = ContentAlignment.MiddleLeft
        BTN_EditDensityPressures.Location = New Point(162, 17)
        BTN_EditDensityPressures.Name = "BTN_EditDensityPressures"
        BTN_EditDensityPressures.Size = New Size(90, 23)
        BTN_EditDensityPressures.SplitMenu = Nothing
        BTN_EditDensityPressures.SplitMenuStrip = mEditGrid
        BTN_EditDensityPressures.TabIndex = 105
        BTN_EditDensityPressures.Text = "         Edit Table"
        BTN_EditDensityPressures.UseVisualStyleBackColor = True
        '
        'CMB_PressDensityUnits
        '
        CMB_PressDensityUnits.BackColor = SystemColors.Window
        CMB_PressDensityUnits.Cursor = Cursors.Default
        CMB_PressDensityUnits.DropDownStyle = ComboBoxStyle.DropDownList
        CMB_PressDensityUnits.ForeColor = SystemColors.WindowText
        CMB_PressDensityUnits.Location = New Point(91, 125)
        CMB_PressDensityUnits.Name = "CMB_PressDensityUnits"
        CMB_PressDensityUnits.RightToLeft = RightToLeft.No
        CMB_PressDensityUnits.Size = New Size(90, 21)
        CMB_PressDensityUnits.TabIndex = 3
        '
        'GRD_PressDensity
        '
        GRD_PressDensity.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        GRD_PressDensity.ColumnInfo = "10,1,0,0,0,95,Columns:"
        GRD_PressDensity.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        GRD_PressDensity.ExtendLastCol = True
        GRD_PressDensity.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        GRD_PressDensity.GridColorFixed = SystemColors.ControlDark
        GRD_PressDensity.Location = New Point(10, 17)
        GRD_PressDensity.Name = "GRD_PressDensity"
        GRD_PressDensity.NodeClosedPicture = Nothing
        GRD_PressDensity.NodeOpenPicture = Nothing
        GRD_PressDensity.OutlineCol = -1
        GRD_PressDensity.Size = New Size(150, 103)
        GRD_PressDensity.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        GRD_PressDensity.TabIndex = 0
        GRD_PressDensity.TreeColor = Color.DarkGray
        '
        'LBL_PressDensityUnits
        '
        LBL_PressDensityUnits.BackColor = Color.Transparent
        LBL_PressDensityUnits.Cursor = Cursors.Default
        LBL_PressDensityUnits.ForeColor = SystemColors.ControlText
        LBL_PressDensityUnits.Location = New Point(10, 129)
        LBL_PressDensityUnits.Name = "LBL_PressDensityUnits"
        LBL_PressDensityUnits.RightToLeft = RightToLeft.No
        LBL_PressDensityUnits.Size = New Size(148, 13)
        LBL_PressDensityUnits.TabIndex = 2
        LBL_PressDensityUnits.Text = "Pressure Units:"
        '
        'FRM_PoissonRatio
        '
        FRM_PoissonRatio.BackColor = SystemColors.Control
        FRM_PoissonRatio.Controls.Add(TXT_PoissonRatio)
        FRM_PoissonRatio.ForeColor = SystemColors.ControlText
        FRM_PoissonRatio.Location = New Point(13, 322)
        FRM_PoissonRatio.Name = "FRM_PoissonRatio"
        FRM_PoissonRatio.Padding = New Padding(0)
        FRM_PoissonRatio.RightToLeft = RightToLeft.No
        FRM_PoissonRatio.Size = New Size(205, 56)
        FRM_PoissonRatio.TabIndex = 4
        FRM_PoissonRatio.TabStop = False
        FRM_PoissonRatio.Text = "Poi&sson Ratio"
        FRM_PoissonRatio.Visible = False
        '
        'TXT_PoissonRatio
        '
        TXT_PoissonRatio.AcceptsReturn = True
        TXT_PoissonRatio.BackColor = SystemColors.Window
        TXT_PoissonRatio.Cursor = Cursors.IBeam
        TXT_PoissonRatio.ForeColor = SystemColors.WindowText
        TXT_PoissonRatio.Location = New Point(13, 21)
        TXT_PoissonRatio.MaxLength = 0
        TXT_PoissonRatio.Name = "TXT_PoissonRatio"
        TXT_PoissonRatio.RightToLeft = RightToLeft.No
        TXT_PoissonRatio.Size = New Size(78, 20)
        TXT_PoissonRatio.TabIndex = 0
        '
        'FRM_Constants
        '
        FRM_Constants.BackColor = SystemColors.Control
        FRM_Constants.Controls.Add(BTN_FluidConstantsInfo)
        FRM_Constants.Controls.Add(GRD_FluidConstants)
        FRM_Constants.ForeColor = SystemColors.ControlText
        FRM_Constants.Location = New Point(13, 7)
        FRM_Constants.Name = "FRM_Constants"
        FRM_Constants.Padding = New Padding(0)
        FRM_Constants.RightToLeft = RightToLeft.No
        FRM_Constants.Size = New Size(310, 157)
        FRM_Constants.TabIndex = 1
        FRM_Constants.TabStop = False
        FRM_Constants.Text = "Constants"
        FRM_Constants.Visible = False
        '
        'GRD_FluidConstants
        '
        GRD_FluidConstants.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        GRD_FluidConstants.ColumnInfo = "10,1,0,0,0,95,Columns:"
        GRD_FluidConstants.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        GRD_FluidConstants.ExtendLastCol = True
        GRD_FluidConstants.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        GRD_FluidConstants.GridColorFixed = SystemColors.ControlDark
        GRD_FluidConstants.Location = New Point(10, 17)
        GRD_FluidConstants.Name = "GRD_FluidConstants"
        GRD_FluidConstants.NodeClosedPicture = Nothing
        GRD_FluidConstants.NodeOpenPicture = Nothing
        GRD_FluidConstants.OutlineCol = -1
        GRD_FluidConstants.ShowButtons = CType(2, C1.Win.C1FlexGrid.ShowButtonsEnum)
        GRD_FluidConstants.Size = New Size(291, 118)
        GRD_FluidConstants.TabIndex = 101
        GRD_FluidConstants.TreeColor = Color.DarkGray
        '
        'TAB_Graph_0
        '
        TAB_Graph_0.Appearance.PageClient.BackColor = SystemColors.Control
        TAB_Graph_0.Appearance.PageClient.Options.UseBackColor = True
        TAB_Graph_0.Controls.Add(GRA_Curve_0)
        TAB_Graph_0.Controls.Add(PNL_Graph_0_Controls)
        TAB_Graph_0.Name = "TAB_Graph_0"
        TAB_Graph_0.Size = New Size(777, 340)
        TAB_Graph_0.TabVisible = True
        TAB_Graph_0.Text = "Composite Graph"
        '
        'GRA_Curve_0
        '
        GRA_Curve_0.AutoLayout = False
        GRA_Curve_0.BackColor = SystemColors.Control
        GRA_Curve_0.BorderStyle = BorderStyle.None
        GRA_Curve_0.Dock = DockStyle.Fill
        GRA_Curve_0.Legend.Name = "Default Legend"
        GRA_Curve_0.Location = New Point(0, 0)
        GRA_Curve_0.Name = "GRA_Curve_0"
        GRA_Curve_0.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_0.Size = New Size(777, 289)
        GRA_Curve_0.TabIndex = 0
        ChartTitle1.Text = ""
        ChartTitle1.TitleID = 0
        Me.GRA_Curve_0.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
        '
        'PNL_Graph_0_Controls
        '
        PNL_Graph_0_Controls.BackColor = SystemColors.Control
        PNL_Graph_0_Controls.Controls.Add(BTN_CustomGraph_0)
        PNL_Graph_0_Controls.Controls.Add(BTN_PrintGraph_0)
        PNL_Graph_0_Controls.Controls.Add(BTN_UpdateGraph_0)
        PNL_Graph_0_Controls.Controls.Add(TXT_MaxX_0)
        PNL_Graph_0_Controls.Controls.Add(LBL_MaxX_0)
        PNL_Graph_0_Controls.Dock = DockStyle.Bottom
        PNL_Graph_0_Controls.Location = New Point(0, 289)
        PNL_Graph_0_Controls.Name = "PNL_Graph_0_Controls"
        PNL_Graph_0_Controls.Size = New Size(777, 51)
        PNL_Graph_0_Controls.TabIndex = 1
        '
        'BTN_CustomGraph_0
        '
        BTN_CustomGraph_0.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_0.Location = New Point(643, 14)
        BTN_CustomGraph_0.Name = "BTN_CustomGraph_0"
        BTN_CustomGraph_0.Size = New Size(120, 21)
        BTN_CustomGraph_0.TabIndex = 4
        BTN_CustomGraph_0.Text = "Customize Graph..."
        BTN_CustomGraph_0.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_0
        '
        BTN_PrintGraph_0.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_0.Location = New Point(547, 15)
        BTN_PrintGraph_0.Name = "BTN_PrintGraph_0"
        BTN_PrintGraph_0.Size = New Size(90, 21)
        BTN_PrintGraph_0.TabIndex = 3
        BTN_PrintGraph_0.Text = "Print Graph"
        BTN_PrintGraph_0.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_0
        '
        BTN_UpdateGraph_0.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_0.Location = New Point(451, 15)
        BTN_UpdateGraph_0.Name = "BTN_UpdateGraph_0"
        BTN_UpdateGraph_0.Size = New Size(90, 21)
        BTN_UpdateGraph_0.TabIndex = 2
        BTN_UpdateGraph_0.Text = "Update Graph"
        BTN_UpdateGraph_0.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_0
        '
        TXT_MaxX_0.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_0.Location = New Point(377, 16)
        TXT_MaxX_0.Name = "TXT_MaxX_0"
        TXT_MaxX_0.Size = New Size(68, 20)
        TXT_MaxX_0.TabIndex = 1
        '
        'LBL_MaxX_0
        '
        LBL_MaxX_0.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_0.AutoSize = True
        LBL_MaxX_0.Location = New Point(279, 19)
        LBL_MaxX_0.Name = "LBL_MaxX_0"
        LBL_MaxX_0.Size = New Size(92, 13)
        LBL_MaxX_0.TabIndex = 0
        LBL_MaxX_0.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_1
        '
        TAB_Graph_1.Appearance.PageClient.BackColor = SystemColors.Control
        TAB_Graph_1.Appearance.PageClient.Options.UseBackColor = True
        TAB_Graph_1.Controls.Add(GRA_Curve_1)
        TAB_Graph_1.Controls.Add(PNL_Graph_1_Controls)
        TAB_Graph_1.Name = "TAB_Graph_1"
        TAB_Graph_1.Size = New Size(777, 340)
        TAB_Graph_1.TabVisible = True
        TAB_Graph_1.Text = "Pump &Graph"
        '
        'GRA_Curve_1
        '
        GRA_Curve_1.AutoLayout = False
        GRA_Curve_1.BackColor = SystemColors.Control
        GRA_Curve_1.BorderStyle = BorderStyle.None
        GRA_Curve_1.Dock = DockStyle.Fill
        GRA_Curve_1.Legend.Name = "Default Legend"
        GRA_Curve_1.Location = New Point(0, 0)
        GRA_Curve_1.Name = "GRA_Curve_1"
        GRA_Curve_1.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_1.Size = New Size(777, 289)
        GRA_Curve_1.TabIndex = 0
        ChartTitle2.Text = ""
        ChartTitle2.TitleID = 0
        Me.GRA_Curve_1.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle2})
        '
        'PNL_Graph_1_Controls
        '
        PNL_Graph_1_Controls.BackColor = SystemColors.Control
        PNL_Graph_1_Controls.Controls.Add(BTN_CustomGraph_1)
        PNL_Graph_1_Controls.Controls.Add(BTN_PrintGraph_1)
        PNL_Graph_1_Controls.Controls.Add(BTN_UpdateGraph_1)
        PNL_Graph_1_Controls.Controls.Add(TXT_MaxX_1)
        PNL_Graph_1_Controls.Controls.Add(LBL_MaxX_1)
        PNL_Graph_1_Controls.Dock = DockStyle.Bottom
        PNL_Graph_1_Controls.Location = New Point(0, 289)
        PNL_Graph_1_Controls.Name = "PNL_Graph_1_Controls"
        PNL_Graph_1_Controls.Size = New Size(777, 51)
        PNL_Graph_1_Controls.TabIndex = 1
        '
        'BTN_CustomGraph_1
        '
        BTN_CustomGraph_1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_1.Location = New Point(643, 14)
        BTN_CustomGraph_1.Name = "BTN_CustomGraph_1"
        BTN_CustomGraph_1.Size = New Size(120, 21)
        BTN_CustomGraph_1.TabIndex = 4
        BTN_CustomGraph_1.Text = "Customize Graph..."
        BTN_CustomGraph_1.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_1
        '
        BTN_PrintGraph_1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_1.Location = New Point(547, 15)
        BTN_PrintGraph_1.Name = "BTN_PrintGraph_1"
        BTN_PrintGraph_1.Size = New Size(90, 21)
        BTN_PrintGraph_1.TabIndex = 3
        BTN_PrintGraph_1.Text = "Print Graph"
        BTN_PrintGraph_1.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_1
        '
        BTN_UpdateGraph_1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_1.Location = New Point(451, 15)
        BTN_UpdateGraph_1.Name = "BTN_UpdateGraph_1"
        BTN_UpdateGraph_1.Size = New Size(90, 21)
        BTN_UpdateGraph_1.TabIndex = 2
        BTN_UpdateGraph_1.Text = "Update Graph"
        BTN_UpdateGraph_1.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_1
        '
        TXT_MaxX_1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_1.Location = New Point(377, 16)
        TXT_MaxX_1.Name = "TXT_MaxX_1"
        TXT_MaxX_1.Size = New Size(68, 20)
        TXT_MaxX_1.TabIndex = 1
        '
        'LBL_MaxX_1
        '
        LBL_MaxX_1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_1.AutoSize = True
        LBL_MaxX_1.Location = New Point(279, 19)
        LBL_MaxX_1.Name = "LBL_MaxX_1"
        LBL_MaxX_1.Size = New Size(92, 13)
        LBL_MaxX_1.TabIndex = 0
        LBL_MaxX_1.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_2
        '
        TAB_Graph_2.Appearance.PageClient.BackColor = SystemColors.Control
        TAB_Graph_2.Appearance.PageClient.Options.UseBackColor = True
        TAB_Graph_2.Controls.Add(GRA_Curve_2)
        TAB_Graph_2.Controls.Add(PNL_Graph_2_Controls)
        TAB_Graph_2.Name = "TAB_Graph_2"
        TAB_Graph_2.Size = New Size(777, 340)
        TAB_Graph_2.TabVisible = True
        TAB_Graph_2.Text = "NPSH Graph"
        '
        'GRA_Curve_2
        '
        GRA_Curve_2.AutoLayout = False
        GRA_Curve_2.BackColor = SystemColors.Control
        GRA_Curve_2.BorderStyle = BorderStyle.None
        GRA_Curve_2.Dock = DockStyle.Fill
        GRA_Curve_2.Legend.Name = "Default Legend"
        GRA_Curve_2.Location = New Point(0, 0)
        GRA_Curve_2.Name = "GRA_Curve_2"
        GRA_Curve_2.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_2.Size = New Size(777, 289)
        GRA_Curve_2.TabIndex = 99
        ChartTitle3.Text = ""
        ChartTitle3.TitleID = 0
        Me.GRA_Curve_2.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle3})
        '
        'PNL_Graph_2_Controls
        '
        PNL_Graph_2_Controls.BackColor = SystemColors.Control
        PNL_Graph_2_Controls.Controls.Add(BTN_CustomGraph_2)
        PNL_Graph_2_Controls.Controls.Add(BTN_PrintGraph_2)
        PNL_Graph_2_Controls.Controls.Add(BTN_UpdateGraph_2)
        PNL_Graph_2_Controls.Controls.Add(TXT_MaxX_2)
        PNL_Graph_2_Controls.Controls.Add(LBL_MaxX_2)
        PNL_Graph_2_Controls.Dock = DockStyle.Bottom
        PNL_Graph_2_Controls.Location = New Point(0, 289)
        PNL_Graph_2_Controls.Name = "PNL_Graph_2_Controls"
        PNL_Graph_2_Controls.Size = New Size(777, 51)
        PNL_Graph_2_Controls.TabIndex = 100
        '
        'BTN_CustomGraph_2
        '
        BTN_CustomGraph_2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_2.Location = New Point(643, 14)
        BTN_CustomGraph_2.Name = "BTN_CustomGraph_2"
        BTN_CustomGraph_2.Size = New Size(120, 21)
        BTN_CustomGraph_2.TabIndex = 4
        BTN_CustomGraph_2.Text = "Customize Graph..."
        BTN_CustomGraph_2.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_2
        '
        BTN_PrintGraph_2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_2.Location = New Point(547, 15)
        BTN_PrintGraph_2.Name = "BTN_PrintGraph_2"
        BTN_PrintGraph_2.Size = New Size(90, 21)
        BTN_PrintGraph_2.TabIndex = 3
        BTN_PrintGraph_2.Text = "Print Graph"
        BTN_PrintGraph_2.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_2
        '
        BTN_UpdateGraph_2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_2.Location = New Point(451, 15)
        BTN_UpdateGraph_2.Name = "BTN_UpdateGraph_2"
        BTN_UpdateGraph_2.Size = New Size(90, 21)
        BTN_UpdateGraph_2.TabIndex = 2
        BTN_UpdateGraph_2.Text = "Update Graph"
        BTN_UpdateGraph_2.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_2
        '
        TXT_MaxX_2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_2.Location = New Point(377, 16)
        TXT_MaxX_2.Name = "TXT_MaxX_2"
        TXT_MaxX_2.Size = New Size(68, 20)
        TXT_MaxX_2.TabIndex = 1
        '
        'LBL_MaxX_2
        '
        LBL_MaxX_2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_2.AutoSize = True
        LBL_MaxX_2.Location = New Point(279, 19)
        LBL_MaxX_2.Name = "LBL_MaxX_2"
        LBL_MaxX_2.Size = New Size(92, 13)
        LBL_MaxX_2.TabIndex = 0
        LBL_MaxX_2.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_3
        '
        TAB_Graph_3.Appearance.PageClient.BackColor = SystemColors.Control
        TAB_Graph_3.Appearance.PageClient.Options.UseBackColor = True
        TAB_Graph_3.Controls.Add(GRA_Curve_3)
        TAB_Graph_3.Controls.Add(PNL_Graph_3_Controls)
        TAB_Graph_3.Name = "TAB_Graph_3"
        TAB_Graph_3.Size = New Size(777, 340)
        TAB_Graph_3.TabVisible = True
        TAB_Graph_3.Text = "Efficiency Graph"
        '
        'GRA_Curve_3
        '
        GRA_Curve_3.AutoLayout = False
        GRA_Curve_3.BackColor = SystemColors.Control
        GRA_Curve_3.BorderStyle = BorderStyle.None
        GRA_Curve_3.Dock = DockStyle.Fill
        GRA_Curve_3.Legend.Name = "Default Legend"
        GRA_Curve_3.Location = New Point(0, 0)
        GRA_Curve_3.Name = "GRA_Curve_3"
        GRA_Curve_3.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_3.Size = New Size(777, 289)
        GRA_Curve_3.TabIndex = 99
        ChartTitle4.Text = ""
        ChartTitle4.TitleID = 0
        Me.GRA_Curve_3.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle4})
        '
        'PNL_Graph_3_Controls
        '
        PNL_Graph_3_Controls.BackColor = SystemColors.Control
        PNL_Graph_3_Controls.Controls.Add(BTN_CustomGraph_3)
        PNL_Graph_3_Controls.Controls.Add(BTN_PrintGraph_3)
        PNL_Graph_3_Controls.Controls.Add(BTN_UpdateGraph_3)
        PNL_Graph_3_Controls.Controls.Add(TXT_MaxX_3)
        PNL_Graph_3_Controls.Controls.Add(LBL_MaxX_3)
        PNL_Graph_3_Controls.Dock = DockStyle.Bottom
        PNL_Graph_3_Controls.Location = New Point(0, 289)
        PNL_Graph_3_Controls.Name = "PNL_Graph_3_Controls"
        PNL_Graph_3_Controls.Size = New Size(777, 51)
        PNL_Graph_3_Controls.TabIndex = 100
        '
        'BTN_CustomGraph_3
        '
        BTN_CustomGraph_3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_3.Location = New Point(643, 14)
        BTN_CustomGraph_3.Name = "BTN_CustomGraph_3"
        BTN_CustomGraph_3.Size = New Size(120, 21)
        BTN_CustomGraph_3.TabIndex = 4
        BTN_CustomGraph_3.Text = "Customize Graph..."
        BTN_CustomGraph_3.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_3
        '
        BTN_PrintGraph_3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_3.Location = New Point(547, 15)
        BTN_PrintGraph_3.Name = "BTN_PrintGraph_3"
        BTN_PrintGraph_3.Size = New Size(90, 21)
        BTN_PrintGraph_3.TabIndex = 3
        BTN_PrintGraph_3.Text = "Print Graph"
        BTN_PrintGraph_3.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_3
        '
        BTN_UpdateGraph_3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_3.Location = New Point(451, 15)
        BTN_UpdateGraph_3.Name = "BTN_UpdateGraph_3"
        BTN_UpdateGraph_3.Size = New Size(90, 21)
        BTN_UpdateGraph_3.TabIndex = 2
        BTN_UpdateGraph_3.Text = "Update Graph"
        BTN_UpdateGraph_3.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_3
        '
        TXT_MaxX_3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_3.Location = New Point(377, 16)
        TXT_MaxX_3.Name = "TXT_MaxX_3"
        TXT_MaxX_3.Size = New Size(68, 20)
        TXT_MaxX_3.TabIndex = 1
        '
        'LBL_MaxX_3
        '
        LBL_MaxX_3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_3.AutoSize = True
        LBL_MaxX_3.Location = New Point(279, 19)
        LBL_MaxX_3.Name = "LBL_MaxX_3"
        LBL_MaxX_3.Size = New Size(92, 13)
        LBL_MaxX_3.TabIndex = 0
        LBL_MaxX_3.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_4
        '
        TAB_Graph_4.Appearance.PageClient.BackColor = SystemColors.Control
        TAB_Graph_4.Appearance.PageClient.Options.UseBackColor = True
        TAB_Graph_4.Controls.Add(GRA_Curve_4)
        TAB_Graph_4.Controls.Add(PNL_Graph_4_Controls)
        TAB_Graph_4.Name = "TAB_Graph_4"
        TAB_Graph_4.Size = New Size(777, 340)
        TAB_Graph_4.TabVisible = True
        TAB_Graph_4.Text = "Tab 7"
        '
        'GRA_Curve_4
        '
        GRA_Curve_4.AutoLayout = False
        GRA_Curve_4.BackColor = SystemColors.Control
        GRA_Curve_4.BorderStyle = BorderStyle.None
        GRA_Curve_4.Dock = DockStyle.Fill
        GRA_Curve_4.Legend.Name = "Default Legend"
        GRA_Curve_4.Location = New Point(0, 0)
        GRA_Curve_4.Name = "GRA_Curve_4"
        GRA_Curve_4.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_4.Size = New Size(777, 289)
        GRA_Curve_4.TabIndex = 99
        ChartTitle5.Text = ""
        ChartTitle5.TitleID = 0
        Me.GRA_Curve_4.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle5})
        '
        'PNL_Graph_4_Controls
        '
        PNL_Graph_4_Controls.BackColor = SystemColors.Control
        PNL_Graph_4_Controls.Controls.Add(BTN_CustomGraph_4)
        PNL_Graph_4_Controls.Controls.Add(BTN_PrintGraph_4)
        PNL_Graph_4_Controls.Controls.Add(BTN_UpdateGraph_4)
        PNL_Graph_4_Controls.Controls.Add(TXT_MaxX_4)
        PNL_Graph_4_Controls.Controls.Add(LBL_MaxX_4)
        PNL_Graph_4_Controls.Dock = DockStyle.Bottom
        PNL_Graph_4_Controls.Location = New Point(0, 289)
        PNL_Graph_4_Controls.Name = "PNL_Graph_4_Controls"
        PNL_Graph_4_Controls.Size = New Size(777, 51)
        PNL_Graph_4_Controls.TabIndex = 100
        '
        'BTN_CustomGraph_4
        '
        BTN_CustomGraph_4.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_4.Location = New Point(643, 14)
        BTN_CustomGraph_4.Name = "BTN_CustomGraph_4"
        BTN_CustomGraph_4.Size = New Size(120, 21)
        BTN_CustomGraph_4.TabIndex = 4
        BTN_CustomGraph_4.Text = "Customize Graph..."
        BTN_CustomGraph_4.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_4
        '
        BTN_PrintGraph_4.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_4.Location = New Point(547, 15)
        BTN_PrintGraph_4.Name = "BTN_PrintGraph_4"
        BTN_PrintGraph_4.Size = New Size(90, 21)
        BTN_PrintGraph_4.TabIndex = 3
        BTN_PrintGraph_4.Text = "Print Graph"
        BTN_PrintGraph_4.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_4
        '
        BTN_UpdateGraph_4.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_4.Location = New Point(451, 15)
        BTN_UpdateGraph_4.Name = "BTN_UpdateGraph_4"
        BTN_UpdateGraph_4.Size = New Size(90, 21)
        BTN_UpdateGraph_4.TabIndex = 2
        BTN_UpdateGraph_4.Text = "Update Graph"
        BTN_UpdateGraph_4.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_4
        '
        TXT_MaxX_4.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_4.Location = New Point(377, 16)
        TXT_MaxX_4.Name = "TXT_MaxX_4"
        TXT_MaxX_4.Size = New Size(68, 20)
        TXT_MaxX_4.TabIndex = 1
        '
        'LBL_MaxX_4
        '
        LBL_MaxX_4.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_4.AutoSize = True
        LBL_MaxX_4.Location = New Point(279, 19)
        LBL_MaxX_4.Name = "LBL_MaxX_4"
        LBL_MaxX_4.Size = New Size(92, 13)
        LBL_MaxX_4.TabIndex = 0
        LBL_MaxX_4.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_5
        '
        TAB_Graph_5.Controls.Add(GRA_Curve_5)
        TAB_Graph_5.Controls.Add(PNL_Graph_5_Controls)
        TAB_Graph_5.Name = "TAB_Graph_5"
        TAB_Graph_5.Size = New Size(777, 340)
        TAB_Graph_5.TabVisible = True
        TAB_Graph_5.Text = "Tab 8"
        '
        'GRA_Curve_5
        '
        GRA_Curve_5.AutoLayout = False
        GRA_Curve_5.BackColor = SystemColors.Control
        GRA_Curve_5.BorderStyle = BorderStyle.None
        GRA_Curve_5.Dock = DockStyle.Fill
        GRA_Curve_5.Legend.Name = "Default Legend"
        GRA_Curve_5.Location = New Point(0, 0)
        GRA_Curve_5.Name = "GRA_Curve_5"
        GRA_Curve_5.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_5.Size = New Size(777, 289)
        GRA_Curve_5.TabIndex = 102
        ChartTitle6.Text = ""
        ChartTitle6.TitleID = 0
        Me.GRA_Curve_5.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle6})
        '
        'PNL_Graph_5_Controls
        '
        PNL_Graph_5_Controls.BackColor = SystemColors.Control
        PNL_Graph_5_Controls.Controls.Add(BTN_CustomGraph_5)
        PNL_Graph_5_Controls.Controls.Add(BTN_PrintGraph_5)
        PNL_Graph_5_Controls.Controls.Add(BTN_UpdateGraph_5)
        PNL_Graph_5_Controls.Controls.Add(TXT_MaxX_5)
        PNL_Graph_5_Controls.Controls.Add(LBL_MaxX_5)
        PNL_Graph_5_Controls.Dock = DockStyle.Bottom
        PNL_Graph_5_Controls.Location = New Point(0, 289)
        PNL_Graph_5_Controls.Name = "PNL_Graph_5_Controls"
        PNL_Graph_5_Controls.Size = New Size(777, 51)
        PNL_Graph_5_Controls.TabIndex = 101
        '
        'BTN_CustomGraph_5
        '
        BTN_CustomGraph_5.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_5.Location = New Point(643, 14)
        BTN_CustomGraph_5.Name = "BTN_CustomGraph_5"
        BTN_CustomGraph_5.Size = New Size(120, 21)
        BTN_CustomGraph_5.TabIndex = 4
        BTN_CustomGraph_5.Text = "Customize Graph..."
        BTN_CustomGraph_5.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_5
        '
        BTN_PrintGraph_5.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_5.Location = New Point(547, 15)
        BTN_PrintGraph_5.Name = "BTN_PrintGraph_5"
        BTN_PrintGraph_5.Size = New Size(90, 21)
        BTN_PrintGraph_5.TabIndex = 3
        BTN_PrintGraph_5.Text = "Print Graph"
        BTN_PrintGraph_5.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_5
        '
        BTN_UpdateGraph_5.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_5.Location = New Point(451, 15)
        BTN_UpdateGraph_5.Name = "BTN_UpdateGraph_5"
        BTN_UpdateGraph_5.Size = New Size(90, 21)
        BTN_UpdateGraph_5.TabIndex = 2
        BTN_UpdateGraph_5.Text = "Update Graph"
        BTN_UpdateGraph_5.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_5
        '
        TXT_MaxX_5.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_5.Location = New Point(377, 16)
        TXT_MaxX_5.Name = "TXT_MaxX_5"
        TXT_MaxX_5.Size = New Size(68, 20)
        TXT_MaxX_5.TabIndex = 1
        '
        'LBL_MaxX_5
        '
        LBL_MaxX_5.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_5.AutoSize = True
        LBL_MaxX_5.Location = New Point(279, 19)
        LBL_MaxX_5.Name = "LBL_MaxX_5"
        LBL_MaxX_5.Size = New Size(92, 13)
        LBL_MaxX_5.TabIndex = 0
        LBL_MaxX_5.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_6
        '
        TAB_Graph_6.Controls.Add(GRA_Curve_6)
        TAB_Graph_6.Controls.Add(PNL_Graph_6_Controls)
        TAB_Graph_6.Name = "TAB_Graph_6"
        TAB_Graph_6.Size = New Size(777, 340)
        TAB_Graph_6.TabVisible = True
        TAB_Graph_6.Text = "Tab 9"
        '
        'GRA_Curve_6
        '
        GRA_Curve_6.AutoLayout = False
        GRA_Curve_6.BackColor = SystemColors.Control
        GRA_Curve_6.BorderStyle = BorderStyle.None
        GRA_Curve_6.Dock = DockStyle.Fill
        GRA_Curve_6.Legend.Name = "Default Legend"
        GRA_Curve_6.Location = New Point(0, 0)
        GRA_Curve_6.Name = "GRA_Curve_6"
        GRA_Curve_6.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_6.Size = New Size(777, 289)
        GRA_Curve_6.TabIndex = 103
        ChartTitle7.Text = ""
        ChartTitle7.TitleID = 0
        Me.GRA_Curve_6.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle7})
        '
        'PNL_Graph_6_Controls
        '
        PNL_Graph_6_Controls.BackColor = SystemColors.Control
        PNL_Graph_6_Controls.Controls.Add(BTN_CustomGraph_6)
        PNL_Graph_6_Controls.Controls.Add(BTN_PrintGraph_6)
        PNL_Graph_6_Controls.Controls.Add(BTN_UpdateGraph_6)
        PNL_Graph_6_Controls.Controls.Add(TXT_MaxX_6)
        PNL_Graph_6_Controls.Controls.Add(LBL_MaxX_6)
        PNL_Graph_6_Controls.Dock = DockStyle.Bottom
        PNL_Graph_6_Controls.Location = New Point(0, 289)
        PNL_Graph_6_Controls.Name = "PNL_Graph_6_Controls"
        PNL_Graph_6_Controls.Size = New Size(777, 51)
        PNL_Graph_6_Controls.TabIndex = 102
        '
        'BTN_CustomGraph_6
        '
        BTN_CustomGraph_6.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_6.Location = New Point(643, 14)
        BTN_CustomGraph_6.Name = "BTN_CustomGraph_6"
        BTN_CustomGraph_6.Size = New Size(120, 21)
        BTN_CustomGraph_6.TabIndex = 4
        BTN_CustomGraph_6.Text = "Customize Graph..."
        BTN_CustomGraph_6.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_6
        '
        BTN_PrintGraph_6.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_6.Location = New Point(547, 15)
        BTN_PrintGraph_6.Name = "BTN_PrintGraph_6"
        BTN_PrintGraph_6.Size = New Size(90, 21)
        BTN_PrintGraph_6.TabIndex = 3
        BTN_PrintGraph_6.Text = "Print Graph"
        BTN_PrintGraph_6.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_6
        '
        BTN_UpdateGraph_6.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_6.Location = New Point(451, 15)
        BTN_UpdateGraph_6.Name = "BTN_UpdateGraph_6"
        BTN_UpdateGraph_6.Size = New Size(90, 21)
        BTN_UpdateGraph_6.TabIndex = 2
        BTN_UpdateGraph_6.Text = "Update Graph"
        BTN_UpdateGraph_6.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_6
        '
        TXT_MaxX_6.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_6.Location = New Point(377, 16)
        TXT_MaxX_6.Name = "TXT_MaxX_6"
        TXT_MaxX_6.Size = New Size(68, 20)
        TXT_MaxX_6.TabIndex = 1
        '
        'LBL_MaxX_6
        '
        LBL_MaxX_6.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_6.AutoSize = True
        LBL_MaxX_6.Location = New Point(279, 19)
        LBL_MaxX_6.Name = "LBL_MaxX_6"
        LBL_MaxX_6.Size = New Size(92, 13)
        LBL_MaxX_6.TabIndex = 0
        LBL_MaxX_6.Text = "Max X-Axis Value:"
        '
        'TAB_Graph_7
        '
        TAB_Graph_7.Controls.Add(GRA_Curve_7)
        TAB_Graph_7.Controls.Add(PNL_Graph_7_Controls)
        TAB_Graph_7.Name = "TAB_Graph_7"
        TAB_Graph_7.Size = New Size(777, 340)
        TAB_Graph_7.TabVisible = True
        TAB_Graph_7.Text = "Tab 10"
        '
        'GRA_Curve_7
        '
        GRA_Curve_7.AutoLayout = False
        GRA_Curve_7.BackColor = SystemColors.Control
        GRA_Curve_7.BorderStyle = BorderStyle.None
        GRA_Curve_7.Dock = DockStyle.Fill
        GRA_Curve_7.Legend.Name = "Default Legend"
        GRA_Curve_7.Location = New Point(0, 0)
        GRA_Curve_7.Name = "GRA_Curve_7"
        GRA_Curve_7.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        GRA_Curve_7.Size = New Size(777, 289)
        GRA_Curve_7.TabIndex = 103
        ChartTitle8.Text = ""
        ChartTitle8.TitleID = 0
        Me.GRA_Curve_7.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle8})
        '
        'PNL_Graph_7_Controls
        '
        PNL_Graph_7_Controls.BackColor = SystemColors.Control
        PNL_Graph_7_Controls.Controls.Add(BTN_CustomGraph_7)
        PNL_Graph_7_Controls.Controls.Add(BTN_PrintGraph_7)
        PNL_Graph_7_Controls.Controls.Add(BTN_UpdateGraph_7)
        PNL_Graph_7_Controls.Controls.Add(TXT_MaxX_7)
        PNL_Graph_7_Controls.Controls.Add(LBL_MaxX_7)
        PNL_Graph_7_Controls.Dock = DockStyle.Bottom
        PNL_Graph_7_Controls.Location = New Point(0, 289)
        PNL_Graph_7_Controls.Name = "PNL_Graph_7_Controls"
        PNL_Graph_7_Controls.Size = New Size(777, 51)
        PNL_Graph_7_Controls.TabIndex = 102
        '
        'BTN_CustomGraph_7
        '
        BTN_CustomGraph_7.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_CustomGraph_7.Location = New Point(643, 14)
        BTN_CustomGraph_7.Name = "BTN_CustomGraph_7"
        BTN_CustomGraph_7.Size = New Size(120, 21)
        BTN_CustomGraph_7.TabIndex = 4
        BTN_CustomGraph_7.Text = "Customize Graph..."
        BTN_CustomGraph_7.UseVisualStyleBackColor = True
        '
        'BTN_PrintGraph_7
        '
        BTN_PrintGraph_7.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_PrintGraph_7.Location = New Point(547, 15)
        BTN_PrintGraph_7.Name = "BTN_PrintGraph_7"
        BTN_PrintGraph_7.Size = New Size(90, 21)
        BTN_PrintGraph_7.TabIndex = 3
        BTN_PrintGraph_7.Text = "Print Graph"
        BTN_PrintGraph_7.UseVisualStyleBackColor = True
        '
        'BTN_UpdateGraph_7
        '
        BTN_UpdateGraph_7.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BTN_UpdateGraph_7.Location = New Point(451, 15)
        BTN_UpdateGraph_7.Name = "BTN_UpdateGraph_7"
        BTN_UpdateGraph_7.Size = New Size(90, 21)
        BTN_UpdateGraph_7.TabIndex = 2
        BTN_UpdateGraph_7.Text = "Update Graph"
        BTN_UpdateGraph_7.UseVisualStyleBackColor = True
        '
        'TXT_MaxX_7
        '
        TXT_MaxX_7.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TXT_MaxX_7.Location = New Point(377, 16)
        TXT_MaxX_7.Name = "TXT_MaxX_7"
        TXT_MaxX_7.Size = New Size(68, 20)
        TXT_MaxX_7.TabIndex = 1
        '
        'LBL_MaxX_7
        '
        LBL_MaxX_7.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LBL_MaxX_7.AutoSize = True
        LBL_MaxX_7.Location = New Point(279, 19)
        LBL_MaxX_7.Name = "LBL_MaxX_7"
        LBL_MaxX_7.Size = New Size(92, 13)
        LBL_MaxX_7.TabIndex = 0
        LBL_MaxX_7.Text = "Max X-Axis Value:"
        '
        'BTN_OK
        '
        BTN_OK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BTN_OK.BackColor = SystemColors.Control
        BTN_OK.Cursor = Cursors.Default
        BTN_OK.ForeColor = SystemColors.ControlText
        BTN_OK.Image = My.Resources.aft16_check
        BTN_OK.ImageAlign = ContentAlignment.MiddleLeft
        BTN_OK.Location = New Point(691, 5)
        BTN_OK.Name = "BTN_OK"
        BTN_OK.RightToLeft = RightToLeft.No
        BTN_OK.Size = New Size(90, 27)
        BTN_OK.TabIndex = 0
        BTN_OK.Text = "&OK"
        BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        BTN_Cancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BTN_Cancel.BackColor = SystemColors.Control
        BTN_Cancel.Cursor = Cursors.Default
        BTN_Cancel.DialogResult = DialogResult.Cancel
        BTN_Cancel.ForeColor = SystemColors.ControlText
        BTN_Cancel.Image = My.Resources.aft16_db_cancel_2
        BTN_Cancel.ImageAlign = ContentAlignment.MiddleLeft
        BTN_Cancel.Location = New Point(787, 5)
        BTN_Cancel.Name = "BTN_Cancel"
        BTN_Cancel.RightToLeft = RightToLeft.No
        BTN_Cancel.Size = New Size(90, 27)
        BTN_Cancel.TabIndex = 1
        BTN_Cancel.Text = "     Cancel"
    End Sub

End Class
