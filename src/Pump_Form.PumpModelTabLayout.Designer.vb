Partial Class Pump_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()>
 Private Sub InitializeComponentPart2()
LBL_ConnectedPipe_Downstream.Location = New System.Drawing.Point(133, 29)
LBL_ConnectedPipe_Downstream.Name = "LBL_ConnectedPipe_Downstream"
LBL_ConnectedPipe_Downstream.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_ConnectedPipe_Downstream.Size = New System.Drawing.Size(43, 14)
LBL_ConnectedPipe_Downstream.TabIndex = 3
LBL_ConnectedPipe_Downstream.Text = "2"
LBL_ConnectedPipe_Downstream.TextAlign = System.Drawing.ContentAlignment.TopRight
LBL_ConnectedPipe_Upstream.BackColor = System.Drawing.SystemColors.Control
LBL_ConnectedPipe_Upstream.Cursor = System.Windows.Forms.Cursors.Default
LBL_ConnectedPipe_Upstream.ForeColor = System.Drawing.SystemColors.ControlText
LBL_ConnectedPipe_Upstream.Location = New System.Drawing.Point(133, 11)
LBL_ConnectedPipe_Upstream.Name = "LBL_ConnectedPipe_Upstream"
LBL_ConnectedPipe_Upstream.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_ConnectedPipe_Upstream.Size = New System.Drawing.Size(43, 14)
LBL_ConnectedPipe_Upstream.TabIndex = 1
LBL_ConnectedPipe_Upstream.Text = "1"
LBL_ConnectedPipe_Upstream.TextAlign = System.Drawing.ContentAlignment.TopRight
LBL_DownstreamPipe.AutoSize = True
LBL_DownstreamPipe.BackColor = System.Drawing.Color.Transparent
LBL_DownstreamPipe.Cursor = System.Windows.Forms.Cursors.Default
LBL_DownstreamPipe.ForeColor = System.Drawing.SystemColors.ControlText
LBL_DownstreamPipe.Location = New System.Drawing.Point(8, 29)
LBL_DownstreamPipe.Name = "LBL_DownstreamPipe"
LBL_DownstreamPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_DownstreamPipe.Size = New System.Drawing.Size(93, 13)
LBL_DownstreamPipe.TabIndex = 2
LBL_DownstreamPipe.Text = "Downstream Pipe:"
LBL_UpstreamPipe.AutoSize = True
LBL_UpstreamPipe.BackColor = System.Drawing.Color.Transparent
LBL_UpstreamPipe.Cursor = System.Windows.Forms.Cursors.Default
LBL_UpstreamPipe.ForeColor = System.Drawing.SystemColors.ControlText
LBL_UpstreamPipe.Location = New System.Drawing.Point(8, 11)
LBL_UpstreamPipe.Name = "LBL_UpstreamPipe"
LBL_UpstreamPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_UpstreamPipe.Size = New System.Drawing.Size(79, 13)
LBL_UpstreamPipe.TabIndex = 0
LBL_UpstreamPipe.Text = "Upstream Pipe:"
TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
TAB_Specs.Controls.Add(TAB_PumpModel)
TAB_Specs.Controls.Add(TAB_VariableSpeed)
TAB_Specs.Controls.Add(TAB_Thermal)
TAB_Specs.Controls.Add(TAB_DeRating)
TAB_Specs.Controls.Add(TAB_Transient)
TAB_Specs.Controls.Add(TAB_Optional)
TAB_Specs.Controls.Add(TAB_DesignAlerts)
TAB_Specs.Controls.Add(TAB_Sizing)
TAB_Specs.Controls.Add(TAB_Notes)
TAB_Specs.Controls.Add(TAB_Status)
TAB_Specs.ImageList = Nothing
TAB_Specs.Location = New System.Drawing.Point(12, 127)
TAB_Specs.Name = "TAB_Specs"
TAB_Specs.SelectedIndex = 0
TAB_Specs.SelectedTab = TAB_PumpModel
TAB_Specs.SelectedTabPage = TAB_PumpModel
TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
TAB_Specs.ShowTabs = True
TAB_Specs.Size = New System.Drawing.Size(824, 593)
TAB_Specs.TabIndex = 15
TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {TAB_PumpModel, TAB_VariableSpeed, TAB_Thermal, TAB_DeRating, TAB_Transient, TAB_Optional, TAB_DesignAlerts, TAB_Sizing, TAB_Notes, TAB_Status})
TAB_Specs.TabsSpacing = 0
TAB_PumpModel.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
TAB_PumpModel.Appearance.PageClient.Options.UseBackColor = True
TAB_PumpModel.Controls.Add(_FRM_TabFolder_0)
TAB_PumpModel.Name = "TAB_PumpModel"
TAB_PumpModel.Size = New System.Drawing.Size(822, 568)
TAB_PumpModel.TabVisible = True
TAB_PumpModel.Text = "Pump Mode&l"
_FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
_FRM_TabFolder_0.Controls.Add(LBL_PAT)
_FRM_TabFolder_0.Controls.Add(OPT_Category_PAT)
_FRM_TabFolder_0.Controls.Add(FRM_PumpSizing)
_FRM_TabFolder_0.Controls.Add(LBL_Fan)
_FRM_TabFolder_0.Controls.Add(FRM_InterstageBleedFlow)
_FRM_TabFolder_0.Controls.Add(OPT_Category_Fan)
_FRM_TabFolder_0.Controls.Add(FRM_SubmergedPump)
_FRM_TabFolder_0.Controls.Add(FRM_Stagnation)
_FRM_TabFolder_0.Controls.Add(CHK_PreventBackRotation)
_FRM_TabFolder_0.Controls.Add(FRM_CompressionThermodynamics)
_FRM_TabFolder_0.Controls.Add(FRM_PipingGroup)
_FRM_TabFolder_0.Controls.Add(FRM_ImpellerRatio)
_FRM_TabFolder_0.Controls.Add(LBL_PD)
_FRM_TabFolder_0.Controls.Add(LBL_Centrifugal)
_FRM_TabFolder_0.Controls.Add(OPT_Category_PD)
_FRM_TabFolder_0.Controls.Add(OPT_Category_Centrifugal)
_FRM_TabFolder_0.Controls.Add(FRM_Type)
_FRM_TabFolder_0.Controls.Add(FRM_CloseVelocity)
_FRM_TabFolder_0.Controls.Add(FRM_PumpCurve)
_FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
_FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
_FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
_FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
_FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
_FRM_TabFolder_0.Size = New System.Drawing.Size(822, 568)
_FRM_TabFolder_0.TabIndex = 0
_FRM_TabFolder_0.Text = "Frame1"
LBL_PAT.Location = New System.Drawing.Point(137, 75)
LBL_PAT.Name = "LBL_PAT"
LBL_PAT.Size = New System.Drawing.Size(81, 29)
LBL_PAT.TabIndex = 35
LBL_PAT.Text = "Pump As Turbine"
LBL_PAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
LBL_PAT.Visible = False
OPT_Category_PAT.Appearance = System.Windows.Forms.Appearance.Button
OPT_Category_PAT.BackColor = System.Drawing.SystemColors.Control
OPT_Category_PAT.Cursor = System.Windows.Forms.Cursors.Default
OPT_Category_PAT.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Category_PAT.Location = New System.Drawing.Point(130, 15)
OPT_Category_PAT.Name = "OPT_Category_PAT"
OPT_Category_PAT.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Category_PAT.Size = New System.Drawing.Size(60, 60)
OPT_Category_PAT.TabIndex = 34
OPT_Category_PAT.TabStop = True
OPT_Category_PAT.Tag = "0"
OPT_Category_PAT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
OPT_Category_PAT.UseVisualStyleBackColor = False
OPT_Category_PAT.Visible = False
FRM_PumpSizing.Controls.Add(FRM_PDAccHead)
FRM_PumpSizing.Controls.Add(FRM_FixedCondition)
FRM_PumpSizing.Controls.Add(FRM_AssignedFlowPressure)
FRM_PumpSizing.Location = New System.Drawing.Point(322, 15)
FRM_PumpSizing.Name = "FRM_PumpSizing"
FRM_PumpSizing.Size = New System.Drawing.Size(484, 97)
FRM_PumpSizing.TabIndex = 13
FRM_PumpSizing.TabStop = False
FRM_PumpSizing.Text = "Pump Sizing"
FRM_PDAccHead.AFTLineColor = System.Drawing.Color.LightGray
FRM_PDAccHead.AFTText = "Acceleration Head/Pressure Parameters"
FRM_PDAccHead.Controls.Add(LBL_PDSpeedUnits)
FRM_PDAccHead.Controls.Add(TXT_AccHead_C)
FRM_PDAccHead.Controls.Add(TXT_AccHead_K)
FRM_PDAccHead.Controls.Add(BTN_PDAccHead_Help)
FRM_PDAccHead.Controls.Add(CMB_AccHead_FluidType)
FRM_PDAccHead.Controls.Add(TXT_AccHead_SpeedRPM)
FRM_PDAccHead.Controls.Add(LBL_AccHead_PDSpeed)
FRM_PDAccHead.Controls.Add(CMB_AccHead_PumpType)
FRM_PDAccHead.Controls.Add(LBL_AccHead_C)
FRM_PDAccHead.Controls.Add(LBL_AccHead_K)
FRM_PDAccHead.Location = New System.Drawing.Point(10, 243)
FRM_PDAccHead.Name = "FRM_PDAccHead"
FRM_PDAccHead.Size = New System.Drawing.Size(332, 111)
FRM_PDAccHead.TabIndex = 3
FRM_PDAccHead.Text = "Acceleration Head/Pressure Parameters"
LBL_PDSpeedUnits.BackColor = System.Drawing.Color.Transparent
LBL_PDSpeedUnits.CausesValidation = False
LBL_PDSpeedUnits.Cursor = System.Windows.Forms.Cursors.Default
LBL_PDSpeedUnits.ForeColor = System.Drawing.SystemColors.ControlText
LBL_PDSpeedUnits.Location = New System.Drawing.Point(156, 86)
LBL_PDSpeedUnits.Name = "LBL_PDSpeedUnits"
LBL_PDSpeedUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_PDSpeedUnits.Size = New System.Drawing.Size(30, 17)
LBL_PDSpeedUnits.TabIndex = 13
LBL_PDSpeedUnits.Text = "rpm"
TXT_AccHead_C.AcceptsReturn = True
TXT_AccHead_C.BackColor = System.Drawing.SystemColors.Window
TXT_AccHead_C.Cursor = System.Windows.Forms.Cursors.Arrow
TXT_AccHead_C.ForeColor = System.Drawing.SystemColors.WindowText
TXT_AccHead_C.Location = New System.Drawing.Point(245, 30)
TXT_AccHead_C.MaxLength = 0
TXT_AccHead_C.Name = "TXT_AccHead_C"
TXT_AccHead_C.ReadOnly = True
TXT_AccHead_C.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_AccHead_C.Size = New System.Drawing.Size(43, 20)
TXT_AccHead_C.TabIndex = 12
TXT_AccHead_K.AcceptsReturn = True
TXT_AccHead_K.BackColor = System.Drawing.SystemColors.Window
TXT_AccHead_K.Cursor = System.Windows.Forms.Cursors.Arrow
TXT_AccHead_K.ForeColor = System.Drawing.SystemColors.WindowText
TXT_AccHead_K.Location = New System.Drawing.Point(245, 56)
TXT_AccHead_K.MaxLength = 0
TXT_AccHead_K.Name = "TXT_AccHead_K"
TXT_AccHead_K.ReadOnly = True
TXT_AccHead_K.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_AccHead_K.Size = New System.Drawing.Size(43, 20)
TXT_AccHead_K.TabIndex = 11
BTN_PDAccHead_Help.BackColor = System.Drawing.SystemColors.Control
BTN_PDAccHead_Help.Cursor = System.Windows.Forms.Cursors.Default
BTN_PDAccHead_Help.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
BTN_PDAccHead_Help.ForeColor = System.Drawing.SystemColors.ControlText
BTN_PDAccHead_Help.Location = New System.Drawing.Point(308, 15)
BTN_PDAccHead_Help.Name = "BTN_PDAccHead_Help"
BTN_PDAccHead_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
BTN_PDAccHead_Help.Size = New System.Drawing.Size(20, 20)
BTN_PDAccHead_Help.TabIndex = 10
BTN_PDAccHead_Help.Text = "?"
BTN_PDAccHead_Help.UseVisualStyleBackColor = False
CMB_AccHead_FluidType.BackColor = System.Drawing.SystemColors.Control
CMB_AccHead_FluidType.Cursor = System.Windows.Forms.Cursors.Default
CMB_AccHead_FluidType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_AccHead_FluidType.ForeColor = System.Drawing.SystemColors.WindowText
CMB_AccHead_FluidType.Location = New System.Drawing.Point(103, 56)
CMB_AccHead_FluidType.MaxDropDownItems = 10
CMB_AccHead_FluidType.Name = "CMB_AccHead_FluidType"
CMB_AccHead_FluidType.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_AccHead_FluidType.Size = New System.Drawing.Size(137, 21)
CMB_AccHead_FluidType.TabIndex = 8
TXT_AccHead_SpeedRPM.AcceptsReturn = True
TXT_AccHead_SpeedRPM.AccessibleName = ")"
TXT_AccHead_SpeedRPM.BackColor = System.Drawing.SystemColors.Window
TXT_AccHead_SpeedRPM.Cursor = System.Windows.Forms.Cursors.Arrow
TXT_AccHead_SpeedRPM.ForeColor = System.Drawing.SystemColors.WindowText
TXT_AccHead_SpeedRPM.Location = New System.Drawing.Point(103, 83)
TXT_AccHead_SpeedRPM.MaxLength = 0
TXT_AccHead_SpeedRPM.Name = "TXT_AccHead_SpeedRPM"
TXT_AccHead_SpeedRPM.ReadOnly = True
TXT_AccHead_SpeedRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_AccHead_SpeedRPM.Size = New System.Drawing.Size(49, 20)
TXT_AccHead_SpeedRPM.TabIndex = 6
LBL_AccHead_PDSpeed.BackColor = System.Drawing.Color.Transparent
LBL_AccHead_PDSpeed.CausesValidation = False
LBL_AccHead_PDSpeed.Cursor = System.Windows.Forms.Cursors.Default
LBL_AccHead_PDSpeed.ForeColor = System.Drawing.SystemColors.ControlText
LBL_AccHead_PDSpeed.Location = New System.Drawing.Point(8, 86)
LBL_AccHead_PDSpeed.Name = "LBL_AccHead_PDSpeed"
LBL_AccHead_PDSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_AccHead_PDSpeed.Size = New System.Drawing.Size(104, 17)
LBL_AccHead_PDSpeed.TabIndex = 5
LBL_AccHead_PDSpeed.Text = "Pump Speed:"
CMB_AccHead_PumpType.BackColor = System.Drawing.SystemColors.Control
CMB_AccHead_PumpType.Cursor = System.Windows.Forms.Cursors.Default
CMB_AccHead_PumpType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_AccHead_PumpType.ForeColor = System.Drawing.SystemColors.WindowText
CMB_AccHead_PumpType.Location = New System.Drawing.Point(103, 29)
CMB_AccHead_PumpType.MaxDropDownItems = 10
CMB_AccHead_PumpType.Name = "CMB_AccHead_PumpType"
CMB_AccHead_PumpType.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_AccHead_PumpType.Size = New System.Drawing.Size(137, 21)
CMB_AccHead_PumpType.TabIndex = 1
LBL_AccHead_C.BackColor = System.Drawing.Color.Transparent
LBL_AccHead_C.Cursor = System.Windows.Forms.Cursors.Default
LBL_AccHead_C.ForeColor = System.Drawing.SystemColors.ControlText
LBL_AccHead_C.Location = New System.Drawing.Point(11, 32)
LBL_AccHead_C.Name = "LBL_AccHead_C"
LBL_AccHead_C.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_AccHead_C.Size = New System.Drawing.Size(107, 17)
LBL_AccHead_C.TabIndex = 0
LBL_AccHead_C.Text = "Type of Pump (C):"
LBL_AccHead_K.BackColor = System.Drawing.Color.Transparent
LBL_AccHead_K.Cursor = System.Windows.Forms.Cursors.Default
LBL_AccHead_K.ForeColor = System.Drawing.SystemColors.ControlText
LBL_AccHead_K.Location = New System.Drawing.Point(11, 59)
LBL_AccHead_K.Name = "LBL_AccHead_K"
LBL_AccHead_K.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_AccHead_K.Size = New System.Drawing.Size(46, 17)
LBL_AccHead_K.TabIndex = 9
LBL_AccHead_K.Text = "K:"
FRM_FixedCondition.Controls.Add(OPT_Type_VolumetricFlowFixed)
FRM_FixedCondition.Controls.Add(OPT_Type_PressureRiseFixed)
FRM_FixedCondition.Controls.Add(OPT_Type_HeadRiseFixed)
FRM_FixedCondition.Controls.Add(OPT_Type_FixedCompressionRatio)
FRM_FixedCondition.Controls.Add(OPT_Type_MassFlowFixed)
FRM_FixedCondition.Location = New System.Drawing.Point(10, 19)
FRM_FixedCondition.Name = "FRM_FixedCondition"
FRM_FixedCondition.Size = New System.Drawing.Size(148, 116)
FRM_FixedCondition.TabIndex = 0
FRM_FixedCondition.TabStop = False
FRM_FixedCondition.Text = "Parameter"
OPT_Type_VolumetricFlowFixed.BackColor = System.Drawing.SystemColors.Control
OPT_Type_VolumetricFlowFixed.Cursor = System.Windows.Forms.Cursors.Default
OPT_Type_VolumetricFlowFixed.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Type_VolumetricFlowFixed.Location = New System.Drawing.Point(9, 19)
OPT_Type_VolumetricFlowFixed.Name = "OPT_Type_VolumetricFlowFixed"
OPT_Type_VolumetricFlowFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Type_VolumetricFlowFixed.Size = New System.Drawing.Size(130, 18)
OPT_Type_VolumetricFlowFixed.TabIndex = 0
OPT_Type_VolumetricFlowFixed.TabStop = True
OPT_Type_VolumetricFlowFixed.Tag = "1"
OPT_Type_VolumetricFlowFixed.Text = "Volumetric Flow Rate"
OPT_Type_VolumetricFlowFixed.UseVisualStyleBackColor = False
OPT_Type_PressureRiseFixed.BackColor = System.Drawing.SystemColors.Control
OPT_Type_PressureRiseFixed.Cursor = System.Windows.Forms.Cursors.Default
OPT_Type_PressureRiseFixed.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Type_PressureRiseFixed.Location = New System.Drawing.Point(9, 75)
OPT_Type_PressureRiseFixed.Name = "OPT_Type_PressureRiseFixed"
OPT_Type_PressureRiseFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Type_PressureRiseFixed.Size = New System.Drawing.Size(130, 18)
OPT_Type_PressureRiseFixed.TabIndex = 3
OPT_Type_PressureRiseFixed.TabStop = True
OPT_Type_PressureRiseFixed.Tag = "4"
OPT_Type_PressureRiseFixed.Text = "Pressure Rise"
OPT_Type_PressureRiseFixed.UseVisualStyleBackColor = False
OPT_Type_HeadRiseFixed.BackColor = System.Drawing.SystemColors.Control
OPT_Type_HeadRiseFixed.Cursor = System.Windows.Forms.Cursors.Default
OPT_Type_HeadRiseFixed.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Type_HeadRiseFixed.Location = New System.Drawing.Point(9, 57)
OPT_Type_HeadRiseFixed.Name = "OPT_Type_HeadRiseFixed"
OPT_Type_HeadRiseFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Type_HeadRiseFixed.Size = New System.Drawing.Size(130, 18)
OPT_Type_HeadRiseFixed.TabIndex = 2
OPT_Type_HeadRiseFixed.TabStop = True
OPT_Type_HeadRiseFixed.Tag = "3"
OPT_Type_HeadRiseFixed.Text = "Head Rise"
OPT_Type_HeadRiseFixed.UseVisualStyleBackColor = False
OPT_Type_FixedCompressionRatio.BackColor = System.Drawing.SystemColors.Control
OPT_Type_FixedCompressionRatio.Cursor = System.Windows.Forms.Cursors.Default
OPT_Type_FixedCompressionRatio.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Type_FixedCompressionRatio.Location = New System.Drawing.Point(9, 93)
OPT_Type_FixedCompressionRatio.Name = "OPT_Type_FixedCompressionRatio"
OPT_Type_FixedCompressionRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Type_FixedCompressionRatio.Size = New System.Drawing.Size(130, 18)
OPT_Type_FixedCompressionRatio.TabIndex = 4
OPT_Type_FixedCompressionRatio.TabStop = True
OPT_Type_FixedCompressionRatio.Tag = "5"
OPT_Type_FixedCompressionRatio.Text = "Compression Ratio"
OPT_Type_FixedCompressionRatio.UseVisualStyleBackColor = False
OPT_Type_FixedCompressionRatio.Visible = False
OPT_Type_MassFlowFixed.BackColor = System.Drawing.SystemColors.Control
OPT_Type_MassFlowFixed.Cursor = System.Windows.Forms.Cursors.Default
OPT_Type_MassFlowFixed.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Type_MassFlowFixed.Location = New System.Drawing.Point(9, 38)
OPT_Type_MassFlowFixed.Name = "OPT_Type_MassFlowFixed"
OPT_Type_MassFlowFixed.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Type_MassFlowFixed.Size = New System.Drawing.Size(130, 18)
OPT_Type_MassFlowFixed.TabIndex = 1
OPT_Type_MassFlowFixed.TabStop = True
OPT_Type_MassFlowFixed.Tag = "2"
OPT_Type_MassFlowFixed.Text = "Mass Flow Rate"
OPT_Type_MassFlowFixed.UseVisualStyleBackColor = False
FRM_AssignedFlowPressure.BackColor = System.Drawing.SystemColors.Control
FRM_AssignedFlowPressure.Controls.Add(OPT_FixedCond_Periodic_Simple)
FRM_AssignedFlowPressure.Controls.Add(OPT_FixedCond_Fixed)
FRM_AssignedFlowPressure.Controls.Add(CMB_FlowTypeSlurry)
FRM_AssignedFlowPressure.Controls.Add(TXT_NominalNPSH)
FRM_AssignedFlowPressure.Controls.Add(CMB_NominalNPSHUnits)
FRM_AssignedFlowPressure.Controls.Add(TXT_NominalEfficiency)
FRM_AssignedFlowPressure.Controls.Add(CMB_NominalEfficiencyUnits)
FRM_AssignedFlowPressure.Controls.Add(CMB_FlowPressureUnits)
FRM_AssignedFlowPressure.Controls.Add(TXT_AssignedFlowPressure)
FRM_AssignedFlowPressure.Controls.Add(LBL_NominalNPSHOption)
FRM_AssignedFlowPressure.Controls.Add(LBL_NominalEfficiencyOption)
FRM_AssignedFlowPressure.Controls.Add(LBL_NominalNPSH)
FRM_AssignedFlowPressure.Controls.Add(LBL_NominalEfficiency)
FRM_AssignedFlowPressure.Controls.Add(LBL_AssignedFlowPressure)
FRM_AssignedFlowPressure.ForeColor = System.Drawing.SystemColors.ControlText
FRM_AssignedFlowPressure.Location = New System.Drawing.Point(10, 142)
FRM_AssignedFlowPressure.Name = "FRM_AssignedFlowPressure"
FRM_AssignedFlowPressure.Padding = New System.Windows.Forms.Padding(0)
FRM_AssignedFlowPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
FRM_AssignedFlowPressure.Size = New System.Drawing.Size(465, 99)
FRM_AssignedFlowPressure.TabIndex = 2
FRM_AssignedFlowPressure.TabStop = False
FRM_AssignedFlowPressure.Text = "Fixed Condition"
OPT_FixedCond_Periodic_Simple.AutoSize = True
OPT_FixedCond_Periodic_Simple.Location = New System.Drawing.Point(355, 65)
OPT_FixedCond_Periodic_Simple.Name = "OPT_FixedCond_Periodic_Simple"
OPT_FixedCond_Periodic_Simple.Size = New System.Drawing.Size(101, 17)
OPT_FixedCond_Periodic_Simple.TabIndex = 13
OPT_FixedCond_Periodic_Simple.TabStop = True
OPT_FixedCond_Periodic_Simple.Text = "Periodic (simple)"
OPT_FixedCond_Periodic_Simple.UseVisualStyleBackColor = True
OPT_FixedCond_Periodic_Simple.Visible = False
OPT_FixedCond_Fixed.AutoSize = True
OPT_FixedCond_Fixed.Location = New System.Drawing.Point(355, 47)
OPT_FixedCond_Fixed.Name = "OPT_FixedCond_Fixed"
OPT_FixedCond_Fixed.Size = New System.Drawing.Size(58, 17)
OPT_FixedCond_Fixed.TabIndex = 12
OPT_FixedCond_Fixed.TabStop = True
OPT_FixedCond_Fixed.Text = "Steady"
OPT_FixedCond_Fixed.UseVisualStyleBackColor = True
OPT_FixedCond_Fixed.Visible = False
CMB_FlowTypeSlurry.BackColor = System.Drawing.SystemColors.Window
CMB_FlowTypeSlurry.Cursor = System.Windows.Forms.Cursors.Default
CMB_FlowTypeSlurry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_FlowTypeSlurry.ForeColor = System.Drawing.SystemColors.WindowText
CMB_FlowTypeSlurry.Location = New System.Drawing.Point(280, 19)
CMB_FlowTypeSlurry.Name = "CMB_FlowTypeSlurry"
CMB_FlowTypeSlurry.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_FlowTypeSlurry.Size = New System.Drawing.Size(109, 21)
CMB_FlowTypeSlurry.TabIndex = 3
CMB_FlowTypeSlurry.Visible = False
TXT_NominalNPSH.AcceptsReturn = True
TXT_NominalNPSH.BackColor = System.Drawing.SystemColors.Window
TXT_NominalNPSH.Cursor = System.Windows.Forms.Cursors.IBeam
TXT_NominalNPSH.ForeColor = System.Drawing.SystemColors.WindowText
TXT_NominalNPSH.Location = New System.Drawing.Point(112, 65)
TXT_NominalNPSH.MaxLength = 0
TXT_NominalNPSH.Name = "TXT_NominalNPSH"
TXT_NominalNPSH.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_NominalNPSH.Size = New System.Drawing.Size(64, 20)
TXT_NominalNPSH.TabIndex = 9
CMB_NominalNPSHUnits.BackColor = System.Drawing.SystemColors.Window
CMB_NominalNPSHUnits.Cursor = System.Windows.Forms.Cursors.Default
CMB_NominalNPSHUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_NominalNPSHUnits.ForeColor = System.Drawing.SystemColors.WindowText
CMB_NominalNPSHUnits.Location = New System.Drawing.Point(182, 65)
CMB_NominalNPSHUnits.Name = "CMB_NominalNPSHUnits"
CMB_NominalNPSHUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_NominalNPSHUnits.Size = New System.Drawing.Size(93, 21)
CMB_NominalNPSHUnits.TabIndex = 10
TXT_NominalEfficiency.AcceptsReturn = True
TXT_NominalEfficiency.BackColor = System.Drawing.SystemColors.Window
TXT_NominalEfficiency.Cursor = System.Windows.Forms.Cursors.IBeam
TXT_NominalEfficiency.ForeColor = System.Drawing.SystemColors.WindowText
TXT_NominalEfficiency.Location = New System.Drawing.Point(112, 42)
TXT_NominalEfficiency.MaxLength = 0
TXT_NominalEfficiency.Name = "TXT_NominalEfficiency"
TXT_NominalEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_NominalEfficiency.Size = New System.Drawing.Size(64, 20)
TXT_NominalEfficiency.TabIndex = 5
CMB_NominalEfficiencyUnits.BackColor = System.Drawing.SystemColors.Window
CMB_NominalEfficiencyUnits.Cursor = System.Windows.Forms.Cursors.Default
CMB_NominalEfficiencyUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_NominalEfficiencyUnits.ForeColor = System.Drawing.SystemColors.WindowText
CMB_NominalEfficiencyUnits.Location = New System.Drawing.Point(182, 42)
CMB_NominalEfficiencyUnits.Name = "CMB_NominalEfficiencyUnits"
CMB_NominalEfficiencyUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_NominalEfficiencyUnits.Size = New System.Drawing.Size(93, 21)
CMB_NominalEfficiencyUnits.TabIndex = 6
CMB_FlowPressureUnits.BackColor = System.Drawing.SystemColors.Window
CMB_FlowPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
CMB_FlowPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_FlowPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
CMB_FlowPressureUnits.Location = New System.Drawing.Point(182, 19)
CMB_FlowPressureUnits.Name = "CMB_FlowPressureUnits"
CMB_FlowPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_FlowPressureUnits.Size = New System.Drawing.Size(93, 21)
CMB_FlowPressureUnits.TabIndex = 2
TXT_AssignedFlowPressure.AcceptsReturn = True
TXT_AssignedFlowPressure.BackColor = System.Drawing.SystemColors.Window
TXT_AssignedFlowPressure.Cursor = System.Windows.Forms.Cursors.IBeam
TXT_AssignedFlowPressure.ForeColor = System.Drawing.SystemColors.WindowText
TXT_AssignedFlowPressure.Location = New System.Drawing.Point(112, 19)
TXT_AssignedFlowPressure.MaxLength = 0
TXT_AssignedFlowPressure.Name = "TXT_AssignedFlowPressure"
TXT_AssignedFlowPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_AssignedFlowPressure.Size = New System.Drawing.Size(64, 20)
TXT_AssignedFlowPressure.TabIndex = 1
LBL_NominalNPSHOption.BackColor = System.Drawing.SystemColors.Control
LBL_NominalNPSHOption.Cursor = System.Windows.Forms.Cursors.Default
LBL_NominalNPSHOption.ForeColor = System.Drawing.SystemColors.ControlText
LBL_NominalNPSHOption.Location = New System.Drawing.Point(278, 68)
LBL_NominalNPSHOption.Name = "LBL_NominalNPSHOption"
LBL_NominalNPSHOption.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_NominalNPSHOption.Size = New System.Drawing.Size(53, 19)
LBL_NominalNPSHOption.TabIndex = 11
LBL_NominalNPSHOption.Text = "(optional)"
LBL_NominalEfficiencyOption.BackColor = System.Drawing.SystemColors.Control
LBL_NominalEfficiencyOption.Cursor = System.Windows.Forms.Cursors.Default
LBL_NominalEfficiencyOption.ForeColor = System.Drawing.SystemColors.ControlText
LBL_NominalEfficiencyOption.Location = New System.Drawing.Point(278, 45)
LBL_NominalEfficiencyOption.Name = "LBL_NominalEfficiencyOption"
LBL_NominalEfficiencyOption.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_NominalEfficiencyOption.Size = New System.Drawing.Size(53, 19)
LBL_NominalEfficiencyOption.TabIndex = 7
LBL_NominalEfficiencyOption.Text = "(optional)"
LBL_NominalNPSH.BackColor = System.Drawing.Color.Transparent
LBL_NominalNPSH.Cursor = System.Windows.Forms.Cursors.Default
LBL_NominalNPSH.ForeColor = System.Drawing.SystemColors.ControlText
LBL_NominalNPSH.Location = New System.Drawing.Point(8, 70)
LBL_NominalNPSH.Name = "LBL_NominalNPSH"
LBL_NominalNPSH.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_NominalNPSH.Size = New System.Drawing.Size(125, 19)
LBL_NominalNPSH.TabIndex = 8
LBL_NominalNPSH.Text = "&Nominal NPSHR:"
LBL_NominalEfficiency.BackColor = System.Drawing.Color.Transparent
LBL_NominalEfficiency.Cursor = System.Windows.Forms.Cursors.Default
LBL_NominalEfficiency.ForeColor = System.Drawing.SystemColors.ControlText
LBL_NominalEfficiency.Location = New System.Drawing.Point(8, 46)
LBL_NominalEfficiency.Name = "LBL_NominalEfficiency"
LBL_NominalEfficiency.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_NominalEfficiency.Size = New System.Drawing.Size(125, 19)
LBL_NominalEfficiency.TabIndex = 4
LBL_NominalEfficiency.Text = "Nominal Efficienc&y:"
LBL_AssignedFlowPressure.BackColor = System.Drawing.Color.Transparent
LBL_AssignedFlowPressure.Cursor = System.Windows.Forms.Cursors.Default
LBL_AssignedFlowPressure.ForeColor = System.Drawing.SystemColors.ControlText
LBL_AssignedFlowPressure.Location = New System.Drawing.Point(8, 23)
LBL_AssignedFlowPressure.Name = "LBL_AssignedFlowPressure"
LBL_AssignedFlowPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_AssignedFlowPressure.Size = New System.Drawing.Size(125, 19)
LBL_AssignedFlowPressure.TabIndex = 0
LBL_AssignedFlowPressure.Text = "Assigned &Flow:"
LBL_Fan.Location = New System.Drawing.Point(138, 76)
LBL_Fan.Name = "LBL_Fan"
LBL_Fan.Size = New System.Drawing.Size(60, 22)
LBL_Fan.TabIndex = 17
LBL_Fan.Text = "Fan"
LBL_Fan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
FRM_InterstageBleedFlow.AFTLineColor = System.Drawing.Color.LightGray
FRM_InterstageBleedFlow.AFTText = "Interstage Bleed/Takeoff Flow"
FRM_InterstageBleedFlow.Controls.Add(BTN_Help_TakeoffFlow)
FRM_InterstageBleedFlow.Controls.Add(Label4)
FRM_InterstageBleedFlow.Controls.Add(Label2)
FRM_InterstageBleedFlow.Controls.Add(OPT_DownstreamJct)
FRM_InterstageBleedFlow.Controls.Add(OPT_UpstreamJct)
FRM_InterstageBleedFlow.Controls.Add(BTN_JumpToDischarge)
FRM_InterstageBleedFlow.Controls.Add(CMB_SelectUpstreamJct)
FRM_InterstageBleedFlow.Controls.Add(BTN_JumpToSuction)
FRM_InterstageBleedFlow.Controls.Add(CMB_SelectDownstreamJct)
FRM_InterstageBleedFlow.Controls.Add(Label1)
FRM_InterstageBleedFlow.Controls.Add(PIC_MultiStagePump)
FRM_InterstageBleedFlow.Location = New System.Drawing.Point(12, 234)
FRM_InterstageBleedFlow.Name = "FRM_InterstageBleedFlow"
FRM_InterstageBleedFlow.Size = New System.Drawing.Size(296, 164)
FRM_InterstageBleedFlow.TabIndex = 7
FRM_InterstageBleedFlow.Text = "Interstage Bleed/Takeoff Flow"
BTN_Help_TakeoffFlow.BackColor = System.Drawing.SystemColors.Control
BTN_Help_TakeoffFlow.Cursor = System.Windows.Forms.Cursors.Default
BTN_Help_TakeoffFlow.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
BTN_Help_TakeoffFlow.ForeColor = System.Drawing.SystemColors.ControlText
BTN_Help_TakeoffFlow.Location = New System.Drawing.Point(271, 16)
BTN_Help_TakeoffFlow.Name = "BTN_Help_TakeoffFlow"
BTN_Help_TakeoffFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
BTN_Help_TakeoffFlow.Size = New System.Drawing.Size(20, 20)
BTN_Help_TakeoffFlow.TabIndex = 2
BTN_Help_TakeoffFlow.Text = "i"
BTN_Help_TakeoffFlow.UseVisualStyleBackColor = False
Label4.BackColor = System.Drawing.Color.Transparent
Label4.CausesValidation = False
Label4.Cursor = System.Windows.Forms.Cursors.Default
Label4.ForeColor = System.Drawing.SystemColors.ControlText
Label4.Location = New System.Drawing.Point(67, 28)
Label4.Name = "Label4"
Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
Label4.Size = New System.Drawing.Size(77, 17)
Label4.TabIndex = 328
Label4.Text = "Bleed/Takeoff"
Label2.BackColor = System.Drawing.Color.Transparent
Label2.CausesValidation = False
Label2.Cursor = System.Windows.Forms.Cursors.Default
Label2.ForeColor = System.Drawing.SystemColors.ControlText
Label2.Location = New System.Drawing.Point(186, 31)
Label2.Name = "Label2"
Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
Label2.Size = New System.Drawing.Size(57, 17)
Label2.TabIndex = 327
Label2.Text = "Discharge"
OPT_DownstreamJct.Appearance = System.Windows.Forms.Appearance.Button
OPT_DownstreamJct.BackColor = System.Drawing.SystemColors.Control
OPT_DownstreamJct.Cursor = System.Windows.Forms.Cursors.Default
OPT_DownstreamJct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
OPT_DownstreamJct.ForeColor = System.Drawing.SystemColors.ControlText
OPT_DownstreamJct.Location = New System.Drawing.Point(149, 51)
OPT_DownstreamJct.Name = "OPT_DownstreamJct"
OPT_DownstreamJct.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_DownstreamJct.Size = New System.Drawing.Size(60, 60)
OPT_DownstreamJct.TabIndex = 322
OPT_DownstreamJct.Tag = "0"
OPT_DownstreamJct.UseVisualStyleBackColor = False
OPT_UpstreamJct.Appearance = System.Windows.Forms.Appearance.Button
OPT_UpstreamJct.BackColor = System.Drawing.SystemColors.Control
OPT_UpstreamJct.Cursor = System.Windows.Forms.Cursors.Default
OPT_UpstreamJct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
OPT_UpstreamJct.ForeColor = System.Drawing.SystemColors.ControlText
OPT_UpstreamJct.Location = New System.Drawing.Point(90, 51)
OPT_UpstreamJct.Name = "OPT_UpstreamJct"
OPT_UpstreamJct.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_UpstreamJct.Size = New System.Drawing.Size(60, 60)
OPT_UpstreamJct.TabIndex = 320
OPT_UpstreamJct.TabStop = True
OPT_UpstreamJct.Tag = "0"
OPT_UpstreamJct.UseVisualStyleBackColor = False
BTN_JumpToDischarge.BackColor = System.Drawing.SystemColors.Control
BTN_JumpToDischarge.Cursor = System.Windows.Forms.Cursors.Default
BTN_JumpToDischarge.ForeColor = System.Drawing.SystemColors.ControlText
BTN_JumpToDischarge.Location = New System.Drawing.Point(19, 135)
BTN_JumpToDischarge.Name = "BTN_JumpToDischarge"
BTN_JumpToDischarge.RightToLeft = System.Windows.Forms.RightToLeft.No
BTN_JumpToDischarge.Size = New System.Drawing.Size(63, 23)
BTN_JumpToDischarge.TabIndex = 323
BTN_JumpToDischarge.Text = "Jump >>"
BTN_JumpToDischarge.UseVisualStyleBackColor = False
CMB_SelectUpstreamJct.BackColor = System.Drawing.SystemColors.Control
CMB_SelectUpstreamJct.Cursor = System.Windows.Forms.Cursors.Default
CMB_SelectUpstreamJct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_SelectUpstreamJct.ForeColor = System.Drawing.SystemColors.WindowText
CMB_SelectUpstreamJct.Items.AddRange(New Object() {"J1"})
CMB_SelectUpstreamJct.Location = New System.Drawing.Point(16, 135)
CMB_SelectUpstreamJct.Name = "CMB_SelectUpstreamJct"
CMB_SelectUpstreamJct.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_SelectUpstreamJct.Size = New System.Drawing.Size(121, 21)
CMB_SelectUpstreamJct.Sorted = True
CMB_SelectUpstreamJct.TabIndex = 3
BTN_JumpToSuction.BackColor = System.Drawing.SystemColors.Control
BTN_JumpToSuction.Cursor = System.Windows.Forms.Cursors.Default
BTN_JumpToSuction.ForeColor = System.Drawing.SystemColors.ControlText
BTN_JumpToSuction.Location = New System.Drawing.Point(155, 135)
BTN_JumpToSuction.Name = "BTN_JumpToSuction"
BTN_JumpToSuction.RightToLeft = System.Windows.Forms.RightToLeft.No
BTN_JumpToSuction.Size = New System.Drawing.Size(63, 23)
BTN_JumpToSuction.TabIndex = 0
BTN_JumpToSuction.Text = "<< Jump"
BTN_JumpToSuction.UseVisualStyleBackColor = False
CMB_SelectDownstreamJct.BackColor = System.Drawing.SystemColors.Control
CMB_SelectDownstreamJct.Cursor = System.Windows.Forms.Cursors.Default
CMB_SelectDownstreamJct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_SelectDownstreamJct.ForeColor = System.Drawing.SystemColors.WindowText
CMB_SelectDownstreamJct.Items.AddRange(New Object() {"J1"})
CMB_SelectDownstreamJct.Location = New System.Drawing.Point(158, 135)
CMB_SelectDownstreamJct.Name = "CMB_SelectDownstreamJct"
CMB_SelectDownstreamJct.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_SelectDownstreamJct.Size = New System.Drawing.Size(118, 21)
CMB_SelectDownstreamJct.Sorted = True
CMB_SelectDownstreamJct.TabIndex = 319
Label1.BackColor = System.Drawing.Color.Transparent
Label1.CausesValidation = False
Label1.Cursor = System.Windows.Forms.Cursors.Default
Label1.ForeColor = System.Drawing.SystemColors.ControlText
Label1.Location = New System.Drawing.Point(60, 113)
Label1.Name = "Label1"
Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Label1.Size = New System.Drawing.Size(43, 17)
Label1.TabIndex = 326
Label1.Text = "Suction"
PIC_MultiStagePump.Cursor = System.Windows.Forms.Cursors.Arrow
PIC_MultiStagePump.Location = New System.Drawing.Point(90, 30)
PIC_MultiStagePump.Name = "PIC_MultiStagePump"
PIC_MultiStagePump.Size = New System.Drawing.Size(120, 90)
PIC_MultiStagePump.TabIndex = 325
PIC_MultiStagePump.TabStop = False
OPT_Category_Fan.Appearance = System.Windows.Forms.Appearance.Button
OPT_Category_Fan.BackColor = System.Drawing.SystemColors.Control
OPT_Category_Fan.Cursor = System.Windows.Forms.Cursors.Default
OPT_Category_Fan.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Category_Fan.Location = New System.Drawing.Point(138, 15)
OPT_Category_Fan.Name = "OPT_Category_Fan"
OPT_Category_Fan.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Category_Fan.Size = New System.Drawing.Size(60, 60)
OPT_Category_Fan.TabIndex = 16
OPT_Category_Fan.TabStop = True
OPT_Category_Fan.Tag = "0"
OPT_Category_Fan.TextAlign = System.Drawing.ContentAlignment.BottomCenter
OPT_Category_Fan.UseVisualStyleBackColor = False
FRM_SubmergedPump.AFTLineColor = System.Drawing.Color.LightGray
FRM_SubmergedPump.AFTText = "Submerged Pump"
FRM_SubmergedPump.BackColor = System.Drawing.SystemColors.Control
FRM_SubmergedPump.Controls.Add(TXT_SubmergedDepth)
FRM_SubmergedPump.Controls.Add(CMB_SubmergedDepthUnits)
FRM_SubmergedPump.Controls.Add(LBL_SubmergedDepth)
FRM_SubmergedPump.Controls.Add(LBL_SubmergedNotAvailable)
FRM_SubmergedPump.Controls.Add(OPT_SubmergedPressureType_Surface)
FRM_SubmergedPump.Controls.Add(TXT_SubmergedTemperature)
FRM_SubmergedPump.Controls.Add(CMB_SubmergedTemperatureUnits)
FRM_SubmergedPump.Controls.Add(LBL_SubmergedTemperature)
FRM_SubmergedPump.Controls.Add(TXT_SubmergedPressure)
FRM_SubmergedPump.Controls.Add(CMB_SubmergedPressureUnits)
FRM_SubmergedPump.Controls.Add(OPT_SubmergedPressureType_Head)
FRM_SubmergedPump.Controls.Add(OPT_SubmergedPressureType_Pressure)
FRM_SubmergedPump.Controls.Add(LBL_SubmergedPressure)
FRM_SubmergedPump.ForeColor = System.Drawing.SystemColors.ControlText
FRM_SubmergedPump.Location = New System.Drawing.Point(12, 425)
FRM_SubmergedPump.Name = "FRM_SubmergedPump"
FRM_SubmergedPump.RightToLeft = System.Windows.Forms.RightToLeft.No
FRM_SubmergedPump.Size = New System.Drawing.Size(296, 124)
FRM_SubmergedPump.TabIndex = 11
TXT_SubmergedDepth.AcceptsReturn = True
TXT_SubmergedDepth.BackColor = System.Drawing.SystemColors.Control
TXT_SubmergedDepth.Cursor = System.Windows.Forms.Cursors.Arrow
TXT_SubmergedDepth.Enabled = False
TXT_SubmergedDepth.ForeColor = System.Drawing.SystemColors.WindowText
TXT_SubmergedDepth.Location = New System.Drawing.Point(121, 72)
TXT_SubmergedDepth.MaxLength = 0
TXT_SubmergedDepth.Name = "TXT_SubmergedDepth"
TXT_SubmergedDepth.ReadOnly = True
TXT_SubmergedDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_SubmergedDepth.Size = New System.Drawing.Size(67, 20)
TXT_SubmergedDepth.TabIndex = 11
CMB_SubmergedDepthUnits.BackColor = System.Drawing.SystemColors.Control
CMB_SubmergedDepthUnits.Cursor = System.Windows.Forms.Cursors.Default
CMB_SubmergedDepthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_SubmergedDepthUnits.Enabled = False
CMB_SubmergedDepthUnits.ForeColor = System.Drawing.SystemColors.WindowText
CMB_SubmergedDepthUnits.Location = New System.Drawing.Point(193, 72)
CMB_SubmergedDepthUnits.Name = "CMB_SubmergedDepthUnits"
CMB_SubmergedDepthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_SubmergedDepthUnits.Size = New System.Drawing.Size(96, 21)
CMB_SubmergedDepthUnits.TabIndex = 12
LBL_SubmergedDepth.BackColor = System.Drawing.Color.Transparent
LBL_SubmergedDepth.Cursor = System.Windows.Forms.Cursors.Default
LBL_SubmergedDepth.ForeColor = System.Drawing.SystemColors.ControlText
LBL_SubmergedDepth.Location = New System.Drawing.Point(10, 74)
LBL_SubmergedDepth.Name = "LBL_SubmergedDepth"
LBL_SubmergedDepth.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_SubmergedDepth.Size = New System.Drawing.Size(107, 17)
LBL_SubmergedDepth.TabIndex = 10
LBL_SubmergedDepth.Text = "Liquid Depth:"
LBL_SubmergedNotAvailable.Location = New System.Drawing.Point(24, 22)
LBL_SubmergedNotAvailable.Name = "LBL_SubmergedNotAvailable"
LBL_SubmergedNotAvailable.Size = New System.Drawing.Size(207, 15)
LBL_SubmergedNotAvailable.TabIndex = 8
LBL_SubmergedNotAvailable.Text = "Not available with the interstage bleed option"
LBL_SubmergedNotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
LBL_SubmergedNotAvailable.Visible = False
OPT_SubmergedPressureType_Surface.AutoSize = True
OPT_SubmergedPressureType_Surface.Location = New System.Drawing.Point(162, 25)
OPT_SubmergedPressureType_Surface.Name = "OPT_SubmergedPressureType_Surface"
OPT_SubmergedPressureType_Surface.Size = New System.Drawing.Size(114, 17)
OPT_SubmergedPressureType_Surface.TabIndex = 9
OPT_SubmergedPressureType_Surface.TabStop = True
OPT_SubmergedPressureType_Surface.Tag = "2"
OPT_SubmergedPressureType_Surface.Text = "Surface Conditions"
OPT_SubmergedPressureType_Surface.UseVisualStyleBackColor = True
TXT_SubmergedTemperature.AcceptsReturn = True
TXT_SubmergedTemperature.BackColor = System.Drawing.SystemColors.Control
TXT_SubmergedTemperature.Cursor = System.Windows.Forms.Cursors.Arrow
TXT_SubmergedTemperature.Enabled = False
TXT_SubmergedTemperature.ForeColor = System.Drawing.SystemColors.WindowText
TXT_SubmergedTemperature.Location = New System.Drawing.Point(121, 98)
TXT_SubmergedTemperature.MaxLength = 0
TXT_SubmergedTemperature.Name = "TXT_SubmergedTemperature"
TXT_SubmergedTemperature.ReadOnly = True
TXT_SubmergedTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_SubmergedTemperature.Size = New System.Drawing.Size(67, 20)
TXT_SubmergedTemperature.TabIndex = 6
CMB_SubmergedTemperatureUnits.BackColor = System.Drawing.SystemColors.Control
CMB_SubmergedTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
CMB_SubmergedTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_SubmergedTemperatureUnits.Enabled = False
CMB_SubmergedTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
CMB_SubmergedTemperatureUnits.Location = New System.Drawing.Point(193, 98)
CMB_SubmergedTemperatureUnits.Name = "CMB_SubmergedTemperatureUnits"
CMB_SubmergedTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_SubmergedTemperatureUnits.Size = New System.Drawing.Size(96, 21)
CMB_SubmergedTemperatureUnits.TabIndex = 7
LBL_SubmergedTemperature.BackColor = System.Drawing.Color.Transparent
LBL_SubmergedTemperature.Cursor = System.Windows.Forms.Cursors.Default
LBL_SubmergedTemperature.ForeColor = System.Drawing.SystemColors.ControlText
LBL_SubmergedTemperature.Location = New System.Drawing.Point(10, 100)
LBL_SubmergedTemperature.Name = "LBL_SubmergedTemperature"
LBL_SubmergedTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_SubmergedTemperature.Size = New System.Drawing.Size(111, 21)
LBL_SubmergedTemperature.TabIndex = 5
LBL_SubmergedTemperature.Text = "Suction Temperature:"
TXT_SubmergedPressure.AcceptsReturn = True
TXT_SubmergedPressure.BackColor = System.Drawing.SystemColors.Control
TXT_SubmergedPressure.Cursor = System.Windows.Forms.Cursors.Arrow
TXT_SubmergedPressure.Enabled = False
TXT_SubmergedPressure.ForeColor = System.Drawing.SystemColors.WindowText
TXT_SubmergedPressure.Location = New System.Drawing.Point(121, 46)
TXT_SubmergedPressure.MaxLength = 0
TXT_SubmergedPressure.Name = "TXT_SubmergedPressure"
TXT_SubmergedPressure.ReadOnly = True
TXT_SubmergedPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
TXT_SubmergedPressure.Size = New System.Drawing.Size(67, 20)
TXT_SubmergedPressure.TabIndex = 3
CMB_SubmergedPressureUnits.BackColor = System.Drawing.SystemColors.Control
CMB_SubmergedPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
CMB_SubmergedPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
CMB_SubmergedPressureUnits.Enabled = False
CMB_SubmergedPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
CMB_SubmergedPressureUnits.Location = New System.Drawing.Point(193, 46)
CMB_SubmergedPressureUnits.Name = "CMB_SubmergedPressureUnits"
CMB_SubmergedPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
CMB_SubmergedPressureUnits.Size = New System.Drawing.Size(96, 21)
CMB_SubmergedPressureUnits.TabIndex = 4
OPT_SubmergedPressureType_Head.BackColor = System.Drawing.SystemColors.Control
OPT_SubmergedPressureType_Head.Cursor = System.Windows.Forms.Cursors.Default
OPT_SubmergedPressureType_Head.Enabled = False
OPT_SubmergedPressureType_Head.ForeColor = System.Drawing.SystemColors.ControlText
OPT_SubmergedPressureType_Head.Location = New System.Drawing.Point(12, 22)
OPT_SubmergedPressureType_Head.Name = "OPT_SubmergedPressureType_Head"
OPT_SubmergedPressureType_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_SubmergedPressureType_Head.Size = New System.Drawing.Size(82, 23)
OPT_SubmergedPressureType_Head.TabIndex = 0
OPT_SubmergedPressureType_Head.TabStop = True
OPT_SubmergedPressureType_Head.Tag = "0"
OPT_SubmergedPressureType_Head.Text = "Hea&d (HGL)"
OPT_SubmergedPressureType_Head.UseVisualStyleBackColor = False
OPT_SubmergedPressureType_Pressure.BackColor = System.Drawing.SystemColors.Control
OPT_SubmergedPressureType_Pressure.Cursor = System.Windows.Forms.Cursors.Default
OPT_SubmergedPressureType_Pressure.Enabled = False
OPT_SubmergedPressureType_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
OPT_SubmergedPressureType_Pressure.Location = New System.Drawing.Point(96, 22)
OPT_SubmergedPressureType_Pressure.Name = "OPT_SubmergedPressureType_Pressure"
OPT_SubmergedPressureType_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_SubmergedPressureType_Pressure.Size = New System.Drawing.Size(79, 23)
OPT_SubmergedPressureType_Pressure.TabIndex = 1
OPT_SubmergedPressureType_Pressure.TabStop = True
OPT_SubmergedPressureType_Pressure.Tag = "1"
OPT_SubmergedPressureType_Pressure.Text = "Pre&ssu&re"
OPT_SubmergedPressureType_Pressure.UseVisualStyleBackColor = False
LBL_SubmergedPressure.BackColor = System.Drawing.Color.Transparent
LBL_SubmergedPressure.Cursor = System.Windows.Forms.Cursors.Default
LBL_SubmergedPressure.ForeColor = System.Drawing.SystemColors.ControlText
LBL_SubmergedPressure.Location = New System.Drawing.Point(10, 48)
LBL_SubmergedPressure.Name = "LBL_SubmergedPressure"
LBL_SubmergedPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
LBL_SubmergedPressure.Size = New System.Drawing.Size(107, 17)
LBL_SubmergedPressure.TabIndex = 2
LBL_SubmergedPressure.Text = "&Suction Pressure:"
FRM_Stagnation.BackColor = System.Drawing.SystemColors.Control
FRM_Stagnation.Controls.Add(OPT_Stagnation_Stagnation)
FRM_Stagnation.Controls.Add(OPT_Stagnation_Static)
FRM_Stagnation.ForeColor = System.Drawing.SystemColors.ControlText
FRM_Stagnation.Location = New System.Drawing.Point(196, 14)
FRM_Stagnation.Name = "FRM_Stagnation"
FRM_Stagnation.Padding = New System.Windows.Forms.Padding(0)
FRM_Stagnation.RightToLeft = System.Windows.Forms.RightToLeft.No
FRM_Stagnation.Size = New System.Drawing.Size(296, 41)
FRM_Stagnation.TabIndex = 1
FRM_Stagnation.TabStop = False
FRM_Stagnation.Text = "Added Pressure"
OPT_Stagnation_Stagnation.BackColor = System.Drawing.SystemColors.Control
OPT_Stagnation_Stagnation.Checked = True
OPT_Stagnation_Stagnation.Cursor = System.Windows.Forms.Cursors.Default
OPT_Stagnation_Stagnation.ForeColor = System.Drawing.SystemColors.ControlText
OPT_Stagnation_Stagnation.Location = New System.Drawing.Point(16, 17)
OPT_Stagnation_Stagnation.Name = "OPT_Stagnation_Stagnation"
OPT_Stagnation_Stagnation.RightToLeft = System.Windows.Forms.RightToLeft.No
OPT_Stagnation_Stagnation.Size = New System.Drawing.Size(99, 18)
End Sub
#End Region 
End Class
