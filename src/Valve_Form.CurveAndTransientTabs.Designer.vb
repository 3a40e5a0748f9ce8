Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Valve_Form))
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle2 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle3 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Me.TXT_CheckOpenPct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_CheckOpenPct.Size = New System.Drawing.Size(49, 20)
        Me.TXT_CheckOpenPct.TabIndex = 192
        Me.TXT_CheckOpenPct.Visible = False
        Me.LBL_OpenPctOptionalData.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_OpenPctOptionalData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_OpenPctOptionalData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OpenPctOptionalData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_OpenPctOptionalData.Location = New System.Drawing.Point(364, 193)
        Me.LBL_OpenPctOptionalData.Name = "LBL_OpenPctOptionalData"
        Me.LBL_OpenPctOptionalData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OpenPctOptionalData.Size = New System.Drawing.Size(116, 16)
        Me.LBL_OpenPctOptionalData.TabIndex = 194
        Me.LBL_OpenPctOptionalData.Text = "Optional Data"
        Me.LBL_OpenPctOptionalData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_EditPctOpenGrid.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_EditPctOpenGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditPctOpenGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditPctOpenGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditPctOpenGrid.Location = New System.Drawing.Point(13, 193)
        Me.BTN_EditPctOpenGrid.Name = "BTN_EditPctOpenGrid"
        Me.BTN_EditPctOpenGrid.Size = New System.Drawing.Size(116, 23)
        Me.BTN_EditPctOpenGrid.SplitMenu = Nothing
        Me.BTN_EditPctOpenGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditPctOpenGrid.TabIndex = 202
        Me.BTN_EditPctOpenGrid.Text = "      Edit Table"
        Me.BTN_EditPctOpenGrid.UseVisualStyleBackColor = False
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mAddTime, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(296, 166)
        Me.mPaste.Image = My.Resources.Resources.aft16_Paste
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(295, 26)
        Me.mPaste.Text = "&Paste"
        Me.mClear.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mClear.Name = "mClear"
        Me.mClear.Size = New System.Drawing.Size(295, 26)
        Me.mClear.Text = "Clear All Data"
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(295, 26)
        Me.mImport.Text = "Import From File..."
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(295, 26)
        Me.mCopy.Text = "C&opy to Clipboard"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(292, 6)
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Size = New System.Drawing.Size(295, 26)
        Me.mAddTime.Text = "Add Time Offset..."
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(295, 26)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        Me.LBL_Autofill.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Autofill.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Autofill.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Autofill.Location = New System.Drawing.Point(137, 230)
        Me.LBL_Autofill.Name = "LBL_Autofill"
        Me.LBL_Autofill.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Autofill.Size = New System.Drawing.Size(90, 19)
        Me.LBL_Autofill.TabIndex = 197
        Me.LBL_Autofill.Text = "with Increment of"
        Me.LBL_FlowAreaUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FlowAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FlowAreaUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FlowAreaUnits.Location = New System.Drawing.Point(139, 197)
        Me.LBL_FlowAreaUnits.Name = "LBL_FlowAreaUnits"
        Me.LBL_FlowAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FlowAreaUnits.Size = New System.Drawing.Size(87, 19)
        Me.LBL_FlowAreaUnits.TabIndex = 195
        Me.LBL_FlowAreaUnits.Text = "Flow Area Units:"
        '
        'TAB_Curve_Graph
        '
        Me.TAB_Curve_Graph.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Curve_Graph.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Curve_Graph.Controls.Add(Me.Panel2)
        Me.TAB_Curve_Graph.Name = "TAB_Curve_Graph"
        Me.TAB_Curve_Graph.Size = New System.Drawing.Size(516, 263)
        Me.TAB_Curve_Graph.TabVisible = True
        Me.TAB_Curve_Graph.Text = "Resistance Curve"
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.GRA_Curve)
        Me.Panel2.Controls.Add(Me.LBL_MaxAxis)
        Me.Panel2.Controls.Add(Me.TXT_MaxAxisValue)
        Me.Panel2.Controls.Add(Me.BTN_UpdateGraph)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(516, 263)
        Me.Panel2.TabIndex = 224
        Me.GRA_Curve.AutoLayout = False
        Me.GRA_Curve.BackColor = System.Drawing.SystemColors.Window
        Me.GRA_Curve.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_Curve.Legend.Name = "Default Legend"
        Me.GRA_Curve.Location = New System.Drawing.Point(9, 32)
        Me.GRA_Curve.Name = "GRA_Curve"
        Me.GRA_Curve.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_Curve.Size = New System.Drawing.Size(495, 219)
        Me.GRA_Curve.TabIndex = 71
        ChartTitle1.Text = ""
        ChartTitle1.TitleID = 0
        ChartTitle2.Text = ""
        ChartTitle2.TitleID = 1
        Me.GRA_Curve.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1, ChartTitle2})
        Me.LBL_MaxAxis.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxAxis.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxAxis.Location = New System.Drawing.Point(139, 8)
        Me.LBL_MaxAxis.Name = "LBL_MaxAxis"
        Me.LBL_MaxAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxAxis.Size = New System.Drawing.Size(101, 12)
        Me.LBL_MaxAxis.TabIndex = 68
        Me.LBL_MaxAxis.Text = "Max &X-Axis Value:"
        Me.LBL_MaxAxis.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TXT_MaxAxisValue.AcceptsReturn = True
        Me.TXT_MaxAxisValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxAxisValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxAxisValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxAxisValue.Location = New System.Drawing.Point(246, 4)
        Me.TXT_MaxAxisValue.MaxLength = 0
        Me.TXT_MaxAxisValue.Name = "TXT_MaxAxisValue"
        Me.TXT_MaxAxisValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxAxisValue.Size = New System.Drawing.Size(61, 20)
        Me.TXT_MaxAxisValue.TabIndex = 69
        Me.BTN_UpdateGraph.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UpdateGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UpdateGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UpdateGraph.Location = New System.Drawing.Point(315, 4)
        Me.BTN_UpdateGraph.Name = "BTN_UpdateGraph"
        Me.BTN_UpdateGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UpdateGraph.Size = New System.Drawing.Size(110, 21)
        Me.BTN_UpdateGraph.TabIndex = 70
        Me.BTN_UpdateGraph.Text = "Up&date Graph"
        Me.BTN_UpdateGraph.UseVisualStyleBackColor = False
        '
        'TAB_Curve_ParametersAndConstants
        '
        Me.TAB_Curve_ParametersAndConstants.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Curve_ParametersAndConstants.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Curve_ParametersAndConstants.Controls.Add(Me.Panel3)
        Me.TAB_Curve_ParametersAndConstants.Name = "TAB_Curve_ParametersAndConstants"
        Me.TAB_Curve_ParametersAndConstants.Size = New System.Drawing.Size(516, 263)
        Me.TAB_Curve_ParametersAndConstants.TabVisible = True
        Me.TAB_Curve_ParametersAndConstants.Text = "Resistance Curve Parameters"
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.GRD_Constants)
        Me.Panel3.Controls.Add(Me.IMG_Equation)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(516, 263)
        Me.Panel3.TabIndex = 224
        Me.GRD_Constants.Cols = 2
        Me.GRD_Constants.ColumnInfo = "2,1,0,0,0,100,Columns:"
        Me.GRD_Constants.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_Constants.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Constants.ExtendLastCol = True
        Me.GRD_Constants.FixedRows = 0
        Me.GRD_Constants.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_Constants.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Constants.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Constants.Location = New System.Drawing.Point(15, 45)
        Me.GRD_Constants.Name = "GRD_Constants"
        Me.GRD_Constants.NodeClosedPicture = Nothing
        Me.GRD_Constants.NodeOpenPicture = Nothing
        Me.GRD_Constants.OutlineCol = -1
        Me.GRD_Constants.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Constants.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Constants.Size = New System.Drawing.Size(488, 204)
        Me.GRD_Constants.StyleInfo = resources.GetString("GRD_Constants.StyleInfo")
        Me.GRD_Constants.TabIndex = 72
        Me.GRD_Constants.TreeColor = System.Drawing.Color.DarkGray
        Me.IMG_Equation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Equation.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Equation.Location = New System.Drawing.Point(211, 10)
        Me.IMG_Equation.Name = "IMG_Equation"
        Me.IMG_Equation.Size = New System.Drawing.Size(162, 22)
        Me.IMG_Equation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IMG_Equation.TabIndex = 73
        Me.IMG_Equation.TabStop = False
        '
        'TAB_Curve_LossMultipliers
        '
        Me.TAB_Curve_LossMultipliers.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Curve_LossMultipliers.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Curve_LossMultipliers.Controls.Add(Me.Panel1)
        Me.TAB_Curve_LossMultipliers.Name = "TAB_Curve_LossMultipliers"
        Me.TAB_Curve_LossMultipliers.Size = New System.Drawing.Size(516, 263)
        Me.TAB_Curve_LossMultipliers.TabVisible = True
        Me.TAB_Curve_LossMultipliers.Text = "Loss Multi&pliers  "
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.BTN_EditLossGrid)
        Me.Panel1.Controls.Add(Me.LBL_MultiplierDiameterUnits)
        Me.Panel1.Controls.Add(Me.GRD_LossMultiplier)
        Me.Panel1.Controls.Add(Me.LBL_OptionalColor)
        Me.Panel1.Controls.Add(Me.CMB_MultiplierDiameterUnits)
        Me.Panel1.Controls.Add(Me.TXT_Check)
        Me.Panel1.Controls.Add(Me.BTN_GetNominalID)
        Me.Panel1.Controls.Add(Me.BTN_ScaleMultiplier)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(873, 406)
        Me.Panel1.TabIndex = 224
        Me.BTN_EditLossGrid.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_EditLossGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditLossGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditLossGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditLossGrid.Location = New System.Drawing.Point(340, 126)
        Me.BTN_EditLossGrid.Name = "BTN_EditLossGrid"
        Me.BTN_EditLossGrid.Size = New System.Drawing.Size(129, 23)
        Me.BTN_EditLossGrid.SplitMenu = Nothing
        Me.BTN_EditLossGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditLossGrid.TabIndex = 184
        Me.BTN_EditLossGrid.TabStop = False
        Me.BTN_EditLossGrid.Text = "         Edit Table"
        Me.BTN_EditLossGrid.UseVisualStyleBackColor = False
        Me.LBL_MultiplierDiameterUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MultiplierDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MultiplierDiameterUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MultiplierDiameterUnits.Location = New System.Drawing.Point(337, 54)
        Me.LBL_MultiplierDiameterUnits.Name = "LBL_MultiplierDiameterUnits"
        Me.LBL_MultiplierDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MultiplierDiameterUnits.Size = New System.Drawing.Size(79, 15)
        Me.LBL_MultiplierDiameterUnits.TabIndex = 1
        Me.LBL_MultiplierDiameterUnits.Text = "Diameter Units:"
        Me.GRD_LossMultiplier.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_LossMultiplier.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_LossMultiplier.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_LossMultiplier.ExtendLastCol = True
        Me.GRD_LossMultiplier.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_LossMultiplier.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_LossMultiplier.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_LossMultiplier.Location = New System.Drawing.Point(6, 7)
        Me.GRD_LossMultiplier.Name = "GRD_LossMultiplier"
        Me.GRD_LossMultiplier.NodeClosedPicture = Nothing
        Me.GRD_LossMultiplier.NodeOpenPicture = Nothing
        Me.GRD_LossMultiplier.OutlineCol = -1
        Me.GRD_LossMultiplier.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_LossMultiplier.Size = New System.Drawing.Size(322, 250)
        Me.GRD_LossMultiplier.StyleInfo = resources.GetString("GRD_LossMultiplier.StyleInfo")
        Me.GRD_LossMultiplier.TabIndex = 6
        Me.GRD_LossMultiplier.TreeColor = System.Drawing.Color.DarkGray
        Me.LBL_OptionalColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_OptionalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_OptionalColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptionalColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_OptionalColor.Location = New System.Drawing.Point(340, 154)
        Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
        Me.LBL_OptionalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptionalColor.Size = New System.Drawing.Size(89, 15)
        Me.LBL_OptionalColor.TabIndex = 3
        Me.LBL_OptionalColor.Text = "Optional Data"
        Me.LBL_OptionalColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CMB_MultiplierDiameterUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_MultiplierDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_MultiplierDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_MultiplierDiameterUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_MultiplierDiameterUnits.Location = New System.Drawing.Point(422, 51)
        Me.CMB_MultiplierDiameterUnits.Name = "CMB_MultiplierDiameterUnits"
        Me.CMB_MultiplierDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_MultiplierDiameterUnits.Size = New System.Drawing.Size(82, 21)
        Me.CMB_MultiplierDiameterUnits.TabIndex = 2
        Me.TXT_Check.AcceptsReturn = True
        Me.TXT_Check.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Check.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Check.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Check.Location = New System.Drawing.Point(438, 152)
        Me.TXT_Check.MaxLength = 0
        Me.TXT_Check.Name = "TXT_Check"
        Me.TXT_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Check.Size = New System.Drawing.Size(49, 20)
        Me.TXT_Check.TabIndex = 7
        Me.TXT_Check.Visible = False
        Me.BTN_GetNominalID.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_GetNominalID.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_GetNominalID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_GetNominalID.Location = New System.Drawing.Point(340, 76)
        Me.BTN_GetNominalID.Name = "BTN_GetNominalID"
        Me.BTN_GetNominalID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_GetNominalID.Size = New System.Drawing.Size(129, 23)
        Me.BTN_GetNominalID.TabIndex = 4
        Me.BTN_GetNominalID.Text = "Get Nominal D&iameter..."
        Me.BTN_GetNominalID.UseVisualStyleBackColor = False
        Me.BTN_ScaleMultiplier.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ScaleMultiplier.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ScaleMultiplier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ScaleMultiplier.Location = New System.Drawing.Point(340, 101)
        Me.BTN_ScaleMultiplier.Name = "BTN_ScaleMultiplier"
        Me.BTN_ScaleMultiplier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ScaleMultiplier.Size = New System.Drawing.Size(129, 23)
        Me.BTN_ScaleMultiplier.TabIndex = 5
        Me.BTN_ScaleMultiplier.Text = "&Calculate Multipliers"
        Me.BTN_ScaleMultiplier.UseVisualStyleBackColor = False
        '
        'TAB_TransBehavior_Graph
        '
        Me.TAB_TransBehavior_Graph.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransBehavior_Graph.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransBehavior_Graph.Controls.Add(Me.Panel6)
        Me.TAB_TransBehavior_Graph.Name = "TAB_TransBehavior_Graph"
        Me.TAB_TransBehavior_Graph.Size = New System.Drawing.Size(516, 263)
        Me.TAB_TransBehavior_Graph.TabVisible = True
        Me.TAB_TransBehavior_Graph.Text = "Transient Graph"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.Control
        Me.Panel6.Controls.Add(Me.BTN_UpdateTransGraph)
        Me.Panel6.Controls.Add(Me.LBL_TransGraphMaxVal)
        Me.Panel6.Controls.Add(Me.TXT_TransGraphMaxVal)
        Me.Panel6.Controls.Add(Me.GRA_TransientBehavior)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(516, 263)
        Me.Panel6.TabIndex = 230
        '
        'BTN_UpdateTransGraph
        '
        Me.BTN_UpdateTransGraph.Location = New System.Drawing.Point(307, 4)
        Me.BTN_UpdateTransGraph.Name = "BTN_UpdateTransGraph"
        Me.BTN_UpdateTransGraph.Size = New System.Drawing.Size(90, 23)
        Me.BTN_UpdateTransGraph.TabIndex = 3
        Me.BTN_UpdateTransGraph.Text = "Update Graph"
        Me.BTN_UpdateTransGraph.UseVisualStyleBackColor = True
        '
        'LBL_TransGraphMaxVal
        '
        Me.LBL_TransGraphMaxVal.AutoSize = True
        Me.LBL_TransGraphMaxVal.Location = New System.Drawing.Point(95, 9)
        Me.LBL_TransGraphMaxVal.Name = "LBL_TransGraphMaxVal"
        Me.LBL_TransGraphMaxVal.Size = New System.Drawing.Size(92, 13)
        Me.LBL_TransGraphMaxVal.TabIndex = 2
        Me.LBL_TransGraphMaxVal.Text = "Max X-Axis Value:"
        '
        'TXT_TransGraphMaxVal
        '
        Me.TXT_TransGraphMaxVal.Location = New System.Drawing.Point(193, 6)
        Me.TXT_TransGraphMaxVal.Name = "TXT_TransGraphMaxVal"
        Me.TXT_TransGraphMaxVal.Size = New System.Drawing.Size(64, 20)
        Me.TXT_TransGraphMaxVal.TabIndex = 0
        '
        'GRA_TransientBehavior
        '
        Me.GRA_TransientBehavior.AutoLayout = False
        Me.GRA_TransientBehavior.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_TransientBehavior.Legend.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.GRA_TransientBehavior.Location = New System.Drawing.Point(11, 33)
        Me.GRA_TransientBehavior.Name = "GRA_TransientBehavior"
        Me.GRA_TransientBehavior.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_TransientBehavior.Size = New System.Drawing.Size(495, 217)
        Me.GRA_TransientBehavior.TabIndex = 1
        ChartTitle3.Text = "Characteristic Graph"
        ChartTitle3.TitleID = 0
        ChartTitle3.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.GRA_TransientBehavior.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle3})
        '
        'TAB_Transient
        '
        Me.TAB_Transient.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Transient.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Transient.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Size = New System.Drawing.Size(908, 575)
        Me.TAB_Transient.TabVisible = True
        Me.TAB_Transient.Text = "&Transient"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_XtSource)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_ApplyTransient)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Event)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_TransientData)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(908, 575)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'FRM_XtSource
        '
        Me.FRM_XtSource.Controls.Add(Me.BTN_FillXtFromOpenPctTable)
        Me.FRM_XtSource.Controls.Add(Me.OPT_XtSource_User)
        Me.FRM_XtSource.Controls.Add(Me.OPT_XtSource_OpenPct)
        Me.FRM_XtSource.Location = New System.Drawing.Point(720, 16)
        Me.FRM_XtSource.Name = "FRM_XtSource"
        Me.FRM_XtSource.Size = New System.Drawing.Size(119, 90)
        Me.FRM_XtSource.TabIndex = 3
        Me.FRM_XtSource.TabStop = False
        Me.FRM_XtSource.Text = "xT Source"
        Me.FRM_XtSource.Visible = False
        '
        'OPT_XtSource_User
        '
        Me.OPT_XtSource_User.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_XtSource_User.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_XtSource_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_XtSource_User.Location = New System.Drawing.Point(6, 17)
        Me.OPT_XtSource_User.Name = "OPT_XtSource_User"
        Me.OPT_XtSource_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_XtSource_User.Size = New System.Drawing.Size(107, 19)
        Me.OPT_XtSource_User.TabIndex = 2
        Me.OPT_XtSource_User.TabStop = True
        Me.OPT_XtSource_User.Tag = "0"
        Me.OPT_XtSource_User.Text = "User"
        Me.OPT_XtSource_User.UseVisualStyleBackColor = False
        '
        'FRM_ApplyTransient
        '
        Me.FRM_ApplyTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
        Me.FRM_ApplyTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(11, 16)
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ApplyTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(330, 63)
        Me.FRM_ApplyTransient.TabIndex = 0
        Me.FRM_ApplyTransient.TabStop = False
        Me.FRM_ApplyTransient.Text = "Transient Special Condition"
        '
        'OPT_ApplyTransient_None
        '
        Me.OPT_ApplyTransient_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ApplyTransient_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ApplyTransient_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(11, 17)
        Me.OPT_ApplyTransient_None.Name = "OPT_ApplyTransient_None"
        Me.OPT_ApplyTransient_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ApplyTransient_None.Size = New System.Drawing.Size(121, 19)
        Me.OPT_ApplyTransient_None.TabIndex = 0
        Me.OPT_ApplyTransient_None.TabStop = True
        Me.OPT_ApplyTransient_None.Tag = "0"
        Me.OPT_ApplyTransient_None.Text = "&None"
        Me.OPT_ApplyTransient_None.UseVisualStyleBackColor = False
        '
        'OPT_ApplyTransient_Ignore
        '
        Me.OPT_ApplyTransient_Ignore.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ApplyTransient_Ignore.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ApplyTransient_Ignore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(11, 36)
        Me.OPT_ApplyTransient_Ignore.Name = "OPT_ApplyTransient_Ignore"
        Me.OPT_ApplyTransient_Ignore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ApplyTransient_Ignore.Size = New System.Drawing.Size(129, 19)
        Me.OPT_ApplyTransient_Ignore.TabIndex = 1
        Me.OPT_ApplyTransient_Ignore.TabStop = True
        Me.OPT_ApplyTransient_Ignore.Tag = "1"
        Me.OPT_ApplyTransient_Ignore.Text = "I&gnore Transient Data"
        Me.OPT_ApplyTransient_Ignore.UseVisualStyleBackColor = False
        '
        'FRM_Event
        '
        Me.FRM_Event.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualCyclic)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Time)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Single)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualSequential)
        Me.FRM_Event.Controls.Add(Me.TAB_Event)
        Me.FRM_Event.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Event.Location = New System.Drawing.Point(11, 83)
        Me.FRM_Event.Name = "FRM_Event"
        Me.FRM_Event.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Event.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Event.Size = New System.Drawing.Size(360, 395)
        Me.FRM_Event.TabIndex = 1
        Me.FRM_Event.TabStop = False
        Me.FRM_Event.Text = "Initiation of Transient"
        '
        'OPT_StartTransient_DualCyclic
        '
        Me.OPT_StartTransient_DualCyclic.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_DualCyclic.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_DualCyclic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_DualCyclic.Location = New System.Drawing.Point(118, 18)
        Me.OPT_StartTransient_DualCyclic.Name = "OPT_StartTransient_DualCyclic"
        Me.OPT_StartTransient_DualCyclic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_DualCyclic.Size = New System.Drawing.Size(153, 19)
        Me.OPT_StartTransient_DualCyclic.TabIndex = 1
        Me.OPT_StartTransient_DualCyclic.TabStop = True
        Me.OPT_StartTransient_DualCyclic.Tag = "2"
        Me.OPT_StartTransient_DualCyclic.Text = "Dual Event C&yclic"
        Me.OPT_StartTransient_DualCyclic.UseVisualStyleBackColor = False
        '
        'OPT_StartTransient_Time
        '
        Me.OPT_StartTransient_Time.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_Time.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_Time.Location = New System.Drawing.Point(22, 18)
        Me.OPT_StartTransient_Time.Name = "OPT_StartTransient_Time"
        Me.OPT_StartTransient_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_Time.Size = New System.Drawing.Size(49, 19)
        Me.OPT_StartTransient_Time.TabIndex = 0
        Me.OPT_StartTransient_Time.TabStop = True
        Me.OPT_StartTransient_Time.Tag = "0"
        Me.OPT_StartTransient_Time.Text = "T&ime"
        Me.OPT_StartTransient_Time.UseVisualStyleBackColor = False
        '
        'OPT_StartTransient_Single
        '
        Me.OPT_StartTransient_Single.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_Single.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_Single.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_Single.Location = New System.Drawing.Point(22, 36)
        Me.OPT_StartTransient_Single.Name = "OPT_StartTransient_Single"
        Me.OPT_StartTransient_Single.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(88, 19)
        Me.OPT_StartTransient_Single.TabIndex = 2
        Me.OPT_StartTransient_Single.TabStop = True
        Me.OPT_StartTransient_Single.Tag = "1"
        Me.OPT_StartTransient_Single.Text = "&Single Event"
        Me.OPT_StartTransient_Single.UseVisualStyleBackColor = False
        '
        'OPT_StartTransient_DualSequential
        '
        Me.OPT_StartTransient_DualSequential.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_StartTransient_DualSequential.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_StartTransient_DualSequential.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_StartTransient_DualSequential.Location = New System.Drawing.Point(118, 36)
        Me.OPT_StartTransient_DualSequential.Name = "OPT_StartTransient_DualSequential"
        Me.OPT_StartTransient_DualSequential.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_StartTransient_DualSequential.Size = New System.Drawing.Size(137, 19)
        Me.OPT_StartTransient_DualSequential.TabIndex = 3
        Me.OPT_StartTransient_DualSequential.TabStop = True
        Me.OPT_StartTransient_DualSequential.Tag = "3"
        Me.OPT_StartTransient_DualSequential.Text = "Dual Event Se&quential"
        Me.OPT_StartTransient_DualSequential.UseVisualStyleBackColor = False
        '
        'TAB_Event
        '
        Me.TAB_Event.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_Event.Controls.Add(Me.TAB_Event_FirstEvent)
        Me.TAB_Event.Controls.Add(Me.TAB_Event_SecondEvent)
        Me.TAB_Event.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_Event.ImageList = Nothing
        Me.TAB_Event.Location = New System.Drawing.Point(16, 60)
        Me.TAB_Event.Name = "TAB_Event"
        Me.TAB_Event.SelectedIndex = 0
        Me.TAB_Event.SelectedTab = Me.TAB_Event_FirstEvent
        Me.TAB_Event.SelectedTabPage = Me.TAB_Event_FirstEvent
        Me.TAB_Event.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Event.ShowTabs = True
        Me.TAB_Event.Size = New System.Drawing.Size(333, 328)
        Me.TAB_Event.TabIndex = 4
        Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent})
        Me.TAB_Event.TabsSpacing = 0
        '
        'TAB_Event_FirstEvent
        '
        Me.TAB_Event_FirstEvent.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_FirstEvent.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_FirstEvent.Controls.Add(Me.FRM_EventTab_FirstEvent)
        Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
        Me.TAB_Event_FirstEvent.Size = New System.Drawing.Size(331, 303)
        Me.TAB_Event_FirstEvent.TabVisible = True
        Me.TAB_Event_FirstEvent.Text = "First Event"
        '
        'FRM_EventTab_FirstEvent
        '
        Me.FRM_EventTab_FirstEvent.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventParameter_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventValueUnits_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.TXT_EventValue_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstLocation_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondLocation_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventOperator_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventParameter_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventValue_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventFirstObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventSecondObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_Operator_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_EventTab_FirstEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_EventTab_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EventTab_FirstEvent.Location = New System.Drawing.Point(0, 0)
        Me.FRM_EventTab_FirstEvent.Name = "FRM_EventTab_FirstEvent"
        Me.FRM_EventTab_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(331, 303)
        Me.FRM_EventTab_FirstEvent.TabIndex = 0
        '
        'CMB_EventParameter_FirstEvent
        '
        Me.CMB_EventParameter_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventParameter_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventParameter_FirstEvent.Location = New System.Drawing.Point(86, 13)
        Me.CMB_EventParameter_FirstEvent.Name = "CMB_EventParameter_FirstEvent"
        Me.CMB_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventParameter_FirstEvent.Size = New System.Drawing.Size(201, 21)
        Me.CMB_EventParameter_FirstEvent.Sorted = True
        Me.CMB_EventParameter_FirstEvent.TabIndex = 1
        '
        'CMB_EventValueUnits_FirstEvent
        '
        Me.CMB_EventValueUnits_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventValueUnits_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventValueUnits_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventValueUnits_FirstEvent.Location = New System.Drawing.Point(140, 61)
        Me.CMB_EventValueUnits_FirstEvent.Name = "CMB_EventValueUnits_FirstEvent"
        Me.CMB_EventValueUnits_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventValueUnits_FirstEvent.Size = New System.Drawing.Size(112, 21)
        Me.CMB_EventValueUnits_FirstEvent.TabIndex = 6
        '
        'TXT_EventValue_FirstEvent
        '
        Me.TXT_EventValue_FirstEvent.AcceptsReturn = True
        Me.TXT_EventValue_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EventValue_FirstEvent.Location = New System.Drawing.Point(86, 61)
        Me.TXT_EventValue_FirstEvent.MaxLength = 0
        Me.TXT_EventValue_FirstEvent.Name = "TXT_EventValue_FirstEvent"
        Me.TXT_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EventValue_FirstEvent.Size = New System.Drawing.Size(51, 20)
        Me.TXT_EventValue_FirstEvent.TabIndex = 5
        '
        'CMB_EventFirstLocation_FirstEvent
        '
        Me.CMB_EventFirstLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstLocation_FirstEvent.Location = New System.Drawing.Point(204, 86)
        Me.CMB_EventFirstLocation_FirstEvent.Name = "CMB_EventFirstLocation_FirstEvent"
        Me.CMB_EventFirstLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventFirstLocation_FirstEvent.TabIndex = 9
        '
        'CMB_EventFirstObject_FirstEvent
        '
        Me.CMB_EventFirstObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(86, 86)
        Me.CMB_EventFirstObject_FirstEvent.Name = "CMB_EventFirstObject_FirstEvent"
        Me.CMB_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventFirstObject_FirstEvent.TabIndex = 8
        '
        'CMB_EventSecondLocation_FirstEvent
        '
        Me.CMB_EventSecondLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondLocation_FirstEvent.Location = New System.Drawing.Point(204, 111)
        Me.CMB_EventSecondLocation_FirstEvent.Name = "CMB_EventSecondLocation_FirstEvent"
        Me.CMB_EventSecondLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventSecondLocation_FirstEvent.TabIndex = 12
        '
        'CMB_EventSecondObject_FirstEvent
        '
        Me.CMB_EventSecondObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(86, 111)
        Me.CMB_EventSecondObject_FirstEvent.Name = "CMB_EventSecondObject_FirstEvent"
        Me.CMB_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventSecondObject_FirstEvent.TabIndex = 11
        '
        'CMB_EventOperator_FirstEvent
        '
        Me.CMB_EventOperator_FirstEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventOperator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventOperator_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventOperator_FirstEvent.Location = New System.Drawing.Point(86, 37)
        Me.CMB_EventOperator_FirstEvent.Name = "CMB_EventOperator_FirstEvent"
        Me.CMB_EventOperator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventOperator_FirstEvent.Size = New System.Drawing.Size(166, 21)
        Me.CMB_EventOperator_FirstEvent.TabIndex = 3
        '
        'LBL_EventParameter_FirstEvent
        '
        Me.LBL_EventParameter_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventParameter_FirstEvent.Location = New System.Drawing.Point(9, 17)
        Me.LBL_EventParameter_FirstEvent.Name = "LBL_EventParameter_FirstEvent"
        Me.LBL_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventParameter_FirstEvent.Size = New System.Drawing.Size(89, 16)
        Me.LBL_EventParameter_FirstEvent.TabIndex = 0
        Me.LBL_EventParameter_FirstEvent.Text = "Event Type:"
        '
        'LBL_EventValue_FirstEvent
        '
        Me.LBL_EventValue_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventValue_FirstEvent.Location = New System.Drawing.Point(9, 65)
        Me.LBL_EventValue_FirstEvent.Name = "LBL_EventValue_FirstEvent"
        Me.LBL_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventValue_FirstEvent.Size = New System.Drawing.Size(65, 16)
        Me.LBL_EventValue_FirstEvent.TabIndex = 4
        Me.LBL_EventValue_FirstEvent.Text = "Value:"
        '
        'LBL_EventFirstObject_FirstEvent
        '
        Me.LBL_EventFirstObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(9, 90)
        Me.LBL_EventFirstObject_FirstEvent.Name = "LBL_EventFirstObject_FirstEvent"
        Me.LBL_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(79, 16)
        Me.LBL_EventFirstObject_FirstEvent.TabIndex = 7
        Me.LBL_EventFirstObject_FirstEvent.Text = "Junction:"
        '
        'LBL_EventSecondObject_FirstEvent
        '
        Me.LBL_EventSecondObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(9, 115)
        Me.LBL_EventSecondObject_FirstEvent.Name = "LBL_EventSecondObject_FirstEvent"
        Me.LBL_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(77, 16)
        Me.LBL_EventSecondObject_FirstEvent.TabIndex = 10
        Me.LBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
        '
        'LBL_Operator_FirstEvent
        '
        Me.LBL_Operator_FirstEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operator_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operator_FirstEvent.Location = New System.Drawing.Point(9, 41)
        Me.LBL_Operator_FirstEvent.Name = "LBL_Operator_FirstEvent"
        Me.LBL_Operator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operator_FirstEvent.Size = New System.Drawing.Size(59, 16)
        Me.LBL_Operator_FirstEvent.TabIndex = 2
        Me.LBL_Operator_FirstEvent.Text = "Condition:"
        '
        'TAB_Event_SecondEvent
        '
        Me.TAB_Event_SecondEvent.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Event_SecondEvent.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Event_SecondEvent.Controls.Add(Me.FRM_EventTab_SecondEvent)
        Me.TAB_Event_SecondEvent.Name = "TAB_Event_SecondEvent"
        Me.TAB_Event_SecondEvent.Size = New System.Drawing.Size(331, 303)
        Me.TAB_Event_SecondEvent.TabVisible = True
        Me.TAB_Event_SecondEvent.Text = "S&econd Event"
        '
        'FRM_EventTab_SecondEvent
        '
        Me.FRM_EventTab_SecondEvent.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventOperator_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondLocation_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstLocation_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.TXT_EventValue_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventValueUnits_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventParameter_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_Operator_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventSecondObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventFirstObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventValue_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventParameter_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_EventTab_SecondEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_EventTab_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EventTab_SecondEvent.Location = New System.Drawing.Point(0, 0)
        Me.FRM_EventTab_SecondEvent.Name = "FRM_EventTab_SecondEvent"
        Me.FRM_EventTab_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EventTab_SecondEvent.Size = New System.Drawing.Size(331, 303)
        Me.FRM_EventTab_SecondEvent.TabIndex = 0
        '
        'CMB_EventOperator_SecondEvent
        '
        Me.CMB_EventOperator_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventOperator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventOperator_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventOperator_SecondEvent.Location = New System.Drawing.Point(86, 37)
        Me.CMB_EventOperator_SecondEvent.Name = "CMB_EventOperator_SecondEvent"
        Me.CMB_EventOperator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventOperator_SecondEvent.Size = New System.Drawing.Size(166, 21)
        Me.CMB_EventOperator_SecondEvent.TabIndex = 3
        '
        'CMB_EventSecondObject_SecondEvent
        '
        Me.CMB_EventSecondObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(86, 111)
        Me.CMB_EventSecondObject_SecondEvent.Name = "CMB_EventSecondObject_SecondEvent"
        Me.CMB_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventSecondObject_SecondEvent.TabIndex = 11
        '
        'CMB_EventSecondLocation_SecondEvent
        '
        Me.CMB_EventSecondLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventSecondLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventSecondLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventSecondLocation_SecondEvent.Location = New System.Drawing.Point(204, 111)
        Me.CMB_EventSecondLocation_SecondEvent.Name = "CMB_EventSecondLocation_SecondEvent"
        Me.CMB_EventSecondLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventSecondLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventSecondLocation_SecondEvent.TabIndex = 12
        '
        'CMB_EventFirstObject_SecondEvent
        '
        Me.CMB_EventFirstObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(86, 86)
        Me.CMB_EventFirstObject_SecondEvent.Name = "CMB_EventFirstObject_SecondEvent"
        Me.CMB_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EventFirstObject_SecondEvent.TabIndex = 8
        '
        'CMB_EventFirstLocation_SecondEvent
        '
        Me.CMB_EventFirstLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventFirstLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventFirstLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventFirstLocation_SecondEvent.Location = New System.Drawing.Point(204, 86)
        Me.CMB_EventFirstLocation_SecondEvent.Name = "CMB_EventFirstLocation_SecondEvent"
        Me.CMB_EventFirstLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventFirstLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
        Me.CMB_EventFirstLocation_SecondEvent.TabIndex = 9
        '
        'TXT_EventValue_SecondEvent
        '
        Me.TXT_EventValue_SecondEvent.AcceptsReturn = True
        Me.TXT_EventValue_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EventValue_SecondEvent.Location = New System.Drawing.Point(86, 61)
        Me.TXT_EventValue_SecondEvent.MaxLength = 0
        Me.TXT_EventValue_SecondEvent.Name = "TXT_EventValue_SecondEvent"
        Me.TXT_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EventValue_SecondEvent.Size = New System.Drawing.Size(51, 20)
        Me.TXT_EventValue_SecondEvent.TabIndex = 5
        '
        'CMB_EventValueUnits_SecondEvent
        '
        Me.CMB_EventValueUnits_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventValueUnits_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventValueUnits_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventValueUnits_SecondEvent.Location = New System.Drawing.Point(140, 61)
        Me.CMB_EventValueUnits_SecondEvent.Name = "CMB_EventValueUnits_SecondEvent"
        Me.CMB_EventValueUnits_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventValueUnits_SecondEvent.Size = New System.Drawing.Size(112, 21)
        Me.CMB_EventValueUnits_SecondEvent.TabIndex = 6
        '
        'CMB_EventParameter_SecondEvent
        '
        Me.CMB_EventParameter_SecondEvent.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EventParameter_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EventParameter_SecondEvent.Location = New System.Drawing.Point(86, 13)
        Me.CMB_EventParameter_SecondEvent.Name = "CMB_EventParameter_SecondEvent"
        Me.CMB_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EventParameter_SecondEvent.Size = New System.Drawing.Size(201, 21)
        Me.CMB_EventParameter_SecondEvent.Sorted = True
        Me.CMB_EventParameter_SecondEvent.TabIndex = 1
        '
        'LBL_Operator_SecondEvent
        '
        Me.LBL_Operator_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operator_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operator_SecondEvent.Location = New System.Drawing.Point(9, 41)
        Me.LBL_Operator_SecondEvent.Name = "LBL_Operator_SecondEvent"
        Me.LBL_Operator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operator_SecondEvent.Size = New System.Drawing.Size(59, 16)
        Me.LBL_Operator_SecondEvent.TabIndex = 2
        Me.LBL_Operator_SecondEvent.Text = "Condition:"
        '
        'LBL_EventSecondObject_SecondEvent
        '
        Me.LBL_EventSecondObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(9, 115)
        Me.LBL_EventSecondObject_SecondEvent.Name = "LBL_EventSecondObject_SecondEvent"
        Me.LBL_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No

    End Sub
#End Region
End Class
