Partial Class Pump_Form
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Pump_Form))
        Dim ChartTitle7 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Me.LBL_Name.Text = "Na&me:"
        '
        'LBL_CustomList
        '
        Me.LBL_CustomList.AutoSize = True
        Me.LBL_CustomList.BackColor = System.Drawing.Color.Transparent
        Me.LBL_CustomList.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CustomList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CustomList.Location = New System.Drawing.Point(19, 62)
        Me.LBL_CustomList.Name = "LBL_CustomList"
        Me.LBL_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CustomList.Size = New System.Drawing.Size(58, 13)
        Me.LBL_CustomList.TabIndex = 9
        Me.LBL_CustomList.Text = "&Library Jct:"
        '
        'FRM_Trans_InertialChar
        '
        Me.FRM_Trans_InertialChar.Controls.Add(Me.LBL_EstDisableInfo)
        Me.FRM_Trans_InertialChar.Controls.Add(Me.BTN_Help_Inertia)
        Me.FRM_Trans_InertialChar.Controls.Add(Me.CMB_InertRotUnits)
        Me.FRM_Trans_InertialChar.Controls.Add(Me.OPT_InertRot_Estimated)
        Me.FRM_Trans_InertialChar.Controls.Add(Me.OPT_InertRot_Custom)
        Me.FRM_Trans_InertialChar.Controls.Add(Me.TXT_InertRot)
        Me.FRM_Trans_InertialChar.Location = New System.Drawing.Point(1541, 111)
        Me.FRM_Trans_InertialChar.Name = "FRM_Trans_InertialChar"
        Me.FRM_Trans_InertialChar.Size = New System.Drawing.Size(369, 71)
        Me.FRM_Trans_InertialChar.TabIndex = 31
        Me.FRM_Trans_InertialChar.TabStop = False
        Me.FRM_Trans_InertialChar.Text = "Total Rotating Inertia"
        '
        'LBL_EstDisableInfo
        '
        Me.LBL_EstDisableInfo.AutoSize = True
        Me.LBL_EstDisableInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_EstDisableInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_EstDisableInfo.Location = New System.Drawing.Point(76, 24)
        Me.LBL_EstDisableInfo.Name = "LBL_EstDisableInfo"
        Me.LBL_EstDisableInfo.Size = New System.Drawing.Size(114, 13)
        Me.LBL_EstDisableInfo.TabIndex = 340
        Me.LBL_EstDisableInfo.Text = "(Why is this Disabled?)"
        Me.LBL_EstDisableInfo.Visible = False
        '
        'BTN_Help_Inertia
        '
        Me.BTN_Help_Inertia.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_Inertia.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_Inertia.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_Inertia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_Inertia.Location = New System.Drawing.Point(345, 9)
        Me.BTN_Help_Inertia.Name = "BTN_Help_Inertia"
        Me.BTN_Help_Inertia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_Inertia.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_Inertia.TabIndex = 331
        Me.BTN_Help_Inertia.Text = "?"
        Me.BTN_Help_Inertia.UseVisualStyleBackColor = False
        '
        'CMB_InertRotUnits
        '
        Me.CMB_InertRotUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InertRotUnits.FormattingEnabled = True
        Me.CMB_InertRotUnits.Location = New System.Drawing.Point(266, 28)
        Me.CMB_InertRotUnits.Name = "CMB_InertRotUnits"
        Me.CMB_InertRotUnits.Size = New System.Drawing.Size(63, 21)
        Me.CMB_InertRotUnits.TabIndex = 4
        '
        'OPT_InertRot_Estimated
        '
        Me.OPT_InertRot_Estimated.AutoSize = True
        Me.OPT_InertRot_Estimated.Location = New System.Drawing.Point(9, 22)
        Me.OPT_InertRot_Estimated.Name = "OPT_InertRot_Estimated"
        Me.OPT_InertRot_Estimated.Size = New System.Drawing.Size(71, 17)
        Me.OPT_InertRot_Estimated.TabIndex = 2
        Me.OPT_InertRot_Estimated.TabStop = True
        Me.OPT_InertRot_Estimated.Text = "Estimated"
        Me.OPT_InertRot_Estimated.UseVisualStyleBackColor = True
        '
        'OPT_InertRot_Custom
        '
        Me.OPT_InertRot_Custom.AutoSize = True
        Me.OPT_InertRot_Custom.Location = New System.Drawing.Point(9, 42)
        Me.OPT_InertRot_Custom.Name = "OPT_InertRot_Custom"
        Me.OPT_InertRot_Custom.Size = New System.Drawing.Size(94, 17)
        Me.OPT_InertRot_Custom.TabIndex = 3
        Me.OPT_InertRot_Custom.TabStop = True
        Me.OPT_InertRot_Custom.Text = "User Specified"
        Me.OPT_InertRot_Custom.UseVisualStyleBackColor = True
        '
        'TXT_InertRot
        '
        Me.TXT_InertRot.Location = New System.Drawing.Point(195, 28)
        Me.TXT_InertRot.Name = "TXT_InertRot"
        Me.TXT_InertRot.Size = New System.Drawing.Size(62, 20)
        Me.TXT_InertRot.TabIndex = 0
        '
        'TXT_Inert_PumpSpeed
        '
        Me.TXT_Inert_PumpSpeed.Location = New System.Drawing.Point(1418, 68)
        Me.TXT_Inert_PumpSpeed.Name = "TXT_Inert_PumpSpeed"
        Me.TXT_Inert_PumpSpeed.Size = New System.Drawing.Size(62, 20)
        Me.TXT_Inert_PumpSpeed.TabIndex = 3
        '
        'LBL_Inert_RPM
        '
        Me.LBL_Inert_RPM.AutoSize = True
        Me.LBL_Inert_RPM.Location = New System.Drawing.Point(1486, 71)
        Me.LBL_Inert_RPM.Name = "LBL_Inert_RPM"
        Me.LBL_Inert_RPM.Size = New System.Drawing.Size(24, 13)
        Me.LBL_Inert_RPM.TabIndex = 2
        Me.LBL_Inert_RPM.Text = "rpm"
        '
        'LBL_Inert_PumpSpeed
        '
        Me.LBL_Inert_PumpSpeed.AutoSize = True
        Me.LBL_Inert_PumpSpeed.Location = New System.Drawing.Point(1415, 52)
        Me.LBL_Inert_PumpSpeed.Name = "LBL_Inert_PumpSpeed"
        Me.LBL_Inert_PumpSpeed.Size = New System.Drawing.Size(103, 13)
        Me.LBL_Inert_PumpSpeed.TabIndex = 1
        Me.LBL_Inert_PumpSpeed.Text = "Rated Pump Speed:"
        '
        'PNL_PumpDiagram
        '
        Me.PNL_PumpDiagram.Controls.Add(Me.FRM_PumpDiagram)
        Me.PNL_PumpDiagram.Location = New System.Drawing.Point(1274, 217)
        Me.PNL_PumpDiagram.Name = "PNL_PumpDiagram"
        Me.PNL_PumpDiagram.Size = New System.Drawing.Size(484, 183)
        Me.PNL_PumpDiagram.TabIndex = 29
        '
        'FRM_PumpDiagram
        '
        Me.FRM_PumpDiagram.Controls.Add(Me.IMG_DiagramReference)
        Me.FRM_PumpDiagram.Controls.Add(Me.BTN_StartStopAnim)
        Me.FRM_PumpDiagram.Controls.Add(Me.BTN_Help_PumpBehavior)
        Me.FRM_PumpDiagram.Controls.Add(Me.FRM_DiagGraph)
        Me.FRM_PumpDiagram.Controls.Add(Me.IMG_Diagram)
        Me.FRM_PumpDiagram.Location = New System.Drawing.Point(2, 17)
        Me.FRM_PumpDiagram.Name = "FRM_PumpDiagram"
        Me.FRM_PumpDiagram.Size = New System.Drawing.Size(477, 166)
        Me.FRM_PumpDiagram.TabIndex = 34
        Me.FRM_PumpDiagram.TabStop = False
        Me.FRM_PumpDiagram.Text = "Flow Directional Behavior:"
        '
        'IMG_DiagramReference
        '
        Me.IMG_DiagramReference.Location = New System.Drawing.Point(21, 141)
        Me.IMG_DiagramReference.Name = "IMG_DiagramReference"
        Me.IMG_DiagramReference.Size = New System.Drawing.Size(377, 22)
        Me.IMG_DiagramReference.TabIndex = 42
        Me.IMG_DiagramReference.TabStop = False
        '
        'FRM_DiagGraph
        '
        Me.FRM_DiagGraph.Controls.Add(Me.IMG_4Q)
        Me.FRM_DiagGraph.Location = New System.Drawing.Point(330, 30)
        Me.FRM_DiagGraph.Name = "FRM_DiagGraph"
        Me.FRM_DiagGraph.Size = New System.Drawing.Size(117, 111)
        Me.FRM_DiagGraph.TabIndex = 35
        Me.FRM_DiagGraph.TabStop = False
        Me.FRM_DiagGraph.Text = "Quadrants Used:"
        '
        'IMG_4Q
        '
        Me.IMG_4Q.Location = New System.Drawing.Point(5, 13)
        Me.IMG_4Q.Name = "IMG_4Q"
        Me.IMG_4Q.Size = New System.Drawing.Size(107, 93)
        Me.IMG_4Q.TabIndex = 38
        Me.IMG_4Q.TabStop = False
        '
        'IMG_Diagram
        '
        Me.IMG_Diagram.Image = CType(resources.GetObject("IMG_Diagram.Image"), System.Drawing.Image)
        Me.IMG_Diagram.Location = New System.Drawing.Point(40, 20)
        Me.IMG_Diagram.Name = "IMG_Diagram"
        Me.IMG_Diagram.Size = New System.Drawing.Size(306, 123)
        Me.IMG_Diagram.TabIndex = 10
        Me.IMG_Diagram.TabStop = False
        '
        'FRM_TurbineCurve
        '
        Me.FRM_TurbineCurve.Controls.Add(Me.LBL_PAT_TurbineSpeedRPM)
        Me.FRM_TurbineCurve.Controls.Add(Me.LBL_PAT_TurbineSpeed)
        Me.FRM_TurbineCurve.Controls.Add(Me.TXT_PAT_RatedTurbineSpeed)
        Me.FRM_TurbineCurve.Location = New System.Drawing.Point(899, 296)
        Me.FRM_TurbineCurve.Name = "FRM_TurbineCurve"
        Me.FRM_TurbineCurve.Size = New System.Drawing.Size(296, 45)
        Me.FRM_TurbineCurve.TabIndex = 27
        Me.FRM_TurbineCurve.TabStop = False
        Me.FRM_TurbineCurve.Text = "Turbine Curve"
        '
        'LBL_PAT_TurbineSpeedRPM
        '
        Me.LBL_PAT_TurbineSpeedRPM.AutoSize = True
        Me.LBL_PAT_TurbineSpeedRPM.Location = New System.Drawing.Point(216, 23)
        Me.LBL_PAT_TurbineSpeedRPM.Name = "LBL_PAT_TurbineSpeedRPM"
        Me.LBL_PAT_TurbineSpeedRPM.Size = New System.Drawing.Size(24, 13)
        Me.LBL_PAT_TurbineSpeedRPM.TabIndex = 44
        Me.LBL_PAT_TurbineSpeedRPM.Text = "rpm"
        '
        'LBL_PAT_TurbineSpeed
        '
        Me.LBL_PAT_TurbineSpeed.AutoSize = True
        Me.LBL_PAT_TurbineSpeed.Location = New System.Drawing.Point(14, 23)
        Me.LBL_PAT_TurbineSpeed.Name = "LBL_PAT_TurbineSpeed"
        Me.LBL_PAT_TurbineSpeed.Size = New System.Drawing.Size(112, 13)
        Me.LBL_PAT_TurbineSpeed.TabIndex = 42
        Me.LBL_PAT_TurbineSpeed.Text = "Rated Turbine Speed:"
        '
        'TXT_PAT_RatedTurbineSpeed
        '
        Me.TXT_PAT_RatedTurbineSpeed.Location = New System.Drawing.Point(134, 20)
        Me.TXT_PAT_RatedTurbineSpeed.Name = "TXT_PAT_RatedTurbineSpeed"
        Me.TXT_PAT_RatedTurbineSpeed.Size = New System.Drawing.Size(76, 20)
        Me.TXT_PAT_RatedTurbineSpeed.TabIndex = 43
        '
        'FRM_HydroModel
        '
        Me.FRM_HydroModel.Controls.Add(Me.LBL_4QDisableInfo)
        Me.FRM_HydroModel.Controls.Add(Me.OPT_HydroModel_4Q)
        Me.FRM_HydroModel.Controls.Add(Me.GroupBox1)
        Me.FRM_HydroModel.Controls.Add(Me.LBL_MCDisableInfo)
        Me.FRM_HydroModel.Controls.Add(Me.BTN_Help_4Q)
        Me.FRM_HydroModel.Controls.Add(Me.OPT_HydroModel_MC)
        Me.FRM_HydroModel.Location = New System.Drawing.Point(887, 39)
        Me.FRM_HydroModel.Name = "FRM_HydroModel"
        Me.FRM_HydroModel.Size = New System.Drawing.Size(296, 164)
        Me.FRM_HydroModel.TabIndex = 7
        Me.FRM_HydroModel.TabStop = False
        Me.FRM_HydroModel.Text = "Performance Curve Used in Simulation"
        '
        'LBL_4QDisableInfo
        '
        Me.LBL_4QDisableInfo.AutoSize = True
        Me.LBL_4QDisableInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_4QDisableInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_4QDisableInfo.Location = New System.Drawing.Point(141, 46)
        Me.LBL_4QDisableInfo.Name = "LBL_4QDisableInfo"
        Me.LBL_4QDisableInfo.Size = New System.Drawing.Size(114, 13)
        Me.LBL_4QDisableInfo.TabIndex = 340
        Me.LBL_4QDisableInfo.Text = "(Why is this Disabled?)"
        Me.LBL_4QDisableInfo.Visible = False
        '
        'OPT_HydroModel_4Q
        '
        Me.OPT_HydroModel_4Q.AutoSize = True
        Me.OPT_HydroModel_4Q.Location = New System.Drawing.Point(18, 45)
        Me.OPT_HydroModel_4Q.Name = "OPT_HydroModel_4Q"
        Me.OPT_HydroModel_4Q.Size = New System.Drawing.Size(124, 17)
        Me.OPT_HydroModel_4Q.TabIndex = 0
        Me.OPT_HydroModel_4Q.TabStop = True
        Me.OPT_HydroModel_4Q.Text = "Four Quadrant Curve"
        Me.OPT_HydroModel_4Q.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OPT_HydroModel_4Q_UserSelected)
        Me.GroupBox1.Controls.Add(Me.OPT_HydroModel_4Q_Automatic)
        Me.GroupBox1.Controls.Add(Me.BTN_HydroModel_4Q)
        Me.GroupBox1.Controls.Add(Me.LBL_4QDataSet)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 111)
        Me.GroupBox1.TabIndex = 342
        Me.GroupBox1.TabStop = False
        '
        'OPT_HydroModel_4Q_UserSelected
        '
        Me.OPT_HydroModel_4Q_UserSelected.AutoSize = True
        Me.OPT_HydroModel_4Q_UserSelected.Location = New System.Drawing.Point(25, 44)
        Me.OPT_HydroModel_4Q_UserSelected.Name = "OPT_HydroModel_4Q_UserSelected"
        Me.OPT_HydroModel_4Q_UserSelected.Size = New System.Drawing.Size(92, 17)
        Me.OPT_HydroModel_4Q_UserSelected.TabIndex = 1
        Me.OPT_HydroModel_4Q_UserSelected.TabStop = True
        Me.OPT_HydroModel_4Q_UserSelected.Text = "User Selected"
        Me.OPT_HydroModel_4Q_UserSelected.UseVisualStyleBackColor = True
        '
        'OPT_HydroModel_4Q_Automatic
        '
        Me.OPT_HydroModel_4Q_Automatic.AutoSize = True
        Me.OPT_HydroModel_4Q_Automatic.Location = New System.Drawing.Point(25, 21)
        Me.OPT_HydroModel_4Q_Automatic.Name = "OPT_HydroModel_4Q_Automatic"
        Me.OPT_HydroModel_4Q_Automatic.Size = New System.Drawing.Size(132, 17)
        Me.OPT_HydroModel_4Q_Automatic.TabIndex = 0
        Me.OPT_HydroModel_4Q_Automatic.TabStop = True
        Me.OPT_HydroModel_4Q_Automatic.Text = "Automatically Selected"
        Me.OPT_HydroModel_4Q_Automatic.UseVisualStyleBackColor = True
        '
        'LBL_4QDataSet
        '
        Me.LBL_4QDataSet.AutoSize = True
        Me.LBL_4QDataSet.Location = New System.Drawing.Point(23, 69)
        Me.LBL_4QDataSet.Name = "LBL_4QDataSet"
        Me.LBL_4QDataSet.Size = New System.Drawing.Size(126, 13)
        Me.LBL_4QDataSet.TabIndex = 341
        Me.LBL_4QDataSet.Text = "Selected Data Set: None"
        Me.LBL_4QDataSet.Visible = False
        '
        'LBL_MCDisableInfo
        '
        Me.LBL_MCDisableInfo.AutoSize = True
        Me.LBL_MCDisableInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_MCDisableInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_MCDisableInfo.Location = New System.Drawing.Point(143, 23)
        Me.LBL_MCDisableInfo.Name = "LBL_MCDisableInfo"
        Me.LBL_MCDisableInfo.Size = New System.Drawing.Size(114, 13)
        Me.LBL_MCDisableInfo.TabIndex = 339
        Me.LBL_MCDisableInfo.Text = "(Why is this Disabled?)"
        Me.LBL_MCDisableInfo.Visible = False
        '
        'BTN_Help_4Q
        '
        Me.BTN_Help_4Q.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_4Q.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_4Q.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_4Q.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_4Q.Location = New System.Drawing.Point(266, 10)
        Me.BTN_Help_4Q.Name = "BTN_Help_4Q"
        Me.BTN_Help_4Q.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_4Q.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_4Q.TabIndex = 330
        Me.BTN_Help_4Q.Text = "?"
        Me.BTN_Help_4Q.UseVisualStyleBackColor = False
        '
        'OPT_HydroModel_MC
        '
        Me.OPT_HydroModel_MC.AutoSize = True
        Me.OPT_HydroModel_MC.Location = New System.Drawing.Point(18, 21)
        Me.OPT_HydroModel_MC.Name = "OPT_HydroModel_MC"
        Me.OPT_HydroModel_MC.Size = New System.Drawing.Size(129, 17)
        Me.OPT_HydroModel_MC.TabIndex = 1
        Me.OPT_HydroModel_MC.TabStop = True
        Me.OPT_HydroModel_MC.Text = "Standard Pump Curve"
        Me.OPT_HydroModel_MC.UseVisualStyleBackColor = True
        '
        'windowSize
        '
        Me.windowSize.AutoSize = True
        Me.windowSize.Location = New System.Drawing.Point(896, 16)
        Me.windowSize.Name = "windowSize"
        Me.windowSize.Size = New System.Drawing.Size(328, 13)
        Me.windowSize.TabIndex = 32
        Me.windowSize.Text = "form prod. dimensions: 868,742 - this is hard-coded in the load event"
        Me.windowSize.Visible = False
        '
        'TIM_AnimDiag
        '
        Me.TIM_AnimDiag.Interval = 20
        '
        'LBL_FixedCond_NomFlow
        '
        Me.LBL_FixedCond_NomFlow.AutoSize = True
        Me.LBL_FixedCond_NomFlow.Location = New System.Drawing.Point(902, 670)
        Me.LBL_FixedCond_NomFlow.Name = "LBL_FixedCond_NomFlow"
        Me.LBL_FixedCond_NomFlow.Size = New System.Drawing.Size(73, 13)
        Me.LBL_FixedCond_NomFlow.TabIndex = 34
        Me.LBL_FixedCond_NomFlow.Text = "Nominal Flow:"
        '
        'LBL_FixedCond_NumHeads
        '
        Me.LBL_FixedCond_NumHeads.AutoSize = True
        Me.LBL_FixedCond_NumHeads.Location = New System.Drawing.Point(3, 53)
        Me.LBL_FixedCond_NumHeads.Name = "LBL_FixedCond_NumHeads"
        Me.LBL_FixedCond_NumHeads.Size = New System.Drawing.Size(93, 13)
        Me.LBL_FixedCond_NumHeads.TabIndex = 35
        Me.LBL_FixedCond_NumHeads.Text = "Number of Heads:"
        '
        'LBL_FixedCond_PeriodicRPM
        '
        Me.LBL_FixedCond_PeriodicRPM.AutoSize = True
        Me.LBL_FixedCond_PeriodicRPM.Location = New System.Drawing.Point(3, 76)
        Me.LBL_FixedCond_PeriodicRPM.Name = "LBL_FixedCond_PeriodicRPM"
        Me.LBL_FixedCond_PeriodicRPM.Size = New System.Drawing.Size(90, 13)
        Me.LBL_FixedCond_PeriodicRPM.TabIndex = 36
        Me.LBL_FixedCond_PeriodicRPM.Text = "Operating Speed:"
        '
        'TXT_FixedCond_NomFlow
        '
        Me.TXT_FixedCond_NomFlow.Location = New System.Drawing.Point(981, 665)
        Me.TXT_FixedCond_NomFlow.Name = "TXT_FixedCond_NomFlow"
        Me.TXT_FixedCond_NomFlow.Size = New System.Drawing.Size(64, 20)
        Me.TXT_FixedCond_NomFlow.TabIndex = 37
        '
        'TXT_FixedCond_NumHeads
        '
        Me.TXT_FixedCond_NumHeads.Location = New System.Drawing.Point(981, 639)
        Me.TXT_FixedCond_NumHeads.Name = "TXT_FixedCond_NumHeads"
        Me.TXT_FixedCond_NumHeads.Size = New System.Drawing.Size(64, 20)
        Me.TXT_FixedCond_NumHeads.TabIndex = 38
        '
        'TXT_FixedCond_PeriodicRPM
        '
        Me.TXT_FixedCond_PeriodicRPM.Location = New System.Drawing.Point(119, 73)
        Me.TXT_FixedCond_PeriodicRPM.Name = "TXT_FixedCond_PeriodicRPM"
        Me.TXT_FixedCond_PeriodicRPM.Size = New System.Drawing.Size(64, 20)
        Me.TXT_FixedCond_PeriodicRPM.TabIndex = 39
        '
        'PNL_FixedCond_PeriodicControls
        '
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.BTN_CrankAngles)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_RecipCylinderArrangement)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_CrankEndClearanceUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_CrankEndClearance)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_CrankEndClearance)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_RecipRodDiameterUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_RecipRodDiameter)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_RecipRodDiameter)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.OPT_RecipSingleActing)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.OPT_RecipDoubleActing)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_RecipCylinderArrangement)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_CylinderClearanceUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_CylinderClearance)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_CylinderClearance)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_RodLengthUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_StrokeUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_BoreUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_FixedCond_PeriodicRPMUnits)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_RodLength)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.CMB_NumHeads)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_RodLength)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_FixedCond_PeriodicRPM)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_FixedCond_PeriodicRPM)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_Stroke)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_FixedCond_NumHeads)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_Stroke)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.LBL_Bore)
        Me.PNL_FixedCond_PeriodicControls.Controls.Add(Me.TXT_Bore)
        Me.PNL_FixedCond_PeriodicControls.Location = New System.Drawing.Point(899, 389)
        Me.PNL_FixedCond_PeriodicControls.Name = "PNL_FixedCond_PeriodicControls"
        Me.PNL_FixedCond_PeriodicControls.Size = New System.Drawing.Size(296, 247)
        Me.PNL_FixedCond_PeriodicControls.TabIndex = 40
        Me.PNL_FixedCond_PeriodicControls.Visible = False
        '
        'CMB_RecipCylinderArrangement
        '
        Me.CMB_RecipCylinderArrangement.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RecipCylinderArrangement.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RecipCylinderArrangement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RecipCylinderArrangement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RecipCylinderArrangement.Location = New System.Drawing.Point(119, 25)
        Me.CMB_RecipCylinderArrangement.Name = "CMB_RecipCylinderArrangement"
        Me.CMB_RecipCylinderArrangement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RecipCylinderArrangement.Size = New System.Drawing.Size(163, 21)
        Me.CMB_RecipCylinderArrangement.TabIndex = 371
        Me.CMB_RecipCylinderArrangement.Visible = False
        '
        'CMB_CrankEndClearanceUnits
        '
        Me.CMB_CrankEndClearanceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_CrankEndClearanceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_CrankEndClearanceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CrankEndClearanceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_CrankEndClearanceUnits.Location = New System.Drawing.Point(189, 222)
        Me.CMB_CrankEndClearanceUnits.Name = "CMB_CrankEndClearanceUnits"
        Me.CMB_CrankEndClearanceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_CrankEndClearanceUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_CrankEndClearanceUnits.TabIndex = 370
        Me.CMB_CrankEndClearanceUnits.Visible = False
        '
        'LBL_CrankEndClearance
        '
        Me.LBL_CrankEndClearance.BackColor = System.Drawing.Color.Transparent
        Me.LBL_CrankEndClearance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CrankEndClearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CrankEndClearance.Location = New System.Drawing.Point(3, 225)
        Me.LBL_CrankEndClearance.Name = "LBL_CrankEndClearance"
        Me.LBL_CrankEndClearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CrankEndClearance.Size = New System.Drawing.Size(114, 19)
        Me.LBL_CrankEndClearance.TabIndex = 368
        Me.LBL_CrankEndClearance.Text = "Crank End Clearance:"
        Me.LBL_CrankEndClearance.Visible = False
        '
        'TXT_CrankEndClearance
        '
        Me.TXT_CrankEndClearance.AcceptsReturn = True
        Me.TXT_CrankEndClearance.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_CrankEndClearance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_CrankEndClearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_CrankEndClearance.Location = New System.Drawing.Point(119, 222)
        Me.TXT_CrankEndClearance.MaxLength = 0
        Me.TXT_CrankEndClearance.Name = "TXT_CrankEndClearance"
        Me.TXT_CrankEndClearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_CrankEndClearance.Size = New System.Drawing.Size(64, 20)
        Me.TXT_CrankEndClearance.TabIndex = 369
        Me.TXT_CrankEndClearance.Visible = False
        '
        'CMB_RecipRodDiameterUnits
        '
        Me.CMB_RecipRodDiameterUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RecipRodDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RecipRodDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RecipRodDiameterUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RecipRodDiameterUnits.Location = New System.Drawing.Point(189, 171)
        Me.CMB_RecipRodDiameterUnits.Name = "CMB_RecipRodDiameterUnits"
        Me.CMB_RecipRodDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RecipRodDiameterUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_RecipRodDiameterUnits.TabIndex = 367
        Me.CMB_RecipRodDiameterUnits.Visible = False
        '
        'TXT_RecipRodDiameter
        '
        Me.TXT_RecipRodDiameter.AcceptsReturn = True
        Me.TXT_RecipRodDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RecipRodDiameter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RecipRodDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RecipRodDiameter.Location = New System.Drawing.Point(119, 171)
        Me.TXT_RecipRodDiameter.MaxLength = 0
        Me.TXT_RecipRodDiameter.Name = "TXT_RecipRodDiameter"
        Me.TXT_RecipRodDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RecipRodDiameter.Size = New System.Drawing.Size(64, 20)
        Me.TXT_RecipRodDiameter.TabIndex = 366
        Me.TXT_RecipRodDiameter.Visible = False
        '
        'LBL_RecipRodDiameter
        '
        Me.LBL_RecipRodDiameter.BackColor = System.Drawing.Color.Transparent
        Me.LBL_RecipRodDiameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RecipRodDiameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RecipRodDiameter.Location = New System.Drawing.Point(3, 174)
        Me.LBL_RecipRodDiameter.Name = "LBL_RecipRodDiameter"
        Me.LBL_RecipRodDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RecipRodDiameter.Size = New System.Drawing.Size(80, 16)
        Me.LBL_RecipRodDiameter.TabIndex = 365
        Me.LBL_RecipRodDiameter.Text = "Rod Diameter:"
        Me.LBL_RecipRodDiameter.Visible = False
        '
        'OPT_RecipSingleActing
        '
        Me.OPT_RecipSingleActing.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_RecipSingleActing.Checked = True
        Me.OPT_RecipSingleActing.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_RecipSingleActing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_RecipSingleActing.Location = New System.Drawing.Point(5, 4)
        Me.OPT_RecipSingleActing.Name = "OPT_RecipSingleActing"
        Me.OPT_RecipSingleActing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_RecipSingleActing.Size = New System.Drawing.Size(97, 18)
        Me.OPT_RecipSingleActing.TabIndex = 363
        Me.OPT_RecipSingleActing.TabStop = True
        Me.OPT_RecipSingleActing.Tag = "0"
        Me.OPT_RecipSingleActing.Text = "Single-Acting"
        Me.OPT_RecipSingleActing.UseVisualStyleBackColor = False
        Me.OPT_RecipSingleActing.Visible = False
        '
        'OPT_RecipDoubleActing
        '
        Me.OPT_RecipDoubleActing.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_RecipDoubleActing.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_RecipDoubleActing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_RecipDoubleActing.Location = New System.Drawing.Point(109, 4)
        Me.OPT_RecipDoubleActing.Name = "OPT_RecipDoubleActing"
        Me.OPT_RecipDoubleActing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_RecipDoubleActing.Size = New System.Drawing.Size(152, 18)
        Me.OPT_RecipDoubleActing.TabIndex = 364
        Me.OPT_RecipDoubleActing.TabStop = True
        Me.OPT_RecipDoubleActing.Tag = "1"
        Me.OPT_RecipDoubleActing.Text = "Double-Acting"
        Me.OPT_RecipDoubleActing.UseVisualStyleBackColor = False
        Me.OPT_RecipDoubleActing.Visible = False
        '
        'LBL_RecipCylinderArrangement
        '
        Me.LBL_RecipCylinderArrangement.AutoSize = True
        Me.LBL_RecipCylinderArrangement.Location = New System.Drawing.Point(3, 29)
        Me.LBL_RecipCylinderArrangement.Name = "LBL_RecipCylinderArrangement"
        Me.LBL_RecipCylinderArrangement.Size = New System.Drawing.Size(110, 13)
        Me.LBL_RecipCylinderArrangement.TabIndex = 361
        Me.LBL_RecipCylinderArrangement.Text = "Cylinder Arrangement:"
        Me.LBL_RecipCylinderArrangement.Visible = False
        '
        'CMB_CylinderClearanceUnits
        '
        Me.CMB_CylinderClearanceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_CylinderClearanceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_CylinderClearanceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CylinderClearanceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_CylinderClearanceUnits.Location = New System.Drawing.Point(189, 196)
        Me.CMB_CylinderClearanceUnits.Name = "CMB_CylinderClearanceUnits"
        Me.CMB_CylinderClearanceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_CylinderClearanceUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_CylinderClearanceUnits.TabIndex = 352
        Me.CMB_CylinderClearanceUnits.Visible = False
        '
        'LBL_CylinderClearance
        '
        Me.LBL_CylinderClearance.BackColor = System.Drawing.Color.Transparent
        Me.LBL_CylinderClearance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CylinderClearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CylinderClearance.Location = New System.Drawing.Point(3, 199)
        Me.LBL_CylinderClearance.Name = "LBL_CylinderClearance"
        Me.LBL_CylinderClearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CylinderClearance.Size = New System.Drawing.Size(114, 19)
        Me.LBL_CylinderClearance.TabIndex = 350
        Me.LBL_CylinderClearance.Text = "Cylinder Clearance:"
        Me.LBL_CylinderClearance.Visible = False
        '
        'TXT_CylinderClearance
        '
        Me.TXT_CylinderClearance.AcceptsReturn = True
        Me.TXT_CylinderClearance.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_CylinderClearance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_CylinderClearance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_CylinderClearance.Location = New System.Drawing.Point(119, 196)
        Me.TXT_CylinderClearance.MaxLength = 0
        Me.TXT_CylinderClearance.Name = "TXT_CylinderClearance"
        Me.TXT_CylinderClearance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_CylinderClearance.Size = New System.Drawing.Size(64, 20)
        Me.TXT_CylinderClearance.TabIndex = 351
        Me.TXT_CylinderClearance.Visible = False
        '
        'CMB_RodLengthUnits
        '
        Me.CMB_RodLengthUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RodLengthUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RodLengthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RodLengthUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RodLengthUnits.Location = New System.Drawing.Point(189, 146)
        Me.CMB_RodLengthUnits.Name = "CMB_RodLengthUnits"
        Me.CMB_RodLengthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RodLengthUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_RodLengthUnits.TabIndex = 349
        Me.CMB_RodLengthUnits.Visible = False
        '
        'CMB_StrokeUnits
        '
        Me.CMB_StrokeUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_StrokeUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_StrokeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_StrokeUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_StrokeUnits.Location = New System.Drawing.Point(189, 121)
        Me.CMB_StrokeUnits.Name = "CMB_StrokeUnits"
        Me.CMB_StrokeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_StrokeUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_StrokeUnits.TabIndex = 346
        Me.CMB_StrokeUnits.Visible = False
        '
        'CMB_BoreUnits
        '
        Me.CMB_BoreUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_BoreUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_BoreUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_BoreUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_BoreUnits.Location = New System.Drawing.Point(189, 97)
        Me.CMB_BoreUnits.Name = "CMB_BoreUnits"
        Me.CMB_BoreUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_BoreUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_BoreUnits.TabIndex = 343
        Me.CMB_BoreUnits.Visible = False
        '
        'LBL_FixedCond_PeriodicRPMUnits
        '
        Me.LBL_FixedCond_PeriodicRPMUnits.AutoSize = True
        Me.LBL_FixedCond_PeriodicRPMUnits.Location = New System.Drawing.Point(189, 76)
        Me.LBL_FixedCond_PeriodicRPMUnits.Name = "LBL_FixedCond_PeriodicRPMUnits"
        Me.LBL_FixedCond_PeriodicRPMUnits.Size = New System.Drawing.Size(24, 13)
        Me.LBL_FixedCond_PeriodicRPMUnits.TabIndex = 41
        Me.LBL_FixedCond_PeriodicRPMUnits.Text = "rpm"
        '
        'CMB_NumHeads
        '
        Me.CMB_NumHeads.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NumHeads.FormattingEnabled = True
        Me.CMB_NumHeads.Location = New System.Drawing.Point(119, 49)
        Me.CMB_NumHeads.Name = "CMB_NumHeads"
        Me.CMB_NumHeads.Size = New System.Drawing.Size(41, 21)
        Me.CMB_NumHeads.TabIndex = 40
        '
        'FRM_PeriodicGraph
        '
        Me.FRM_PeriodicGraph.Controls.Add(Me.LBL_GraphFlowRateUnits)
        Me.FRM_PeriodicGraph.Controls.Add(Me.GRA_Periodic)
        Me.FRM_PeriodicGraph.Location = New System.Drawing.Point(1274, 406)
        Me.FRM_PeriodicGraph.Name = "FRM_PeriodicGraph"
        Me.FRM_PeriodicGraph.Size = New System.Drawing.Size(445, 280)
        Me.FRM_PeriodicGraph.TabIndex = 42
        Me.FRM_PeriodicGraph.TabStop = False
        Me.FRM_PeriodicGraph.Text = "Periodic Flow Rate (One Period Shown)"
        Me.FRM_PeriodicGraph.Visible = False
        '
        'LBL_GraphFlowRateUnits
        '
        Me.LBL_GraphFlowRateUnits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_GraphFlowRateUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GraphFlowRateUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GraphFlowRateUnits.Location = New System.Drawing.Point(11, 252)
        Me.LBL_GraphFlowRateUnits.Name = "LBL_GraphFlowRateUnits"
        Me.LBL_GraphFlowRateUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GraphFlowRateUnits.Size = New System.Drawing.Size(120, 19)
        Me.LBL_GraphFlowRateUnits.TabIndex = 386
        Me.LBL_GraphFlowRateUnits.Text = "Graph Flow Rate Units:"
        Me.LBL_GraphFlowRateUnits.Visible = False
        '
        'GRA_Periodic
        '
        Me.GRA_Periodic.AutoLayout = False
        Me.GRA_Periodic.BackColor = System.Drawing.SystemColors.Window
        Me.GRA_Periodic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_Periodic.Legend.LegendID = -1
        Me.GRA_Periodic.Legend.Name = "Default Legend"
        Me.GRA_Periodic.Location = New System.Drawing.Point(11, 19)
        Me.GRA_Periodic.Name = "GRA_Periodic"
        Me.GRA_Periodic.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_Periodic.Size = New System.Drawing.Size(425, 235)
        Me.GRA_Periodic.TabIndex = 42
        ChartTitle7.Text = ""
        ChartTitle7.TitleID = 0
        Me.GRA_Periodic.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle7})
        '
        'IMG_RecipCylinder
        '
        Me.IMG_RecipCylinder.Image = My.Resources.Resources.CylinderDetails
        Me.IMG_RecipCylinder.ImageLocation = ""
        Me.IMG_RecipCylinder.Location = New System.Drawing.Point(1497, 601)
        Me.IMG_RecipCylinder.Name = "IMG_RecipCylinder"
        Me.IMG_RecipCylinder.Size = New System.Drawing.Size(421, 123)
        Me.IMG_RecipCylinder.TabIndex = 347
        Me.IMG_RecipCylinder.TabStop = False
        Me.IMG_RecipCylinder.Visible = False
        '
        'TXT_4QOP_OP
        '
        Me.TXT_4QOP_OP.Location = New System.Drawing.Point(4, 18)
        Me.TXT_4QOP_OP.Name = "TXT_4QOP_OP"
        Me.TXT_4QOP_OP.ReadOnly = True
        Me.TXT_4QOP_OP.Size = New System.Drawing.Size(100, 20)
        Me.TXT_4QOP_OP.TabIndex = 46
        '
        'LBL_4QOP_Sample
        '
        Me.LBL_4QOP_Sample.AutoSize = True
        Me.LBL_4QOP_Sample.Location = New System.Drawing.Point(2, 2)
        Me.LBL_4QOP_Sample.Name = "LBL_4QOP_Sample"
        Me.LBL_4QOP_Sample.Size = New System.Drawing.Size(121, 13)
        Me.LBL_4QOP_Sample.TabIndex = 337
        Me.LBL_4QOP_Sample.Text = "Sample Operating Point:"
        '
        'CMB_FixedCond_NomFlowSlurry
        '
        Me.CMB_FixedCond_NomFlowSlurry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FixedCond_NomFlowSlurry.FormattingEnabled = True
        Me.CMB_FixedCond_NomFlowSlurry.Location = New System.Drawing.Point(1150, 664)
        Me.CMB_FixedCond_NomFlowSlurry.Name = "CMB_FixedCond_NomFlowSlurry"
        Me.CMB_FixedCond_NomFlowSlurry.Size = New System.Drawing.Size(109, 21)
        Me.CMB_FixedCond_NomFlowSlurry.TabIndex = 41
        '
        'CMB_FixedCond_NomFlowUnits
        '
        Me.CMB_FixedCond_NomFlowUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FixedCond_NomFlowUnits.FormattingEnabled = True
        Me.CMB_FixedCond_NomFlowUnits.Location = New System.Drawing.Point(1051, 665)
        Me.CMB_FixedCond_NomFlowUnits.Name = "CMB_FixedCond_NomFlowUnits"
        Me.CMB_FixedCond_NomFlowUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_FixedCond_NomFlowUnits.TabIndex = 40
        '
        'FRM_Trans_StartupGridOptions
        '
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.LBL_Trans_Startup_RatedSpeed)
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.LBL_Trans_StartupSpeedRPM)
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.TXT_Trans_StartupSpeedSyncRPM)
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.LBL_Trans_StartupSpeedSync)
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.OPT_Trans_StartupSpeedSyncMotor)
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.OPT_Trans_StartupSpeedRatedPump)
        Me.FRM_Trans_StartupGridOptions.Controls.Add(Me.OPT_Trans_StartupSpeedShaft)
        Me.FRM_Trans_StartupGridOptions.Location = New System.Drawing.Point(1274, 104)
        Me.FRM_Trans_StartupGridOptions.Name = "FRM_Trans_StartupGridOptions"
        Me.FRM_Trans_StartupGridOptions.Size = New System.Drawing.Size(250, 106)
        Me.FRM_Trans_StartupGridOptions.TabIndex = 340
        Me.FRM_Trans_StartupGridOptions.TabStop = False
        Me.FRM_Trans_StartupGridOptions.Text = "Speed"
        '
        'LBL_Trans_Startup_RatedSpeed
        '
        Me.LBL_Trans_Startup_RatedSpeed.AutoSize = True
        Me.LBL_Trans_Startup_RatedSpeed.Enabled = False
        Me.LBL_Trans_Startup_RatedSpeed.Location = New System.Drawing.Point(149, 41)
        Me.LBL_Trans_Startup_RatedSpeed.Name = "LBL_Trans_Startup_RatedSpeed"
        Me.LBL_Trans_Startup_RatedSpeed.Size = New System.Drawing.Size(38, 13)
        Me.LBL_Trans_Startup_RatedSpeed.TabIndex = 342
        Me.LBL_Trans_Startup_RatedSpeed.Text = "(x rpm)"
        '
        'LBL_Trans_StartupSpeedRPM
        '
        Me.LBL_Trans_StartupSpeedRPM.AutoSize = True
        Me.LBL_Trans_StartupSpeedRPM.Location = New System.Drawing.Point(220, 81)
        Me.LBL_Trans_StartupSpeedRPM.Name = "LBL_Trans_StartupSpeedRPM"
        Me.LBL_Trans_StartupSpeedRPM.Size = New System.Drawing.Size(24, 13)
        Me.LBL_Trans_StartupSpeedRPM.TabIndex = 341
        Me.LBL_Trans_StartupSpeedRPM.Text = "rpm"
        '
        'TXT_Trans_StartupSpeedSyncRPM
        '
        Me.TXT_Trans_StartupSpeedSyncRPM.Location = New System.Drawing.Point(165, 78)
        Me.TXT_Trans_StartupSpeedSyncRPM.Name = "TXT_Trans_StartupSpeedSyncRPM"
        Me.TXT_Trans_StartupSpeedSyncRPM.Size = New System.Drawing.Size(49, 20)
        Me.TXT_Trans_StartupSpeedSyncRPM.TabIndex = 4
        '
        'LBL_Trans_StartupSpeedSync
        '
        Me.LBL_Trans_StartupSpeedSync.AutoSize = True
        Me.LBL_Trans_StartupSpeedSync.Location = New System.Drawing.Point(23, 81)
        Me.LBL_Trans_StartupSpeedSync.Name = "LBL_Trans_StartupSpeedSync"
        Me.LBL_Trans_StartupSpeedSync.Size = New System.Drawing.Size(136, 13)
        Me.LBL_Trans_StartupSpeedSync.TabIndex = 3
        Me.LBL_Trans_StartupSpeedSync.Text = "Synchronous Motor Speed:"
        '
        'OPT_Trans_StartupSpeedSyncMotor
        '
        Me.OPT_Trans_StartupSpeedSyncMotor.AutoSize = True
        Me.OPT_Trans_StartupSpeedSyncMotor.Location = New System.Drawing.Point(7, 58)
        Me.OPT_Trans_StartupSpeedSyncMotor.Name = "OPT_Trans_StartupSpeedSyncMotor"
        Me.OPT_Trans_StartupSpeedSyncMotor.Size = New System.Drawing.Size(169, 17)
        Me.OPT_Trans_StartupSpeedSyncMotor.TabIndex = 2
        Me.OPT_Trans_StartupSpeedSyncMotor.TabStop = True
        Me.OPT_Trans_StartupSpeedSyncMotor.Text = "Percent of Synchronous Motor"
        Me.OPT_Trans_StartupSpeedSyncMotor.UseVisualStyleBackColor = True
        '
        'OPT_Trans_StartupSpeedRatedPump
        '
        Me.OPT_Trans_StartupSpeedRatedPump.AutoSize = True
        Me.OPT_Trans_StartupSpeedRatedPump.Location = New System.Drawing.Point(7, 39)
        Me.OPT_Trans_StartupSpeedRatedPump.Name = "OPT_Trans_StartupSpeedRatedPump"
        Me.OPT_Trans_StartupSpeedRatedPump.Size = New System.Drawing.Size(136, 17)
        Me.OPT_Trans_StartupSpeedRatedPump.TabIndex = 1
        Me.OPT_Trans_StartupSpeedRatedPump.TabStop = True
        Me.OPT_Trans_StartupSpeedRatedPump.Text = "Percent of Rated Pump"
        Me.OPT_Trans_StartupSpeedRatedPump.UseVisualStyleBackColor = True
        '
        'OPT_Trans_StartupSpeedShaft
        '
        Me.OPT_Trans_StartupSpeedShaft.AutoSize = True
        Me.OPT_Trans_StartupSpeedShaft.Location = New System.Drawing.Point(7, 20)
        Me.OPT_Trans_StartupSpeedShaft.Name = "OPT_Trans_StartupSpeedShaft"
        Me.OPT_Trans_StartupSpeedShaft.Size = New System.Drawing.Size(76, 17)
        Me.OPT_Trans_StartupSpeedShaft.TabIndex = 0
        Me.OPT_Trans_StartupSpeedShaft.TabStop = True
        Me.OPT_Trans_StartupSpeedShaft.Text = "Shaft (rpm)"
        Me.OPT_Trans_StartupSpeedShaft.UseVisualStyleBackColor = True
        '
        'BTN_Category_PAT_Temp
        '
        Me.BTN_Category_PAT_Temp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Category_PAT_Temp.Location = New System.Drawing.Point(1791, 218)
        Me.BTN_Category_PAT_Temp.Name = "BTN_Category_PAT_Temp"
        Me.BTN_Category_PAT_Temp.Size = New System.Drawing.Size(60, 60)
        Me.BTN_Category_PAT_Temp.TabIndex = 341
        Me.BTN_Category_PAT_Temp.UseVisualStyleBackColor = False
        Me.BTN_Category_PAT_Temp.Visible = False
        '
        'CMB_SameAs
        '
        Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SameAs.Location = New System.Drawing.Point(126, 82)
        Me.CMB_SameAs.Name = "CMB_SameAs"
        Me.CMB_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SameAs.Size = New System.Drawing.Size(220, 21)
        Me.CMB_SameAs.TabIndex = 12
        '
        'CMB_Name
        '
        Me.CMB_Name.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Name.Location = New System.Drawing.Point(126, 35)
        Me.CMB_Name.Name = "CMB_Name"
        Me.CMB_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Name.Size = New System.Drawing.Size(220, 21)
        Me.CMB_Name.Sorted = True
        Me.CMB_Name.TabIndex = 8
        '
        'CMB_CustomList
        '
        Me.CMB_CustomList.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_CustomList.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CustomList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_CustomList.Location = New System.Drawing.Point(126, 58)
        Me.CMB_CustomList.Name = "CMB_CustomList"
        Me.CMB_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_CustomList.Size = New System.Drawing.Size(220, 21)
        Me.CMB_CustomList.Sorted = True
        Me.CMB_CustomList.TabIndex = 10
        '
        'TT_PmpfrmImages
        '
        Me.TT_PmpfrmImages.AutoClose = 6000
        Me.TT_PmpfrmImages.BackColor = System.Drawing.Color.White
        Me.TT_PmpfrmImages.Delay = 20
        '
        'FLY_InfoPopup
        '
        Me.FLY_InfoPopup.Appearance.BackColor = System.Drawing.Color.Black
        Me.FLY_InfoPopup.Appearance.Options.UseBackColor = True
        Me.FLY_InfoPopup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FLY_InfoPopup.Controls.Add(Me.FlyoutPanelControl4)
        Me.FLY_InfoPopup.Location = New System.Drawing.Point(1033, 223)
        Me.FLY_InfoPopup.Name = "FLY_InfoPopup"
        Me.FLY_InfoPopup.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.None
        Me.FLY_InfoPopup.Options.CloseOnOuterClick = True
        Me.FLY_InfoPopup.OptionsBeakPanel.BackColor = System.Drawing.Color.Black
        Me.FLY_InfoPopup.OptionsBeakPanel.BeakLocation = DevExpress.Utils.BeakPanelBeakLocation.Right
        Me.FLY_InfoPopup.OptionsBeakPanel.BorderColor = System.Drawing.Color.Black
        Me.FLY_InfoPopup.Size = New System.Drawing.Size(150, 73)
        Me.FLY_InfoPopup.TabIndex = 342
        '
        'FlyoutPanelControl4
        '
        Me.FlyoutPanelControl4.Controls.Add(Me.LBL_InfoPopup)
        Me.FlyoutPanelControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl4.FlyoutPanel = Me.FLY_InfoPopup
        Me.FlyoutPanelControl4.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl4.Name = "FlyoutPanelControl4"
        Me.FlyoutPanelControl4.Size = New System.Drawing.Size(148, 71)
        Me.FlyoutPanelControl4.TabIndex = 0
        '
        'LBL_InfoPopup
        '
        Me.LBL_InfoPopup.BackColor = System.Drawing.SystemColors.Info
        Me.LBL_InfoPopup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBL_InfoPopup.ForeColor = System.Drawing.Color.Blue
        Me.LBL_InfoPopup.Location = New System.Drawing.Point(2, 2)
        Me.LBL_InfoPopup.Name = "LBL_InfoPopup"
        Me.LBL_InfoPopup.Size = New System.Drawing.Size(144, 67)
        Me.LBL_InfoPopup.TabIndex = 0
        Me.LBL_InfoPopup.Text = "Info Text"
        '
        'PNL_4QOP
        '
        Me.PNL_4QOP.Controls.Add(Me.TXT_4QOP_OP)
        Me.PNL_4QOP.Controls.Add(Me.LBL_4QOP_Sample)
        Me.PNL_4QOP.Location = New System.Drawing.Point(1274, 52)
        Me.PNL_4QOP.Name = "PNL_4QOP"
        Me.PNL_4QOP.Size = New System.Drawing.Size(125, 44)
        Me.PNL_4QOP.TabIndex = 343
        Me.PNL_4QOP.Visible = False
        '
        'FRM_PDCompressorType
        '
        Me.FRM_PDCompressorType.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_PDCompressorType.Controls.Add(Me.OPT_FixedFlowRate)
        Me.FRM_PDCompressorType.Controls.Add(Me.OPT_ReciprocatingCompressor)
        Me.FRM_PDCompressorType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_PDCompressorType.Location = New System.Drawing.Point(899, 343)
        Me.FRM_PDCompressorType.Name = "FRM_PDCompressorType"
        Me.FRM_PDCompressorType.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_PDCompressorType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_PDCompressorType.Size = New System.Drawing.Size(296, 42)
        Me.FRM_PDCompressorType.TabIndex = 346
        Me.FRM_PDCompressorType.TabStop = False
        Me.FRM_PDCompressorType.Text = "Type"
        '
        'OPT_FixedFlowRate
        '
        Me.OPT_FixedFlowRate.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FixedFlowRate.Checked = True
        Me.OPT_FixedFlowRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FixedFlowRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FixedFlowRate.Location = New System.Drawing.Point(10, 17)
        Me.OPT_FixedFlowRate.Name = "OPT_FixedFlowRate"
        Me.OPT_FixedFlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FixedFlowRate.Size = New System.Drawing.Size(107, 18)
        Me.OPT_FixedFlowRate.TabIndex = 346
        Me.OPT_FixedFlowRate.TabStop = True
        Me.OPT_FixedFlowRate.Tag = "0"
        Me.OPT_FixedFlowRate.Text = "Fixed Flow Rate"
        Me.OPT_FixedFlowRate.UseVisualStyleBackColor = False
        '
        'OPT_ReciprocatingCompressor
        '
        Me.OPT_ReciprocatingCompressor.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ReciprocatingCompressor.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ReciprocatingCompressor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ReciprocatingCompressor.Location = New System.Drawing.Point(119, 17)
        Me.OPT_ReciprocatingCompressor.Name = "OPT_ReciprocatingCompressor"
        Me.OPT_ReciprocatingCompressor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ReciprocatingCompressor.Size = New System.Drawing.Size(152, 18)
        Me.OPT_ReciprocatingCompressor.TabIndex = 347
        Me.OPT_ReciprocatingCompressor.TabStop = True
        Me.OPT_ReciprocatingCompressor.Tag = "1"
        Me.OPT_ReciprocatingCompressor.Text = "Reciprocating Compressor"
        Me.OPT_ReciprocatingCompressor.UseVisualStyleBackColor = False
        '
        'FRM_ValveTiming
        '
        Me.FRM_ValveTiming.Controls.Add(Me.PNL_EstimatedValveTiming)
        Me.FRM_ValveTiming.Controls.Add(Me.PNL_UserSpeciedValveTiming)
        Me.FRM_ValveTiming.Controls.Add(Me.OPT_EstimateValveTiming)
        Me.FRM_ValveTiming.Controls.Add(Me.OPT_UserSpecifiedValveTiming)
        Me.FRM_ValveTiming.Controls.Add(Me.BTN_Help_ValveTiming)
        Me.FRM_ValveTiming.Location = New System.Drawing.Point(1229, 442)
        Me.FRM_ValveTiming.Name = "FRM_ValveTiming"
        Me.FRM_ValveTiming.Size = New System.Drawing.Size(430, 115)
        Me.FRM_ValveTiming.TabIndex = 47
        Me.FRM_ValveTiming.TabStop = False
        Me.FRM_ValveTiming.Text = "Valve Timing"
        Me.FRM_ValveTiming.Visible = False
        '
        'PNL_EstimatedValveTiming
        '
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.LBL_ValveTimingEstInfo)
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.LBL_ClearanceUnits_EstTiming)
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.CMB_PressureRiseUnits_EstTiming)
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.LBL_Clearance_EstTiming)
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.LBL_PressureRise_EstTiming)
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.TXT_Clearance_EstTiming)
        Me.PNL_EstimatedValveTiming.Controls.Add(Me.TXT_PressureRise_EstTiming)
        Me.PNL_EstimatedValveTiming.Location = New System.Drawing.Point(6, 37)
        Me.PNL_EstimatedValveTiming.Name = "PNL_EstimatedValveTiming"
        Me.PNL_EstimatedValveTiming.Size = New System.Drawing.Size(410, 58)
        Me.PNL_EstimatedValveTiming.TabIndex = 382
        Me.PNL_EstimatedValveTiming.Visible = False
        '
        'LBL_ValveTimingEstInfo
        '
        Me.LBL_ValveTimingEstInfo.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ValveTimingEstInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ValveTimingEstInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_ValveTimingEstInfo.Location = New System.Drawing.Point(270, 9)
        Me.LBL_ValveTimingEstInfo.Name = "LBL_ValveTimingEstInfo"
        Me.LBL_ValveTimingEstInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ValveTimingEstInfo.Size = New System.Drawing.Size(128, 43)
        Me.LBL_ValveTimingEstInfo.TabIndex = 388
        Me.LBL_ValveTimingEstInfo.Text = "Fluid Density and Bulk Modulus must be defined to estimate valve timing"
        '
        'LBL_ClearanceUnits_EstTiming
        '
        Me.LBL_ClearanceUnits_EstTiming.AutoSize = True
        Me.LBL_ClearanceUnits_EstTiming.Location = New System.Drawing.Point(164, 36)
        Me.LBL_ClearanceUnits_EstTiming.Name = "LBL_ClearanceUnits_EstTiming"
        Me.LBL_ClearanceUnits_EstTiming.Size = New System.Drawing.Size(15, 13)
        Me.LBL_ClearanceUnits_EstTiming.TabIndex = 387
        Me.LBL_ClearanceUnits_EstTiming.Text = "%"
        '
        'CMB_PressureRiseUnits_EstTiming
        '
        Me.CMB_PressureRiseUnits_EstTiming.BackColor = System.Drawing.SystemColors.Control
        Me.CMB_PressureRiseUnits_EstTiming.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_PressureRiseUnits_EstTiming.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PressureRiseUnits_EstTiming.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_PressureRiseUnits_EstTiming.Location = New System.Drawing.Point(160, 6)
        Me.CMB_PressureRiseUnits_EstTiming.Name = "CMB_PressureRiseUnits_EstTiming"
        Me.CMB_PressureRiseUnits_EstTiming.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_PressureRiseUnits_EstTiming.Size = New System.Drawing.Size(96, 21)
        Me.CMB_PressureRiseUnits_EstTiming.TabIndex = 386
        '
        'LBL_Clearance_EstTiming
        '
        Me.LBL_Clearance_EstTiming.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Clearance_EstTiming.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Clearance_EstTiming.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Clearance_EstTiming.Location = New System.Drawing.Point(9, 35)
        Me.LBL_Clearance_EstTiming.Name = "LBL_Clearance_EstTiming"
        Me.LBL_Clearance_EstTiming.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Clearance_EstTiming.Size = New System.Drawing.Size(81, 19)
        Me.LBL_Clearance_EstTiming.TabIndex = 385
        Me.LBL_Clearance_EstTiming.Text = "Clearance:"
        '
        'LBL_PressureRise_EstTiming
        '
        Me.LBL_PressureRise_EstTiming.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PressureRise_EstTiming.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PressureRise_EstTiming.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PressureRise_EstTiming.Location = New System.Drawing.Point(9, 9)
        Me.LBL_PressureRise_EstTiming.Name = "LBL_PressureRise_EstTiming"
        Me.LBL_PressureRise_EstTiming.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PressureRise_EstTiming.Size = New System.Drawing.Size(81, 19)
        Me.LBL_PressureRise_EstTiming.TabIndex = 382
        Me.LBL_PressureRise_EstTiming.Text = "Pressure Rise:"
        '
        'TXT_Clearance_EstTiming
        '
        Me.TXT_Clearance_EstTiming.Location = New System.Drawing.Point(90, 32)
        Me.TXT_Clearance_EstTiming.Name = "TXT_Clearance_EstTiming"
        Me.TXT_Clearance_EstTiming.Size = New System.Drawing.Size(64, 20)
        Me.TXT_Clearance_EstTiming.TabIndex = 384
        '
        'TXT_PressureRise_EstTiming
        '
        Me.TXT_PressureRise_EstTiming.Location = New System.Drawing.Point(90, 6)
        Me.TXT_PressureRise_EstTiming.Name = "TXT_PressureRise_EstTiming"
        Me.TXT_PressureRise_EstTiming.Size = New System.Drawing.Size(64, 20)
        Me.TXT_PressureRise_EstTiming.TabIndex = 383
        '
        'PNL_UserSpeciedValveTiming
        '
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_DischargeValve)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_SuctionValve)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_DischargeValveClosingAngleUnits)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.TXT_DischargeValveClosingAngle)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_SuctionValveClosingAngleUnits)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_DischargeValveClosingAngle)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.TXT_SuctionValveClosingAngle)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.TXT_DischargeValveOpeningAngle)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_SuctionValveClosingAngle)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_DischargeValveOpeningAngleUnits)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.TXT_SuctionValveOpeningAngle)
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_DischargeValveOpeningAngle)
        '
        End Sub

    End Class
