Imports System.ComponentModel
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Ribbon
Imports C1.C1Report
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms.ListView
Imports DevExpress.XtraCharts

Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Pump_Form))
        '
        'FRM_AddEfficiencyData
        '
        Me.FRM_AddEfficiencyData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_AddEfficiencyData.Size = New System.Drawing.Size(304, 165)
        Me.FRM_AddEfficiencyData.TabIndex = 9
        Me.FRM_AddEfficiencyData.TabStop = False
        Me.FRM_AddEfficiencyData.Text = "Additional Efficiency Data"
        '
        'CMB_EffPowerUnits
        '
        Me.CMB_EffPowerUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EffPowerUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EffPowerUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EffPowerUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EffPowerUnits.Location = New System.Drawing.Point(87, 110)
        Me.CMB_EffPowerUnits.Name = "CMB_EffPowerUnits"
        Me.CMB_EffPowerUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EffPowerUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_EffPowerUnits.TabIndex = 1
        '
        'GRD_EfficiencyData
        '
        Me.GRD_EfficiencyData.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_EfficiencyData.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_EfficiencyData.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_EfficiencyData.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_EfficiencyData.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_EfficiencyData.Location = New System.Drawing.Point(15, 19)
        Me.GRD_EfficiencyData.Name = "GRD_EfficiencyData"
        Me.GRD_EfficiencyData.NodeClosedPicture = Nothing
        Me.GRD_EfficiencyData.NodeOpenPicture = Nothing
        Me.GRD_EfficiencyData.OutlineCol = -1
        Me.GRD_EfficiencyData.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_EfficiencyData.Size = New System.Drawing.Size(277, 86)
        Me.GRD_EfficiencyData.StyleInfo = resources.GetString("GRD_EfficiencyData.StyleInfo")
        Me.GRD_EfficiencyData.TabIndex = 4
        Me.GRD_EfficiencyData.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_EffPowerUnits
        '
        Me.LBL_EffPowerUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_EffPowerUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EffPowerUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EffPowerUnits.Location = New System.Drawing.Point(15, 112)
        Me.LBL_EffPowerUnits.Name = "LBL_EffPowerUnits"
        Me.LBL_EffPowerUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EffPowerUnits.Size = New System.Drawing.Size(84, 16)
        Me.LBL_EffPowerUnits.TabIndex = 0
        Me.LBL_EffPowerUnits.Text = "Power Units:"
        '
        'LBL_OptionalColor
        '
        Me.LBL_OptionalColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_OptionalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_OptionalColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptionalColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_OptionalColor.Location = New System.Drawing.Point(144, 139)
        Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
        Me.LBL_OptionalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptionalColor.Size = New System.Drawing.Size(89, 15)
        Me.LBL_OptionalColor.TabIndex = 3
        Me.LBL_OptionalColor.Text = "Optional Data"
        Me.LBL_OptionalColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LBL_OptionalColor.Visible = False
        '
        'BTN_EditLossGrid
        '
        Me.BTN_EditLossGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditLossGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditLossGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditLossGrid.Location = New System.Drawing.Point(14, 135)
        Me.BTN_EditLossGrid.Name = "BTN_EditLossGrid"
        Me.BTN_EditLossGrid.Size = New System.Drawing.Size(100, 23)
        Me.BTN_EditLossGrid.SplitMenu = Nothing
        Me.BTN_EditLossGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditLossGrid.TabIndex = 186
        Me.BTN_EditLossGrid.Text = "          Edit Table"
        Me.BTN_EditLossGrid.UseVisualStyleBackColor = True
        '
        'FRM_SpecialCondition
        '
        Me.FRM_SpecialCondition.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_OffWithFlow)
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_None)
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_OffNoFlow)
        Me.FRM_SpecialCondition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SpecialCondition.Location = New System.Drawing.Point(230, 14)
        Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
        Me.FRM_SpecialCondition.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SpecialCondition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SpecialCondition.Size = New System.Drawing.Size(181, 100)
        Me.FRM_SpecialCondition.TabIndex = 2
        Me.FRM_SpecialCondition.TabStop = False
        Me.FRM_SpecialCondition.Text = "Special Condition"
        '
        'OPT_SpecialCondition_OffWithFlow
        '
        Me.OPT_SpecialCondition_OffWithFlow.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecialCondition_OffWithFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecialCondition_OffWithFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecialCondition_OffWithFlow.Location = New System.Drawing.Point(10, 59)
        Me.OPT_SpecialCondition_OffWithFlow.Name = "OPT_SpecialCondition_OffWithFlow"
        Me.OPT_SpecialCondition_OffWithFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecialCondition_OffWithFlow.Size = New System.Drawing.Size(162, 19)
        Me.OPT_SpecialCondition_OffWithFlow.TabIndex = 2
        Me.OPT_SpecialCondition_OffWithFlow.TabStop = True
        Me.OPT_SpecialCondition_OffWithFlow.Tag = "2"
        Me.OPT_SpecialCondition_OffWithFlow.Text = "Pump O&ff With Flow Through"
        Me.OPT_SpecialCondition_OffWithFlow.UseVisualStyleBackColor = False
        '
        'OPT_SpecialCondition_None
        '
        Me.OPT_SpecialCondition_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecialCondition_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecialCondition_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(10, 19)
        Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
        Me.OPT_SpecialCondition_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(71, 19)
        Me.OPT_SpecialCondition_None.TabIndex = 0
        Me.OPT_SpecialCondition_None.TabStop = True
        Me.OPT_SpecialCondition_None.Tag = "0"
        Me.OPT_SpecialCondition_None.Text = "&None"
        Me.OPT_SpecialCondition_None.UseVisualStyleBackColor = False
        '
        'OPT_SpecialCondition_OffNoFlow
        '
        Me.OPT_SpecialCondition_OffNoFlow.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecialCondition_OffNoFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecialCondition_OffNoFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecialCondition_OffNoFlow.Location = New System.Drawing.Point(10, 39)
        Me.OPT_SpecialCondition_OffNoFlow.Name = "OPT_SpecialCondition_OffNoFlow"
        Me.OPT_SpecialCondition_OffNoFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecialCondition_OffNoFlow.Size = New System.Drawing.Size(138, 19)
        Me.OPT_SpecialCondition_OffNoFlow.TabIndex = 1
        Me.OPT_SpecialCondition_OffNoFlow.TabStop = True
        Me.OPT_SpecialCondition_OffNoFlow.Tag = "1"
        Me.OPT_SpecialCondition_OffNoFlow.Text = "Pump Off &No Flow"
        Me.OPT_SpecialCondition_OffNoFlow.UseVisualStyleBackColor = False
        '
        'FRM_ImpellerDia
        '
        Me.FRM_ImpellerDia.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ImpellerDia.Controls.Add(Me.TXT_MinImpellerDia)
        Me.FRM_ImpellerDia.Controls.Add(Me.TXT_MaxImpellerDia)
        Me.FRM_ImpellerDia.Controls.Add(Me.CMB_ImpellerDiaUnits)
        Me.FRM_ImpellerDia.Controls.Add(Me.LBL_MinImpellerDia)
        Me.FRM_ImpellerDia.Controls.Add(Me.LBL_MaxImpellerDia)
        Me.FRM_ImpellerDia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ImpellerDia.Location = New System.Drawing.Point(414, 301)
        Me.FRM_ImpellerDia.Name = "FRM_ImpellerDia"
        Me.FRM_ImpellerDia.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ImpellerDia.Size = New System.Drawing.Size(349, 71)
        Me.FRM_ImpellerDia.TabIndex = 10
        Me.FRM_ImpellerDia.TabStop = False
        Me.FRM_ImpellerDia.Text = "Impeller Diameter"
        Me.FRM_ImpellerDia.Visible = False
        '
        'TXT_MinImpellerDia
        '
        Me.TXT_MinImpellerDia.AcceptsReturn = True
        Me.TXT_MinImpellerDia.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MinImpellerDia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MinImpellerDia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MinImpellerDia.Location = New System.Drawing.Point(126, 43)
        Me.TXT_MinImpellerDia.MaxLength = 0
        Me.TXT_MinImpellerDia.Name = "TXT_MinImpellerDia"
        Me.TXT_MinImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MinImpellerDia.Size = New System.Drawing.Size(75, 20)
        Me.TXT_MinImpellerDia.TabIndex = 4
        '
        'TXT_MaxImpellerDia
        '
        Me.TXT_MaxImpellerDia.AcceptsReturn = True
        Me.TXT_MaxImpellerDia.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxImpellerDia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxImpellerDia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxImpellerDia.Location = New System.Drawing.Point(126, 19)
        Me.TXT_MaxImpellerDia.MaxLength = 0
        Me.TXT_MaxImpellerDia.Name = "TXT_MaxImpellerDia"
        Me.TXT_MaxImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxImpellerDia.Size = New System.Drawing.Size(75, 20)
        Me.TXT_MaxImpellerDia.TabIndex = 1
        '
        'CMB_ImpellerDiaUnits
        '
        Me.CMB_ImpellerDiaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ImpellerDiaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ImpellerDiaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ImpellerDiaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ImpellerDiaUnits.Location = New System.Drawing.Point(210, 19)
        Me.CMB_ImpellerDiaUnits.Name = "CMB_ImpellerDiaUnits"
        Me.CMB_ImpellerDiaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ImpellerDiaUnits.Size = New System.Drawing.Size(123, 21)
        Me.CMB_ImpellerDiaUnits.TabIndex = 2
        '
        'LBL_MinImpellerDia
        '
        Me.LBL_MinImpellerDia.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MinImpellerDia.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MinImpellerDia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MinImpellerDia.Location = New System.Drawing.Point(16, 45)
        Me.LBL_MinImpellerDia.Name = "LBL_MinImpellerDia"
        Me.LBL_MinImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MinImpellerDia.Size = New System.Drawing.Size(97, 16)
        Me.LBL_MinImpellerDia.TabIndex = 3
        Me.LBL_MinImpellerDia.Text = "Minimum Diameter:"
        '
        'LBL_MaxImpellerDia
        '
        Me.LBL_MaxImpellerDia.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxImpellerDia.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxImpellerDia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxImpellerDia.Location = New System.Drawing.Point(16, 21)
        Me.LBL_MaxImpellerDia.Name = "LBL_MaxImpellerDia"
        Me.LBL_MaxImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxImpellerDia.Size = New System.Drawing.Size(97, 16)
        Me.LBL_MaxImpellerDia.TabIndex = 0
        Me.LBL_MaxImpellerDia.Text = "Maximum Diameter:"
        '
        'FRM_ShaftSize
        '
        Me.FRM_ShaftSize.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShaftSize.Controls.Add(Me.CMB_ShaftSizeUnits)
        Me.FRM_ShaftSize.Controls.Add(Me.TXT_ShaftSize)
        Me.FRM_ShaftSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShaftSize.Location = New System.Drawing.Point(276, 305)
        Me.FRM_ShaftSize.Name = "FRM_ShaftSize"
        Me.FRM_ShaftSize.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ShaftSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShaftSize.Size = New System.Drawing.Size(349, 56)
        Me.FRM_ShaftSize.TabIndex = 8
        Me.FRM_ShaftSize.TabStop = False
        Me.FRM_ShaftSize.Text = "Shaft Size"
        Me.FRM_ShaftSize.Visible = False
        '
        'CMB_ShaftSizeUnits
        '
        Me.CMB_ShaftSizeUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ShaftSizeUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ShaftSizeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ShaftSizeUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ShaftSizeUnits.Location = New System.Drawing.Point(101, 22)
        Me.CMB_ShaftSizeUnits.Name = "CMB_ShaftSizeUnits"
        Me.CMB_ShaftSizeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ShaftSizeUnits.Size = New System.Drawing.Size(123, 21)
        Me.CMB_ShaftSizeUnits.TabIndex = 1
        '
        'TXT_ShaftSize
        '
        Me.TXT_ShaftSize.AcceptsReturn = True
        Me.TXT_ShaftSize.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ShaftSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ShaftSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ShaftSize.Location = New System.Drawing.Point(16, 22)
        Me.TXT_ShaftSize.MaxLength = 0
        Me.TXT_ShaftSize.Name = "TXT_ShaftSize"
        Me.TXT_ShaftSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ShaftSize.Size = New System.Drawing.Size(75, 20)
        Me.TXT_ShaftSize.TabIndex = 0
        '
        'TAB_DesignAlerts
        '
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Size = New System.Drawing.Size(822, 568)
        Me.TAB_DesignAlerts.TabVisible = True
        Me.TAB_DesignAlerts.Text = "&Design Alerts"
        '
        '_FRM_DesignAlerts
        '
        Me._FRM_DesignAlerts.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_DesignAlerts.Controls.Add(Me.Label3)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAInvert)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAAll)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DANone)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAManager)
        Me._FRM_DesignAlerts.Controls.Add(Me.LST_DesignAlerts)
        Me._FRM_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_DesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_DesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_DesignAlerts.Location = New System.Drawing.Point(0, 0)
        Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
        Me._FRM_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_DesignAlerts.Size = New System.Drawing.Size(822, 568)
        Me._FRM_DesignAlerts.TabIndex = 0
        Me._FRM_DesignAlerts.Text = "Frame1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(26, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(185, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "D&efined Design Alerts:"
        '
        'BTN_DAInvert
        '
        Me.BTN_DAInvert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAInvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAInvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAInvert.Location = New System.Drawing.Point(110, 189)
        Me.BTN_DAInvert.Name = "BTN_DAInvert"
        Me.BTN_DAInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAInvert.Size = New System.Drawing.Size(48, 21)
        Me.BTN_DAInvert.TabIndex = 4
        Me.BTN_DAInvert.Text = "Invert"
        Me.BTN_DAInvert.UseVisualStyleBackColor = False
        '
        'BTN_DAAll
        '
        Me.BTN_DAAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAAll.Location = New System.Drawing.Point(28, 189)
        Me.BTN_DAAll.Name = "BTN_DAAll"
        Me.BTN_DAAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAAll.Size = New System.Drawing.Size(41, 21)
        Me.BTN_DAAll.TabIndex = 2
        Me.BTN_DAAll.Text = "All"
        Me.BTN_DAAll.UseVisualStyleBackColor = False
        '
        'BTN_DANone
        '
        Me.BTN_DANone.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DANone.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DANone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DANone.Location = New System.Drawing.Point(69, 189)
        Me.BTN_DANone.Name = "BTN_DANone"
        Me.BTN_DANone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DANone.Size = New System.Drawing.Size(41, 21)
        Me.BTN_DANone.TabIndex = 3
        Me.BTN_DANone.Text = "None"
        Me.BTN_DANone.UseVisualStyleBackColor = False
        '
        'BTN_DAManager
        '
        Me.BTN_DAManager.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAManager.Image = My.Resources.Resources.DesignAlertBlack_16
        Me.BTN_DAManager.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_DAManager.Location = New System.Drawing.Point(326, 189)
        Me.BTN_DAManager.Name = "BTN_DAManager"
        Me.BTN_DAManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAManager.Size = New System.Drawing.Size(150, 27)
        Me.BTN_DAManager.TabIndex = 5
        Me.BTN_DAManager.Text = "     Design Alert &Manager..."
        Me.BTN_DAManager.UseVisualStyleBackColor = False
        '
        'LST_DesignAlerts
        '
        Me.LST_DesignAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_DesignAlerts.CheckOnClick = True
        Me.LST_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_DesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_DesignAlerts.HorizontalScrollbar = True
        Me.LST_DesignAlerts.Location = New System.Drawing.Point(28, 33)
        Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
        Me.LST_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_DesignAlerts.SelectedIndexLast = 0
        Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 139)
        Me.LST_DesignAlerts.TabIndex = 1
        '
        'TAB_Sizing
        '
        Me.TAB_Sizing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Sizing.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Sizing.Controls.Add(Me._FRM_TabFolder_6)
        Me.TAB_Sizing.Name = "TAB_Sizing"
        Me.TAB_Sizing.Size = New System.Drawing.Size(822, 568)
        Me.TAB_Sizing.TabVisible = True
        Me.TAB_Sizing.Text = "Si&zing"
        '
        '_FRM_TabFolder_6
        '
        Me._FRM_TabFolder_6.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_6.Controls.Add(Me.FRM_Linking)
        Me._FRM_TabFolder_6.Controls.Add(Me.LST_Constraints)
        Me._FRM_TabFolder_6.Controls.Add(Me.FRM_Sizing)
        Me._FRM_TabFolder_6.Controls.Add(Me.LST_PumpList)
        Me._FRM_TabFolder_6.Controls.Add(Me.BTN_SetJctCost)
        Me._FRM_TabFolder_6.Controls.Add(Me.LST_CostsInfo)
        Me._FRM_TabFolder_6.Controls.Add(Me.BTN_SelectConstraint_Invert)
        Me._FRM_TabFolder_6.Controls.Add(Me.BTN_SelectConstraint_All)
        Me._FRM_TabFolder_6.Controls.Add(Me.BTN_SelectConstraint_None)
        Me._FRM_TabFolder_6.Controls.Add(Me.BTN_SizingSummary)
        Me._FRM_TabFolder_6.Controls.Add(Me.BTN_Constraints)
        Me._FRM_TabFolder_6.Controls.Add(Me.LBL_Constraints)
        Me._FRM_TabFolder_6.Controls.Add(Me.LBL_PumpList)
        Me._FRM_TabFolder_6.Controls.Add(Me.LBL_CostDBDesc)
        Me._FRM_TabFolder_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_6.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_6.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_6.Name = "_FRM_TabFolder_6"
        Me._FRM_TabFolder_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_6.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_6.TabIndex = 0
        Me._FRM_TabFolder_6.Text = "Frame1"
        '
        'FRM_Linking
        '
        Me.FRM_Linking.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Linking.Controls.Add(Me.OPT_Linking_LinkTo)
        Me.FRM_Linking.Controls.Add(Me.OPT_Linking_LinkBasis)
        Me.FRM_Linking.Controls.Add(Me.OPT_Linking_NoLink)
        Me.FRM_Linking.Controls.Add(Me.CMB_LinkToPump)
        Me.FRM_Linking.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Linking.Location = New System.Drawing.Point(18, 119)
        Me.FRM_Linking.Name = "FRM_Linking"
        Me.FRM_Linking.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Linking.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Linking.Size = New System.Drawing.Size(324, 90)
        Me.FRM_Linking.TabIndex = 1
        Me.FRM_Linking.TabStop = False
        Me.FRM_Linking.Text = "Linking"
        Me.FRM_Linking.Visible = False
        '
        'OPT_Linking_LinkTo
        '
        Me.OPT_Linking_LinkTo.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Linking_LinkTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Linking_LinkTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Linking_LinkTo.Location = New System.Drawing.Point(10, 63)
        Me.OPT_Linking_LinkTo.Name = "OPT_Linking_LinkTo"
        Me.OPT_Linking_LinkTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Linking_LinkTo.Size = New System.Drawing.Size(63, 17)
        Me.OPT_Linking_LinkTo.TabIndex = 2
        Me.OPT_Linking_LinkTo.TabStop = True
        Me.OPT_Linking_LinkTo.Tag = "2"
        Me.OPT_Linking_LinkTo.Text = "Lin&k to:"
        Me.OPT_Linking_LinkTo.UseVisualStyleBackColor = False
        '
        'OPT_Linking_LinkBasis
        '
        Me.OPT_Linking_LinkBasis.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Linking_LinkBasis.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Linking_LinkBasis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Linking_LinkBasis.Location = New System.Drawing.Point(10, 43)
        Me.OPT_Linking_LinkBasis.Name = "OPT_Linking_LinkBasis"
        Me.OPT_Linking_LinkBasis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Linking_LinkBasis.Size = New System.Drawing.Size(198, 17)
        Me.OPT_Linking_LinkBasis.TabIndex = 1
        Me.OPT_Linking_LinkBasis.TabStop = True
        Me.OPT_Linking_LinkBasis.Tag = "1"
        Me.OPT_Linking_LinkBasis.Text = "&Use as a Link Basis Pump"
        Me.OPT_Linking_LinkBasis.UseVisualStyleBackColor = False
        '
        'OPT_Linking_NoLink
        '
        Me.OPT_Linking_NoLink.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Linking_NoLink.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Linking_NoLink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Linking_NoLink.Location = New System.Drawing.Point(10, 22)
        Me.OPT_Linking_NoLink.Name = "OPT_Linking_NoLink"
        Me.OPT_Linking_NoLink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Linking_NoLink.Size = New System.Drawing.Size(198, 17)
        Me.OPT_Linking_NoLink.TabIndex = 0
        Me.OPT_Linking_NoLink.TabStop = True
        Me.OPT_Linking_NoLink.Tag = "0"
        Me.OPT_Linking_NoLink.Text = "&No Link"
        Me.OPT_Linking_NoLink.UseVisualStyleBackColor = False
        '
        'CMB_LinkToPump
        '
        Me.CMB_LinkToPump.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_LinkToPump.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_LinkToPump.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_LinkToPump.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_LinkToPump.Location = New System.Drawing.Point(80, 62)
        Me.CMB_LinkToPump.Name = "CMB_LinkToPump"
        Me.CMB_LinkToPump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_LinkToPump.Size = New System.Drawing.Size(232, 21)
        Me.CMB_LinkToPump.TabIndex = 3
        '
        'LST_Constraints
        '
        Me.LST_Constraints.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Constraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Constraints.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Constraints.Location = New System.Drawing.Point(361, 201)
        Me.LST_Constraints.Name = "LST_Constraints"
        Me.LST_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Constraints.SelectedIndexLast = 0
        Me.LST_Constraints.Size = New System.Drawing.Size(387, 34)
        Me.LST_Constraints.Sorted = True
        Me.LST_Constraints.TabIndex = 8
        '
        'FRM_Sizing
        '
        Me.FRM_Sizing.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Sizing.Controls.Add(Me.OPT_Optimize_Optimize)
        Me.FRM_Sizing.Controls.Add(Me.OPT_Optimize_DoNotOptimize)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
        Me.FRM_Sizing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Sizing.Location = New System.Drawing.Point(17, 19)
        Me.FRM_Sizing.Name = "FRM_Sizing"
        Me.FRM_Sizing.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Sizing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Sizing.Size = New System.Drawing.Size(324, 87)
        Me.FRM_Sizing.TabIndex = 0
        Me.FRM_Sizing.TabStop = False
        Me.FRM_Sizing.Text = "Sizing and Cost"
        '
        'OPT_Optimize_Optimize
        '
        Me.OPT_Optimize_Optimize.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Optimize_Optimize.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Optimize_Optimize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Optimize_Optimize.Location = New System.Drawing.Point(223, 30)
        Me.OPT_Optimize_Optimize.Name = "OPT_Optimize_Optimize"
        Me.OPT_Optimize_Optimize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Optimize_Optimize.Size = New System.Drawing.Size(100, 19)
        Me.OPT_Optimize_Optimize.TabIndex = 3
        Me.OPT_Optimize_Optimize.TabStop = True
        Me.OPT_Optimize_Optimize.Tag = "1"
        Me.OPT_Optimize_Optimize.Text = "&Automated Size"
        Me.OPT_Optimize_Optimize.UseVisualStyleBackColor = False
        Me.OPT_Optimize_Optimize.Visible = False
        '
        'OPT_Optimize_DoNotOptimize
        '
        Me.OPT_Optimize_DoNotOptimize.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Optimize_DoNotOptimize.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Optimize_DoNotOptimize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Optimize_DoNotOptimize.Location = New System.Drawing.Point(223, 8)
        Me.OPT_Optimize_DoNotOptimize.Name = "OPT_Optimize_DoNotOptimize"
        Me.OPT_Optimize_DoNotOptimize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Optimize_DoNotOptimize.Size = New System.Drawing.Size(80, 19)
        Me.OPT_Optimize_DoNotOptimize.TabIndex = 1
        Me.OPT_Optimize_DoNotOptimize.TabStop = True
        Me.OPT_Optimize_DoNotOptimize.Tag = "0"
        Me.OPT_Optimize_DoNotOptimize.Text = "Do N&ot Size"
        Me.OPT_Optimize_DoNotOptimize.UseVisualStyleBackColor = False
        Me.OPT_Optimize_DoNotOptimize.Visible = False
        '
        'OPT_IncludeCost_All
        '
        Me.OPT_IncludeCost_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncludeCost_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncludeCost_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(10, 60)
        Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
        Me.OPT_IncludeCost_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(295, 19)
        Me.OPT_IncludeCost_All.TabIndex = 4
        Me.OPT_IncludeCost_All.TabStop = True
        Me.OPT_IncludeCost_All.Tag = "2"
        Me.OPT_IncludeCost_All.Text = "&Include in Cost Report and Sizing Calculations"
        Me.OPT_IncludeCost_All.UseVisualStyleBackColor = False
        '
        'OPT_IncludeCost_CostReportOnly
        '
        Me.OPT_IncludeCost_CostReportOnly.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncludeCost_CostReportOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncludeCost_CostReportOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncludeCost_CostReportOnly.Location = New System.Drawing.Point(10, 40)
        Me.OPT_IncludeCost_CostReportOnly.Name = "OPT_IncludeCost_CostReportOnly"
        Me.OPT_IncludeCost_CostReportOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncludeCost_CostReportOnly.Size = New System.Drawing.Size(276, 19)
        Me.OPT_IncludeCost_CostReportOnly.TabIndex = 2
        Me.OPT_IncludeCost_CostReportOnly.TabStop = True
        Me.OPT_IncludeCost_CostReportOnly.Tag = "1"
        Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in Cost &Report Only"
        Me.OPT_IncludeCost_CostReportOnly.UseVisualStyleBackColor = False
        '
        'OPT_IncludeCost_DoNotInclude
        '
        Me.OPT_IncludeCost_DoNotInclude.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncludeCost_DoNotInclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncludeCost_DoNotInclude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(10, 19)
        Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
        Me.OPT_IncludeCost_DoNotInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(169, 19)
        Me.OPT_IncludeCost_DoNotInclude.TabIndex = 0
        Me.OPT_IncludeCost_DoNotInclude.TabStop = True
        Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
        Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost"
        Me.OPT_IncludeCost_DoNotInclude.UseVisualStyleBackColor = False
        '
        'LST_PumpList
        '
        Me.LST_PumpList.BackColor = System.Drawing.SystemColors.Window
        Me.LST_PumpList.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_PumpList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_PumpList.Location = New System.Drawing.Point(14, 238)
        Me.LST_PumpList.Name = "LST_PumpList"
        Me.LST_PumpList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_PumpList.SelectedIndexLast = 0
        Me.LST_PumpList.Size = New System.Drawing.Size(329, 43)
        Me.LST_PumpList.TabIndex = 3
        Me.LST_PumpList.Visible = False
        '
        'BTN_SetJctCost
        '
        Me.BTN_SetJctCost.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetJctCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetJctCost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetJctCost.Location = New System.Drawing.Point(361, 142)
        Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
        Me.BTN_SetJctCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetJctCost.Size = New System.Drawing.Size(155, 21)
        Me.BTN_SetJctCost.TabIndex = 6
        Me.BTN_SetJctCost.Text = "Cost Application..."
        Me.BTN_SetJctCost.UseVisualStyleBackColor = False
        '
        'LST_CostsInfo
        '
        Me.LST_CostsInfo.BackColor = System.Drawing.SystemColors.Window
        Me.LST_CostsInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_CostsInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_CostsInfo.Location = New System.Drawing.Point(361, 28)
        Me.LST_CostsInfo.Name = "LST_CostsInfo"
        Me.LST_CostsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_CostsInfo.SelectedIndexLast = 0
        Me.LST_CostsInfo.Size = New System.Drawing.Size(387, 95)
        Me.LST_CostsInfo.TabIndex = 5
        '
        'BTN_SelectConstraint_Invert
        '
        Me.BTN_SelectConstraint_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectConstraint_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectConstraint_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectConstraint_Invert.Location = New System.Drawing.Point(445, 301)
        Me.BTN_SelectConstraint_Invert.Name = "BTN_SelectConstraint_Invert"
        Me.BTN_SelectConstraint_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectConstraint_Invert.Size = New System.Drawing.Size(45, 21)
        Me.BTN_SelectConstraint_Invert.TabIndex = 11
        Me.BTN_SelectConstraint_Invert.Text = "Invert"
        Me.BTN_SelectConstraint_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectConstraint_All
        '
        Me.BTN_SelectConstraint_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectConstraint_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectConstraint_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectConstraint_All.Location = New System.Drawing.Point(361, 301)
        Me.BTN_SelectConstraint_All.Name = "BTN_SelectConstraint_All"
        Me.BTN_SelectConstraint_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectConstraint_All.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectConstraint_All.TabIndex = 9
        Me.BTN_SelectConstraint_All.Text = "All"
        Me.BTN_SelectConstraint_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectConstraint_None
        '
        Me.BTN_SelectConstraint_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectConstraint_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectConstraint_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectConstraint_None.Location = New System.Drawing.Point(403, 301)
        Me.BTN_SelectConstraint_None.Name = "BTN_SelectConstraint_None"
        Me.BTN_SelectConstraint_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectConstraint_None.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectConstraint_None.TabIndex = 10
        Me.BTN_SelectConstraint_None.Text = "None"
        Me.BTN_SelectConstraint_None.UseVisualStyleBackColor = False
        '
        'BTN_SizingSummary
        '
        Me.BTN_SizingSummary.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SizingSummary.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SizingSummary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SizingSummary.Location = New System.Drawing.Point(361, 328)
        Me.BTN_SizingSummary.Name = "BTN_SizingSummary"
        Me.BTN_SizingSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SizingSummary.Size = New System.Drawing.Size(116, 21)
        Me.BTN_SizingSummary.TabIndex = 12
        Me.BTN_SizingSummary.Text = "Sizing Summar&y..."
        Me.BTN_SizingSummary.UseVisualStyleBackColor = False
        '
        'BTN_Constraints
        '
        Me.BTN_Constraints.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Constraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Constraints.Location = New System.Drawing.Point(483, 328)
        Me.BTN_Constraints.Name = "BTN_Constraints"
        Me.BTN_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Constraints.Size = New System.Drawing.Size(118, 21)
        Me.BTN_Constraints.TabIndex = 13
        Me.BTN_Constraints.Text = "Sizing &Parameters..."
        Me.BTN_Constraints.UseVisualStyleBackColor = False
        '
        'LBL_Constraints
        '
        Me.LBL_Constraints.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Constraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Constraints.Location = New System.Drawing.Point(361, 185)
        Me.LBL_Constraints.Name = "LBL_Constraints"
        Me.LBL_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Constraints.Size = New System.Drawing.Size(168, 14)
        Me.LBL_Constraints.TabIndex = 7
        Me.LBL_Constraints.Text = "Design Requirements:"
        '
        'LBL_PumpList
        '
        Me.LBL_PumpList.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PumpList.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PumpList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PumpList.Location = New System.Drawing.Point(16, 221)
        Me.LBL_PumpList.Name = "LBL_PumpList"
        Me.LBL_PumpList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PumpList.Size = New System.Drawing.Size(116, 15)
        Me.LBL_PumpList.TabIndex = 2
        Me.LBL_PumpList.Text = "Pump L&ist:"
        Me.LBL_PumpList.Visible = False
        '
        'LBL_CostDBDesc
        '
        Me.LBL_CostDBDesc.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CostDBDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CostDBDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CostDBDesc.Location = New System.Drawing.Point(361, 12)
        Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
        Me.LBL_CostDBDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CostDBDesc.Size = New System.Drawing.Size(275, 14)
        Me.LBL_CostDBDesc.TabIndex = 4
        Me.LBL_CostDBDesc.Text = "Cost Information:"
        '
        'TAB_Notes
        '
        Me.TAB_Notes.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Notes.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Notes.Controls.Add(Me._FRM_TabFolder_7)
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Size = New System.Drawing.Size(822, 568)
        Me.TAB_Notes.TabVisible = True
        Me.TAB_Notes.Text = "No&tes"
        '
        '_FRM_TabFolder_7
        '
        Me._FRM_TabFolder_7.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_7.Controls.Add(Me.BTN_ClearText)
        Me._FRM_TabFolder_7.Controls.Add(Me.TXT_Notes)
        Me._FRM_TabFolder_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_7.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_7.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_7.Name = "_FRM_TabFolder_7"
        Me._FRM_TabFolder_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_7.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_7.TabIndex = 0
        Me._FRM_TabFolder_7.Text = "Frame1"
        '
        'BTN_ClearText
        '
        Me.BTN_ClearText.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearText.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearText.Location = New System.Drawing.Point(359, 501)
        Me.BTN_ClearText.Name = "BTN_ClearText"
        Me.BTN_ClearText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearText.Size = New System.Drawing.Size(105, 21)
        Me.BTN_ClearText.TabIndex = 1
        Me.BTN_ClearText.Text = "Clear T&ext"
        Me.BTN_ClearText.UseVisualStyleBackColor = False
        '
        'TXT_Notes
        '
        Me.TXT_Notes.AcceptsReturn = True
        Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Notes.Location = New System.Drawing.Point(21, 27)
        Me.TXT_Notes.MaxLength = 0
        Me.TXT_Notes.Multiline = True
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_Notes.Size = New System.Drawing.Size(775, 458)
        Me.TXT_Notes.TabIndex = 0
        '
        'TAB_Status
        '
        Me.TAB_Status.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Status.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_8)
        Me.TAB_Status.Name = "TAB_Status"
        Me.TAB_Status.Size = New System.Drawing.Size(822, 568)
        Me.TAB_Status.TabVisible = True
        Me.TAB_Status.Text = "S&tatus"
        '
        '_FRM_TabFolder_8
        '
        Me._FRM_TabFolder_8.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_8.Controls.Add(Me.PNL_PumpDataSpace)
        Me._FRM_TabFolder_8.Controls.Add(Me.LBL_Status_ConsolData)
        Me._FRM_TabFolder_8.Controls.Add(Me.LST_Undefined)
        Me._FRM_TabFolder_8.Controls.Add(Me.LBL_Undefined)
        Me._FRM_TabFolder_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_8.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_8.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_8.Name = "_FRM_TabFolder_8"
        Me._FRM_TabFolder_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_8.Size = New System.Drawing.Size(822, 568)
        Me._FRM_TabFolder_8.TabIndex = 0
        Me._FRM_TabFolder_8.Text = "Frame1"
        '
        'PNL_PumpDataSpace
        '
        Me.PNL_PumpDataSpace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_PumpDataSpace.Controls.Add(Me.TXT_PumpData)
        Me.PNL_PumpDataSpace.Location = New System.Drawing.Point(21, 33)
        Me.PNL_PumpDataSpace.Name = "PNL_PumpDataSpace"
        Me.PNL_PumpDataSpace.Size = New System.Drawing.Size(775, 241)
        Me.PNL_PumpDataSpace.TabIndex = 3
        '
        'TXT_PumpData
        '
        Me.TXT_PumpData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXT_PumpData.Location = New System.Drawing.Point(0, 0)
        Me.TXT_PumpData.Name = "TXT_PumpData"
        Me.TXT_PumpData.ReadOnly = True
        Me.TXT_PumpData.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedBoth
        Me.TXT_PumpData.Size = New System.Drawing.Size(773, 239)
        Me.TXT_PumpData.TabIndex = 4
        Me.TXT_PumpData.Text = ""
        Me.TXT_PumpData.WordWrap = False
        '
        'LBL_Status_ConsolData
        '
        Me.LBL_Status_ConsolData.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Status_ConsolData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Status_ConsolData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Status_ConsolData.Location = New System.Drawing.Point(18, 11)
        Me.LBL_Status_ConsolData.Name = "LBL_Status_ConsolData"
        Me.LBL_Status_ConsolData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Status_ConsolData.Size = New System.Drawing.Size(207, 18)
        Me.LBL_Status_ConsolData.TabIndex = 2
        Me.LBL_Status_ConsolData.Text = "Property and Behavior Summary:"
        '
        'LST_Undefined
        '
        Me.LST_Undefined.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Undefined.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Undefined.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Undefined.Location = New System.Drawing.Point(21, 314)
        Me.LST_Undefined.Name = "LST_Undefined"
        Me.LST_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Undefined.SelectedIndexLast = 0
        Me.LST_Undefined.Size = New System.Drawing.Size(775, 199)
        Me.LST_Undefined.TabIndex = 1
        '
        'LBL_Undefined
        '
        Me.LBL_Undefined.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Undefined.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Undefined.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Undefined.Location = New System.Drawing.Point(18, 292)
        Me.LBL_Undefined.Name = "LBL_Undefined"
        Me.LBL_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Undefined.Size = New System.Drawing.Size(207, 17)
        Me.LBL_Undefined.TabIndex = 0
        Me.LBL_Undefined.Text = "Undefined &Items:"
        '
        'OPT_Type_CompressorMap
        '
        Me.OPT_Type_CompressorMap.Location = New System.Drawing.Point(0, 0)
        Me.OPT_Type_CompressorMap.Name = "OPT_Type_CompressorMap"
        Me.OPT_Type_CompressorMap.Size = New System.Drawing.Size(104, 24)
        Me.OPT_Type_CompressorMap.TabIndex = 0
        '
        'mForQuadCompare
        '
        Me.mForQuadCompare.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mForQuadCompare.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mHeadVsFlow, Me.mEfficiencyVsFlow, Me.mPowerVsFlow})
        Me.mForQuadCompare.Name = "mForQuadCompare"
        Me.mForQuadCompare.Size = New System.Drawing.Size(200, 70)
        '
        'mHeadVsFlow
        '
        Me.mHeadVsFlow.Name = "mHeadVsFlow"
        Me.mHeadVsFlow.Size = New System.Drawing.Size(199, 22)
        Me.mHeadVsFlow.Text = "Head vs. Flowrate..."
        '
        'mEfficiencyVsFlow
        '
        Me.mEfficiencyVsFlow.Name = "mEfficiencyVsFlow"
        Me.mEfficiencyVsFlow.Size = New System.Drawing.Size(199, 22)
        Me.mEfficiencyVsFlow.Text = "Efficiency vs. Flowrate..."
        '
        'mPowerVsFlow
        '
        Me.mPowerVsFlow.Name = "mPowerVsFlow"
        Me.mPowerVsFlow.Size = New System.Drawing.Size(199, 22)
        Me.mPowerVsFlow.Text = "Power vs. Flowrate..."
        '
        'TXT_RodLength
        '
        Me.TXT_RodLength.AcceptsReturn = True
        Me.TXT_RodLength.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RodLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RodLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RodLength.Location = New System.Drawing.Point(119, 146)
        Me.TXT_RodLength.MaxLength = 0
        Me.TXT_RodLength.Name = "TXT_RodLength"
        Me.TXT_RodLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RodLength.Size = New System.Drawing.Size(64, 20)
        Me.TXT_RodLength.TabIndex = 348
        Me.TXT_RodLength.Visible = False
        '
        'LBL_RodLength
        '
        Me.LBL_RodLength.BackColor = System.Drawing.Color.Transparent
        Me.LBL_RodLength.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RodLength.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RodLength.Location = New System.Drawing.Point(3, 149)
        Me.LBL_RodLength.Name = "LBL_RodLength"
        Me.LBL_RodLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RodLength.Size = New System.Drawing.Size(72, 16)
        Me.LBL_RodLength.TabIndex = 347
        Me.LBL_RodLength.Text = "Rod Length:"
        Me.LBL_RodLength.Visible = False
        '
        'TXT_Stroke
        '
        Me.TXT_Stroke.AcceptsReturn = True
        Me.TXT_Stroke.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Stroke.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Stroke.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Stroke.Location = New System.Drawing.Point(119, 121)
        Me.TXT_Stroke.MaxLength = 0
        Me.TXT_Stroke.Name = "TXT_Stroke"
        Me.TXT_Stroke.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Stroke.Size = New System.Drawing.Size(64, 20)
        Me.TXT_Stroke.TabIndex = 345
        Me.TXT_Stroke.Visible = False
        '
        'LBL_Stroke
        '
        Me.LBL_Stroke.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Stroke.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Stroke.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Stroke.Location = New System.Drawing.Point(3, 124)
        Me.LBL_Stroke.Name = "LBL_Stroke"
        Me.LBL_Stroke.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Stroke.Size = New System.Drawing.Size(41, 19)
        Me.LBL_Stroke.TabIndex = 344
        Me.LBL_Stroke.Text = "Stroke:"
        Me.LBL_Stroke.Visible = False
        '
        'TXT_Bore
        '
        Me.TXT_Bore.AcceptsReturn = True
        Me.TXT_Bore.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Bore.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Bore.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Bore.Location = New System.Drawing.Point(119, 97)
        Me.TXT_Bore.MaxLength = 0
        Me.TXT_Bore.Name = "TXT_Bore"
        Me.TXT_Bore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Bore.Size = New System.Drawing.Size(64, 20)
        Me.TXT_Bore.TabIndex = 342
        Me.TXT_Bore.Visible = False
        '
        'LBL_Bore
        '
        Me.LBL_Bore.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Bore.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Bore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Bore.Location = New System.Drawing.Point(3, 100)
        Me.LBL_Bore.Name = "LBL_Bore"
        Me.LBL_Bore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Bore.Size = New System.Drawing.Size(38, 19)
        Me.LBL_Bore.TabIndex = 341
        Me.LBL_Bore.Text = "Bore:"
        Me.LBL_Bore.Visible = False
        '
        'BTN_Jump
        '
        Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
        Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Jump.Location = New System.Drawing.Point(749, 64)
        Me.BTN_Jump.Name = "BTN_Jump"
        Me.BTN_Jump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Jump.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Jump.TabIndex = 2
        Me.BTN_Jump.Text = "     &Jump..."
        Me.BTN_Jump.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(749, 6)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(749, 35)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(749, 93)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Help.TabIndex = 3
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'TXT_JctNumber
        '
        Me.TXT_JctNumber.AcceptsReturn = True
        Me.TXT_JctNumber.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_JctNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_JctNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_JctNumber.Location = New System.Drawing.Point(126, 12)
        Me.TXT_JctNumber.MaxLength = 0
        Me.TXT_JctNumber.Name = "TXT_JctNumber"
        Me.TXT_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_JctNumber.Size = New System.Drawing.Size(65, 20)
        Me.TXT_JctNumber.TabIndex = 5
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(252, 6)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 6
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'LBL_JctNumber
        '
        Me.LBL_JctNumber.AutoSize = True
        Me.LBL_JctNumber.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_JctNumber.Location = New System.Drawing.Point(19, 16)
        Me.LBL_JctNumber.Name = "LBL_JctNumber"
        Me.LBL_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctNumber.Size = New System.Drawing.Size(47, 13)
        Me.LBL_JctNumber.TabIndex = 4
        Me.LBL_JctNumber.Text = "Num&ber:"
        Me.LBL_JctNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_SameAs
        '
        Me.LBL_SameAs.AutoSize = True
        Me.LBL_SameAs.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SameAs.Location = New System.Drawing.Point(19, 85)
        Me.LBL_SameAs.Name = "LBL_SameAs"
        Me.LBL_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SameAs.Size = New System.Drawing.Size(109, 13)
        Me.LBL_SameAs.TabIndex = 11
        Me.LBL_SameAs.Text = "Copy Data From J&ct..."
        '
        'LBL_Name
        '
        Me.LBL_Name.AutoSize = True
        Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Name.Location = New System.Drawing.Point(19, 39)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Name.Size = New System.Drawing.Size(38, 13)
        Me.LBL_Name.TabIndex = 7
    End Sub
End Class
