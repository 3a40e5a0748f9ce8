Partial Class Pump_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart9()
        Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_SuctionValveOpeningAngle)
		Me.PNL_UserSpeciedValveTiming.Controls.Add(Me.LBL_SuctionValveOpeningAngleUnits)
		Me.PNL_UserSpeciedValveTiming.Location = New System.Drawing.Point(6, 37)
		Me.PNL_UserSpeciedValveTiming.Name = "PNL_UserSpeciedValveTiming"
		Me.PNL_UserSpeciedValveTiming.Size = New System.Drawing.Size(394, 71)
		Me.PNL_UserSpeciedValveTiming.TabIndex = 378
		Me.LBL_DischargeValve.AutoSize = True
		Me.LBL_DischargeValve.Location = New System.Drawing.Point(233, 5)
		Me.LBL_DischargeValve.Name = "LBL_DischargeValve"
		Me.LBL_DischargeValve.Size = New System.Drawing.Size(151, 13)
		Me.LBL_DischargeValve.TabIndex = 391
		Me.LBL_DischargeValve.Text = "Discharge Valve Crank Angles"
		Me.LBL_SuctionValve.AutoSize = True
		Me.LBL_SuctionValve.Location = New System.Drawing.Point(22, 5)
		Me.LBL_SuctionValve.Name = "LBL_SuctionValve"
		Me.LBL_SuctionValve.Size = New System.Drawing.Size(139, 13)
		Me.LBL_SuctionValve.TabIndex = 390
		Me.LBL_SuctionValve.Text = "Suction Valve Crank Angles"
		Me.LBL_DischargeValveClosingAngleUnits.AutoSize = True
		Me.LBL_DischargeValveClosingAngleUnits.Location = New System.Drawing.Point(339, 52)
		Me.LBL_DischargeValveClosingAngleUnits.Name = "LBL_DischargeValveClosingAngleUnits"
		Me.LBL_DischargeValveClosingAngleUnits.Size = New System.Drawing.Size(45, 13)
		Me.LBL_DischargeValveClosingAngleUnits.TabIndex = 388
		Me.LBL_DischargeValveClosingAngleUnits.Text = "degrees"
		Me.TXT_DischargeValveClosingAngle.Location = New System.Drawing.Point(269, 48)
		Me.TXT_DischargeValveClosingAngle.Name = "TXT_DischargeValveClosingAngle"
		Me.TXT_DischargeValveClosingAngle.Size = New System.Drawing.Size(64, 20)
		Me.TXT_DischargeValveClosingAngle.TabIndex = 386
		Me.LBL_SuctionValveClosingAngleUnits.AutoSize = True
		Me.LBL_SuctionValveClosingAngleUnits.Location = New System.Drawing.Point(131, 52)
		Me.LBL_SuctionValveClosingAngleUnits.Name = "LBL_SuctionValveClosingAngleUnits"
		Me.LBL_SuctionValveClosingAngleUnits.Size = New System.Drawing.Size(45, 13)
		Me.LBL_SuctionValveClosingAngleUnits.TabIndex = 389
		Me.LBL_SuctionValveClosingAngleUnits.Text = "degrees"
		Me.LBL_DischargeValveClosingAngle.AutoSize = True
		Me.LBL_DischargeValveClosingAngle.Location = New System.Drawing.Point(219, 52)
		Me.LBL_DischargeValveClosingAngle.Name = "LBL_DischargeValveClosingAngle"
		Me.LBL_DischargeValveClosingAngle.Size = New System.Drawing.Size(44, 13)
		Me.LBL_DischargeValveClosingAngle.TabIndex = 384
		Me.LBL_DischargeValveClosingAngle.Text = "Closing:"
		Me.TXT_SuctionValveClosingAngle.Location = New System.Drawing.Point(60, 48)
		Me.TXT_SuctionValveClosingAngle.Name = "TXT_SuctionValveClosingAngle"
		Me.TXT_SuctionValveClosingAngle.Size = New System.Drawing.Size(64, 20)
		Me.TXT_SuctionValveClosingAngle.TabIndex = 387
		Me.TXT_DischargeValveOpeningAngle.Location = New System.Drawing.Point(269, 22)
		Me.TXT_DischargeValveOpeningAngle.Name = "TXT_DischargeValveOpeningAngle"
		Me.TXT_DischargeValveOpeningAngle.Size = New System.Drawing.Size(64, 20)
		Me.TXT_DischargeValveOpeningAngle.TabIndex = 380
		Me.LBL_SuctionValveClosingAngle.AutoSize = True
		Me.LBL_SuctionValveClosingAngle.Location = New System.Drawing.Point(13, 52)
		Me.LBL_SuctionValveClosingAngle.Name = "LBL_SuctionValveClosingAngle"
		Me.LBL_SuctionValveClosingAngle.Size = New System.Drawing.Size(44, 13)
		Me.LBL_SuctionValveClosingAngle.TabIndex = 385
		Me.LBL_SuctionValveClosingAngle.Text = "Closing:"
		Me.LBL_DischargeValveOpeningAngleUnits.AutoSize = True
		Me.LBL_DischargeValveOpeningAngleUnits.Location = New System.Drawing.Point(339, 25)
		Me.LBL_DischargeValveOpeningAngleUnits.Name = "LBL_DischargeValveOpeningAngleUnits"
		Me.LBL_DischargeValveOpeningAngleUnits.Size = New System.Drawing.Size(45, 13)
		Me.LBL_DischargeValveOpeningAngleUnits.TabIndex = 382
		Me.LBL_DischargeValveOpeningAngleUnits.Text = "degrees"
		Me.TXT_SuctionValveOpeningAngle.Location = New System.Drawing.Point(60, 22)
		Me.TXT_SuctionValveOpeningAngle.Name = "TXT_SuctionValveOpeningAngle"
		Me.TXT_SuctionValveOpeningAngle.Size = New System.Drawing.Size(64, 20)
		Me.TXT_SuctionValveOpeningAngle.TabIndex = 381
		Me.LBL_DischargeValveOpeningAngle.AutoSize = True
		Me.LBL_DischargeValveOpeningAngle.Location = New System.Drawing.Point(215, 25)
		Me.LBL_DischargeValveOpeningAngle.Name = "LBL_DischargeValveOpeningAngle"
		Me.LBL_DischargeValveOpeningAngle.Size = New System.Drawing.Size(50, 13)
		Me.LBL_DischargeValveOpeningAngle.TabIndex = 378
		Me.LBL_DischargeValveOpeningAngle.Text = "Opening:"
		Me.LBL_SuctionValveOpeningAngle.AutoSize = True
		Me.LBL_SuctionValveOpeningAngle.Location = New System.Drawing.Point(5, 25)
		Me.LBL_SuctionValveOpeningAngle.Name = "LBL_SuctionValveOpeningAngle"
		Me.LBL_SuctionValveOpeningAngle.Size = New System.Drawing.Size(50, 13)
		Me.LBL_SuctionValveOpeningAngle.TabIndex = 379
		Me.LBL_SuctionValveOpeningAngle.Text = "Opening:"
		Me.LBL_SuctionValveOpeningAngleUnits.AutoSize = True
		Me.LBL_SuctionValveOpeningAngleUnits.Location = New System.Drawing.Point(130, 25)
		Me.LBL_SuctionValveOpeningAngleUnits.Name = "LBL_SuctionValveOpeningAngleUnits"
		Me.LBL_SuctionValveOpeningAngleUnits.Size = New System.Drawing.Size(45, 13)
		Me.LBL_SuctionValveOpeningAngleUnits.TabIndex = 383
		Me.LBL_SuctionValveOpeningAngleUnits.Text = "degrees"
		Me.OPT_EstimateValveTiming.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_EstimateValveTiming.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_EstimateValveTiming.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_EstimateValveTiming.Location = New System.Drawing.Point(120, 19)
		Me.OPT_EstimateValveTiming.Name = "OPT_EstimateValveTiming"
		Me.OPT_EstimateValveTiming.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_EstimateValveTiming.Size = New System.Drawing.Size(79, 18)
		Me.OPT_EstimateValveTiming.TabIndex = 378
		Me.OPT_EstimateValveTiming.Tag = "0"
		Me.OPT_EstimateValveTiming.Text = "Estimated"
		Me.OPT_EstimateValveTiming.UseVisualStyleBackColor = False
		Me.OPT_UserSpecifiedValveTiming.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_UserSpecifiedValveTiming.Checked = True
		Me.OPT_UserSpecifiedValveTiming.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_UserSpecifiedValveTiming.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_UserSpecifiedValveTiming.Location = New System.Drawing.Point(12, 19)
		Me.OPT_UserSpecifiedValveTiming.Name = "OPT_UserSpecifiedValveTiming"
		Me.OPT_UserSpecifiedValveTiming.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_UserSpecifiedValveTiming.Size = New System.Drawing.Size(108, 18)
		Me.OPT_UserSpecifiedValveTiming.TabIndex = 379
		Me.OPT_UserSpecifiedValveTiming.TabStop = True
		Me.OPT_UserSpecifiedValveTiming.Tag = "1"
		Me.OPT_UserSpecifiedValveTiming.Text = "User-Specified"
		Me.OPT_UserSpecifiedValveTiming.UseVisualStyleBackColor = False
		Me.BTN_Help_ValveTiming.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help_ValveTiming.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help_ValveTiming.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BTN_Help_ValveTiming.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help_ValveTiming.Location = New System.Drawing.Point(406, 9)
		Me.BTN_Help_ValveTiming.Name = "BTN_Help_ValveTiming"
		Me.BTN_Help_ValveTiming.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help_ValveTiming.Size = New System.Drawing.Size(20, 20)
		Me.BTN_Help_ValveTiming.TabIndex = 375
		Me.BTN_Help_ValveTiming.Text = "?"
		Me.BTN_Help_ValveTiming.UseVisualStyleBackColor = False
		Me.FRM_RecipInitialConditions.Controls.Add(Me.BTN_Help_RecipInitialConditions)
		Me.FRM_RecipInitialConditions.Controls.Add(Me.LBL_RecipCrankAngleOffsetDegrees)
		Me.FRM_RecipInitialConditions.Controls.Add(Me.LBL_RecipCrankAngleOffset)
		Me.FRM_RecipInitialConditions.Controls.Add(Me.TXT_RecipInitialCrankAngle)
		Me.FRM_RecipInitialConditions.Controls.Add(Me.LBL_RecipPressureRatio)
		Me.FRM_RecipInitialConditions.Controls.Add(Me.TXT_RecipPressureRatio)
		Me.FRM_RecipInitialConditions.Location = New System.Drawing.Point(1540, 21)
		Me.FRM_RecipInitialConditions.Name = "FRM_RecipInitialConditions"
		Me.FRM_RecipInitialConditions.Size = New System.Drawing.Size(335, 67)
		Me.FRM_RecipInitialConditions.TabIndex = 45
		Me.FRM_RecipInitialConditions.TabStop = False
		Me.FRM_RecipInitialConditions.Text = "Initial Conditions"
		Me.BTN_Help_RecipInitialConditions.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help_RecipInitialConditions.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help_RecipInitialConditions.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BTN_Help_RecipInitialConditions.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help_RecipInitialConditions.Location = New System.Drawing.Point(311, 10)
		Me.BTN_Help_RecipInitialConditions.Name = "BTN_Help_RecipInitialConditions"
		Me.BTN_Help_RecipInitialConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help_RecipInitialConditions.Size = New System.Drawing.Size(20, 20)
		Me.BTN_Help_RecipInitialConditions.TabIndex = 374
		Me.BTN_Help_RecipInitialConditions.Text = "?"
		Me.BTN_Help_RecipInitialConditions.UseVisualStyleBackColor = False
		Me.LBL_RecipCrankAngleOffsetDegrees.AutoSize = True
		Me.LBL_RecipCrankAngleOffsetDegrees.Location = New System.Drawing.Point(201, 40)
		Me.LBL_RecipCrankAngleOffsetDegrees.Name = "LBL_RecipCrankAngleOffsetDegrees"
		Me.LBL_RecipCrankAngleOffsetDegrees.Size = New System.Drawing.Size(45, 13)
		Me.LBL_RecipCrankAngleOffsetDegrees.TabIndex = 373
		Me.LBL_RecipCrankAngleOffsetDegrees.Text = "degrees"
		Me.LBL_RecipCrankAngleOffsetDegrees.Visible = False
		Me.LBL_RecipCrankAngleOffset.BackColor = System.Drawing.Color.Transparent
		Me.LBL_RecipCrankAngleOffset.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_RecipCrankAngleOffset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_RecipCrankAngleOffset.Location = New System.Drawing.Point(8, 41)
		Me.LBL_RecipCrankAngleOffset.Name = "LBL_RecipCrankAngleOffset"
		Me.LBL_RecipCrankAngleOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_RecipCrankAngleOffset.Size = New System.Drawing.Size(120, 19)
		Me.LBL_RecipCrankAngleOffset.TabIndex = 371
		Me.LBL_RecipCrankAngleOffset.Text = "Crankshaft Phase Shift:"
		Me.LBL_RecipCrankAngleOffset.Visible = False
		Me.TXT_RecipInitialCrankAngle.AcceptsReturn = True
		Me.TXT_RecipInitialCrankAngle.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_RecipInitialCrankAngle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_RecipInitialCrankAngle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_RecipInitialCrankAngle.Location = New System.Drawing.Point(131, 38)
		Me.TXT_RecipInitialCrankAngle.MaxLength = 0
		Me.TXT_RecipInitialCrankAngle.Name = "TXT_RecipInitialCrankAngle"
		Me.TXT_RecipInitialCrankAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_RecipInitialCrankAngle.Size = New System.Drawing.Size(64, 20)
		Me.TXT_RecipInitialCrankAngle.TabIndex = 372
		Me.TXT_RecipInitialCrankAngle.Visible = False
		Me.LBL_RecipPressureRatio.BackColor = System.Drawing.Color.Transparent
		Me.LBL_RecipPressureRatio.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_RecipPressureRatio.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_RecipPressureRatio.Location = New System.Drawing.Point(8, 19)
		Me.LBL_RecipPressureRatio.Name = "LBL_RecipPressureRatio"
		Me.LBL_RecipPressureRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_RecipPressureRatio.Size = New System.Drawing.Size(81, 19)
		Me.LBL_RecipPressureRatio.TabIndex = 369
		Me.LBL_RecipPressureRatio.Text = "Pressure Ratio:"
		Me.LBL_RecipPressureRatio.Visible = False
		Me.TXT_RecipPressureRatio.AcceptsReturn = True
		Me.TXT_RecipPressureRatio.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_RecipPressureRatio.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_RecipPressureRatio.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_RecipPressureRatio.Location = New System.Drawing.Point(131, 16)
		Me.TXT_RecipPressureRatio.MaxLength = 0
		Me.TXT_RecipPressureRatio.Name = "TXT_RecipPressureRatio"
		Me.TXT_RecipPressureRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_RecipPressureRatio.Size = New System.Drawing.Size(64, 20)
		Me.TXT_RecipPressureRatio.TabIndex = 370
		Me.TXT_RecipPressureRatio.Visible = False
		Me.BTN_Help_RecipCompressorConfig.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help_RecipCompressorConfig.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help_RecipCompressorConfig.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BTN_Help_RecipCompressorConfig.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help_RecipCompressorConfig.Location = New System.Drawing.Point(1201, 389)
		Me.BTN_Help_RecipCompressorConfig.Name = "BTN_Help_RecipCompressorConfig"
		Me.BTN_Help_RecipCompressorConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help_RecipCompressorConfig.Size = New System.Drawing.Size(20, 20)
		Me.BTN_Help_RecipCompressorConfig.TabIndex = 376
		Me.BTN_Help_RecipCompressorConfig.Text = "i"
		Me.BTN_Help_RecipCompressorConfig.UseVisualStyleBackColor = False
		Me.TT_CrankAnglesRelativeToCylinders.ToolTipTitle = "Crank Angles Relative to Respective Cylinders (degrees):"
		Me.PNL_PDCompressor.Location = New System.Drawing.Point(899, 221)
		Me.PNL_PDCompressor.Name = "PNL_PDCompressor"
		Me.PNL_PDCompressor.Size = New System.Drawing.Size(113, 69)
		Me.PNL_PDCompressor.TabIndex = 377
		Me.PNL_PDCompressor.Visible = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(1924, 732)
		Me.Controls.Add(Me.PNL_PDCompressor)
		Me.Controls.Add(Me.BTN_Help_RecipCompressorConfig)
		Me.Controls.Add(Me.IMG_RecipCylinder)
		Me.Controls.Add(Me.FRM_ValveTiming)
		Me.Controls.Add(Me.FRM_RecipInitialConditions)
		Me.Controls.Add(Me.FRM_PDCompressorType)
		Me.Controls.Add(Me.PNL_4QOP)
		Me.Controls.Add(Me.FLY_InfoPopup)
		Me.Controls.Add(Me.FRM_HydroModel)
		Me.Controls.Add(Me.BTN_Category_PAT_Temp)
		Me.Controls.Add(Me.FRM_Trans_StartupGridOptions)
		Me.Controls.Add(Me.LBL_Inert_RPM)
		Me.Controls.Add(Me.TXT_Inert_PumpSpeed)
		Me.Controls.Add(Me.LBL_Inert_PumpSpeed)
		Me.Controls.Add(Me.TXT_FixedCond_NumHeads)
		Me.Controls.Add(Me.CMB_FixedCond_NomFlowSlurry)
		Me.Controls.Add(Me.FRM_PeriodicGraph)
		Me.Controls.Add(Me.CMB_FixedCond_NomFlowUnits)
		Me.Controls.Add(Me.PNL_FixedCond_PeriodicControls)
		Me.Controls.Add(Me.windowSize)
		Me.Controls.Add(Me.FRM_Trans_InertialChar)
		Me.Controls.Add(Me.TXT_FixedCond_NomFlow)
		Me.Controls.Add(Me.FRM_TurbineCurve)
		Me.Controls.Add(Me.LBL_FixedCond_NomFlow)
		Me.Controls.Add(Me.PNL_PumpDiagram)
		Me.Controls.Add(Me.FRM_Elevation)
		Me.Controls.Add(Me.FRM_Pipes)
		Me.Controls.Add(Me.TAB_Specs)
		Me.Controls.Add(Me.CMB_SameAs)
		Me.Controls.Add(Me.BTN_Jump)
		Me.Controls.Add(Me.CMB_Name)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.TXT_JctNumber)
		Me.Controls.Add(Me.CMB_CustomList)
		Me.Controls.Add(Me.LBL_ReadOnly)
		Me.Controls.Add(Me.LBL_JctNumber)
		Me.Controls.Add(Me.LBL_SameAs)
		Me.Controls.Add(Me.LBL_Name)
		Me.Controls.Add(Me.LBL_CustomList)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(74, 210)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Pump_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Pump Properties"
		Me.FRM_Elevation.ResumeLayout(False)
		Me.FRM_Elevation.PerformLayout()
		Me.FRM_Pipes.ResumeLayout(False)
		Me.FRM_Pipes.PerformLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Specs.ResumeLayout(False)
		Me.TAB_PumpModel.ResumeLayout(False)
		Me._FRM_TabFolder_0.ResumeLayout(False)
		Me.FRM_PumpSizing.ResumeLayout(False)
		Me.FRM_PDAccHead.ResumeLayout(False)
		Me.FRM_PDAccHead.PerformLayout()
		Me.FRM_FixedCondition.ResumeLayout(False)
		Me.FRM_AssignedFlowPressure.ResumeLayout(False)
		Me.FRM_AssignedFlowPressure.PerformLayout()
		Me.FRM_InterstageBleedFlow.ResumeLayout(False)
		Me.FRM_InterstageBleedFlow.PerformLayout()
		CType(Me.PIC_MultiStagePump, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_SubmergedPump.ResumeLayout(False)
		Me.FRM_SubmergedPump.PerformLayout()
		Me.FRM_Stagnation.ResumeLayout(False)
		Me.FRM_CompressionThermodynamics.ResumeLayout(False)
		Me.FRM_CompressionThermodynamics.PerformLayout()
		Me.FRM_PipingGroup.ResumeLayout(False)
		Me.FRM_ImpellerRatio.ResumeLayout(False)
		Me.FRM_ImpellerRatio.PerformLayout()
		Me.FRM_Type.ResumeLayout(False)
		Me.FRM_CloseVelocity.ResumeLayout(False)
		Me.FRM_CloseVelocity.PerformLayout()
		Me.FRM_PumpCurve.ResumeLayout(False)
		Me.FRM_PumpCurve.PerformLayout()
		CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve.ResumeLayout(False)
		Me.TAB_Curve_PumpGraph.ResumeLayout(False)
		Me.pnl_Tab_Curve_PumpGraph.ResumeLayout(False)
		Me.pnl_Tab_Curve_PumpGraph.PerformLayout()
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve_NPSHRGraph.ResumeLayout(False)
		Me.pnl_TAB_Curve_NPSHRGraph.ResumeLayout(False)
		Me.pnl_TAB_Curve_NPSHRGraph.PerformLayout()
		CType(Me.GRA_NPSHR, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve_EfficiencyGraph.ResumeLayout(False)
		Me.pnl_TAB_Curve_EfficiencyGraph.ResumeLayout(False)
		Me.pnl_TAB_Curve_EfficiencyGraph.PerformLayout()
		CType(Me.GRA_Efficiency, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve_ParametersAndConstants.ResumeLayout(False)
		Me.pnl_TAB_Curve_ParametersAndConstants.ResumeLayout(False)
		Me.pnl_TAB_Curve_ParametersAndConstants.PerformLayout()
		CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_VariableSpeed.ResumeLayout(False)
		Me._FRM_TabFolder_1.ResumeLayout(False)
		Me.FRM_Speed.ResumeLayout(False)
		Me.FRM_Speed.PerformLayout()
		Me.FRM_Control.ResumeLayout(False)
		Me.FRM_Control.PerformLayout()
		Me.FRM_ControlExceed.ResumeLayout(False)
		Me.FRM_StagnationControl.ResumeLayout(False)
		Me.TAB_Thermal.ResumeLayout(False)
		Me._FRM_TabFolder_2.ResumeLayout(False)
		Me.FRM_Thermal.ResumeLayout(False)
		Me.FRM_Thermal.PerformLayout()
		Me.TAB_DeRating.ResumeLayout(False)
		Me._FRM_TabFolder_3.ResumeLayout(False)
		Me._FRM_TabFolder_3.PerformLayout()
		Me.FRM_UserDeratingFactors.ResumeLayout(False)
		Me.FRM_UserDeratingFactors.PerformLayout()
		Me.FRM_EffDerating.ResumeLayout(False)
		Me.FRM_EffDerating.PerformLayout()
		Me.FRM_DeratingMethod.ResumeLayout(False)
		Me.FRM_DeratingData.ResumeLayout(False)
		Me.FRM_DeratingData.PerformLayout()
		Me.TAB_Transient.ResumeLayout(False)
		Me._FRM_TabFolder_4.ResumeLayout(False)
		Me._FRM_TabFolder_4.PerformLayout()
		Me.FRM_TransientData.ResumeLayout(False)
		CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_TransientData.ResumeLayout(False)
		Me.TAB_TransientData_FirstTransient.ResumeLayout(False)
		Me.FRM_TransientTab_FirstTransient.ResumeLayout(False)
		Me.mEditGrid.ResumeLayout(False)
		CType(Me.GRD_TransientData_FirstTransient, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_TransientData_SecondTransient.ResumeLayout(False)
		Me.FRM_TransientTab_SecondTransient.ResumeLayout(False)
		CType(Me.GRD_TransientData_SecondTransient, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Event.ResumeLayout(False)
		CType(Me.TAB_Event, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Event.ResumeLayout(False)
		Me.TAB_Event_FirstEvent.ResumeLayout(False)
		Me.FRM_EventTab_FirstEvent.ResumeLayout(False)
		Me.FRM_EventTab_FirstEvent.PerformLayout()
		Me.TAB_Event_SecondEvent.ResumeLayout(False)
		Me.FRM_EventTab_SecondEvent.ResumeLayout(False)
		Me.FRM_EventTab_SecondEvent.PerformLayout()
		Me.TAB_Event_InertialData.ResumeLayout(False)
		Me.FRM_EventTab_InertialData.ResumeLayout(False)
		Me.FRM_EventTab_InertialData.PerformLayout()
		Me.FRM_RatedConditions.ResumeLayout(False)
		CType(Me.IMG_AngleTypeDisabled_TypeB, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_AngleTypeDisabled_TypeA, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_AngleTypeEnabled_TypeA, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_AngleTypeEnabled_TypeB, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_ApplyTransient.ResumeLayout(False)
		Me.TAB_Optional.ResumeLayout(False)
		Me._FRM_TabFolder_5.ResumeLayout(False)
		Me.FRM_NumParallelPumps.ResumeLayout(False)
		Me.FRM_Design.ResumeLayout(False)
		Me.FRM_Design.PerformLayout()
		Me.FRM_InitialPressure.ResumeLayout(False)
		Me.FRM_InitialPressure.PerformLayout()
		Me.FRM_Display.ResumeLayout(False)
		Me.FRM_Icon.ResumeLayout(False)
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Viscosity.ResumeLayout(False)
		Me.FRM_Viscosity.PerformLayout()
		Me.FRM_BEPFlow.ResumeLayout(False)
		Me.FRM_BEPFlow.PerformLayout()
		Me.FRM_AddEfficiencyData.ResumeLayout(False)
		CType(Me.GRD_EfficiencyData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_SpecialCondition.ResumeLayout(False)
		Me.FRM_ImpellerDia.ResumeLayout(False)
		Me.FRM_ImpellerDia.PerformLayout()
		Me.FRM_ShaftSize.ResumeLayout(False)
		Me.FRM_ShaftSize.PerformLayout()
		Me.TAB_DesignAlerts.ResumeLayout(False)
		Me._FRM_DesignAlerts.ResumeLayout(False)
		Me.TAB_Sizing.ResumeLayout(False)
		Me._FRM_TabFolder_6.ResumeLayout(False)
		Me.FRM_Linking.ResumeLayout(False)
		Me.FRM_Sizing.ResumeLayout(False)
		Me.TAB_Notes.ResumeLayout(False)
		Me._FRM_TabFolder_7.ResumeLayout(False)
		Me._FRM_TabFolder_7.PerformLayout()
		Me.TAB_Status.ResumeLayout(False)
		Me._FRM_TabFolder_8.ResumeLayout(False)
		Me.PNL_PumpDataSpace.ResumeLayout(False)
		Me.mForQuadCompare.ResumeLayout(False)
		Me.FRM_Trans_InertialChar.ResumeLayout(False)
		Me.FRM_Trans_InertialChar.PerformLayout()
		Me.PNL_PumpDiagram.ResumeLayout(False)
		Me.FRM_PumpDiagram.ResumeLayout(False)
		CType(Me.IMG_DiagramReference, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_DiagGraph.ResumeLayout(False)
		CType(Me.IMG_4Q, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Diagram, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_TurbineCurve.ResumeLayout(False)
		Me.FRM_TurbineCurve.PerformLayout()
		Me.FRM_HydroModel.ResumeLayout(False)
		Me.FRM_HydroModel.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.PNL_FixedCond_PeriodicControls.ResumeLayout(False)
		Me.PNL_FixedCond_PeriodicControls.PerformLayout()
		Me.FRM_PeriodicGraph.ResumeLayout(False)
		CType(Me.GRA_Periodic, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_RecipCylinder, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Trans_StartupGridOptions.ResumeLayout(False)
		Me.FRM_Trans_StartupGridOptions.PerformLayout()
		CType(Me.FLY_InfoPopup, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FLY_InfoPopup.ResumeLayout(False)
		CType(Me.FlyoutPanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FlyoutPanelControl4.ResumeLayout(False)
		Me.PNL_4QOP.ResumeLayout(False)
		Me.PNL_4QOP.PerformLayout()
		Me.FRM_PDCompressorType.ResumeLayout(False)
		Me.FRM_ValveTiming.ResumeLayout(False)
		Me.PNL_EstimatedValveTiming.ResumeLayout(False)
		Me.PNL_EstimatedValveTiming.PerformLayout()
		Me.PNL_UserSpeciedValveTiming.ResumeLayout(False)
		Me.PNL_UserSpeciedValveTiming.PerformLayout()
		Me.FRM_RecipInitialConditions.ResumeLayout(False)
		Me.FRM_RecipInitialConditions.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

    End Sub

End Class
