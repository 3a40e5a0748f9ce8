Partial Class Pipe_Form
	Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Pipe_Form))
        Me.LBL_TracingFluxTurns.Name = "LBL_TracingFluxTurns"
        Me.LBL_TracingFluxTurns.Size = New System.Drawing.Size(29, 13)
        Me.LBL_TracingFluxTurns.TabIndex = 2
        Me.LBL_TracingFluxTurns.Text = "Flux:"
        '
        'OPT_TracingPowerTurns
        '
        Me.OPT_TracingPowerTurns.AutoSize = True
        Me.OPT_TracingPowerTurns.Location = New System.Drawing.Point(8, 42)
        Me.OPT_TracingPowerTurns.Name = "OPT_TracingPowerTurns"
        Me.OPT_TracingPowerTurns.Size = New System.Drawing.Size(106, 17)
        Me.OPT_TracingPowerTurns.TabIndex = 1
        Me.OPT_TracingPowerTurns.TabStop = True
        Me.OPT_TracingPowerTurns.Text = "Power and Turns"
        Me.OPT_TracingPowerTurns.UseVisualStyleBackColor = True
        '
        'OPT_TracingFlux
        '
        Me.OPT_TracingFlux.AutoSize = True
        Me.OPT_TracingFlux.Location = New System.Drawing.Point(8, 19)
        Me.OPT_TracingFlux.Name = "OPT_TracingFlux"
        Me.OPT_TracingFlux.Size = New System.Drawing.Size(44, 17)
        Me.OPT_TracingFlux.TabIndex = 0
        Me.OPT_TracingFlux.TabStop = True
        Me.OPT_TracingFlux.Text = "Flux"
        Me.OPT_TracingFlux.UseVisualStyleBackColor = True
        '
        'FRM_Insulation
        '
        Me.FRM_Insulation.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Insulation.Controls.Add(Me.CMB_InsulationType)
        Me.FRM_Insulation.Controls.Add(Me.CMB_InsulationDataName)
        Me.FRM_Insulation.Controls.Add(Me.CMB_InsulationDataSource)
        Me.FRM_Insulation.Controls.Add(Me.CMB_InsulationThicknessUnits)
        Me.FRM_Insulation.Controls.Add(Me.TXT_InsulationThickness)
        Me.FRM_Insulation.Controls.Add(Me.LBL_InsulationThickness)
        Me.FRM_Insulation.Controls.Add(Me.LBL_InsulationDataName)
        Me.FRM_Insulation.Controls.Add(Me.LBL_InsulationDataSource)
        Me.FRM_Insulation.Controls.Add(Me.LBL_InsulationType)
        Me.FRM_Insulation.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_Insulation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Insulation.Location = New System.Drawing.Point(3, 147)
        Me.FRM_Insulation.Name = "FRM_Insulation"
        Me.FRM_Insulation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Insulation.Size = New System.Drawing.Size(466, 104)
        Me.FRM_Insulation.TabIndex = 9
        '
        'CMB_InsulationType
        '
        Me.CMB_InsulationType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InsulationType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InsulationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InsulationType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InsulationType.Location = New System.Drawing.Point(155, 5)
        Me.CMB_InsulationType.Name = "CMB_InsulationType"
        Me.CMB_InsulationType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InsulationType.Size = New System.Drawing.Size(267, 21)
        Me.CMB_InsulationType.TabIndex = 1
        '
        'CMB_InsulationDataName
        '
        Me.CMB_InsulationDataName.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InsulationDataName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InsulationDataName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InsulationDataName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InsulationDataName.Location = New System.Drawing.Point(155, 53)
        Me.CMB_InsulationDataName.Name = "CMB_InsulationDataName"
        Me.CMB_InsulationDataName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InsulationDataName.Size = New System.Drawing.Size(267, 21)
        Me.CMB_InsulationDataName.TabIndex = 5
        '
        'CMB_InsulationDataSource
        '
        Me.CMB_InsulationDataSource.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InsulationDataSource.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InsulationDataSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InsulationDataSource.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InsulationDataSource.Location = New System.Drawing.Point(155, 29)
        Me.CMB_InsulationDataSource.Name = "CMB_InsulationDataSource"
        Me.CMB_InsulationDataSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InsulationDataSource.Size = New System.Drawing.Size(267, 21)
        Me.CMB_InsulationDataSource.TabIndex = 3
        '
        'CMB_InsulationThicknessUnits
        '
        Me.CMB_InsulationThicknessUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InsulationThicknessUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InsulationThicknessUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InsulationThicknessUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InsulationThicknessUnits.Location = New System.Drawing.Point(212, 77)
        Me.CMB_InsulationThicknessUnits.Name = "CMB_InsulationThicknessUnits"
        Me.CMB_InsulationThicknessUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InsulationThicknessUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_InsulationThicknessUnits.TabIndex = 8
        '
        'TXT_InsulationThickness
        '
        Me.TXT_InsulationThickness.AcceptsReturn = True
        Me.TXT_InsulationThickness.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_InsulationThickness.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_InsulationThickness.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_InsulationThickness.Location = New System.Drawing.Point(155, 77)
        Me.TXT_InsulationThickness.MaxLength = 0
        Me.TXT_InsulationThickness.Name = "TXT_InsulationThickness"
        Me.TXT_InsulationThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_InsulationThickness.Size = New System.Drawing.Size(54, 20)
        Me.TXT_InsulationThickness.TabIndex = 7
        '
        'LBL_InsulationThickness
        '
        Me.LBL_InsulationThickness.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InsulationThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InsulationThickness.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InsulationThickness.Location = New System.Drawing.Point(12, 81)
        Me.LBL_InsulationThickness.Name = "LBL_InsulationThickness"
        Me.LBL_InsulationThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InsulationThickness.Size = New System.Drawing.Size(105, 14)
        Me.LBL_InsulationThickness.TabIndex = 6
        Me.LBL_InsulationThickness.Text = "Thickness:"
        '
        'LBL_InsulationDataName
        '
        Me.LBL_InsulationDataName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InsulationDataName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InsulationDataName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InsulationDataName.Location = New System.Drawing.Point(12, 57)
        Me.LBL_InsulationDataName.Name = "LBL_InsulationDataName"
        Me.LBL_InsulationDataName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InsulationDataName.Size = New System.Drawing.Size(105, 14)
        Me.LBL_InsulationDataName.TabIndex = 4
        Me.LBL_InsulationDataName.Text = "Data Source Name:"
        '
        'LBL_InsulationDataSource
        '
        Me.LBL_InsulationDataSource.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InsulationDataSource.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InsulationDataSource.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InsulationDataSource.Location = New System.Drawing.Point(12, 32)
        Me.LBL_InsulationDataSource.Name = "LBL_InsulationDataSource"
        Me.LBL_InsulationDataSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InsulationDataSource.Size = New System.Drawing.Size(105, 14)
        Me.LBL_InsulationDataSource.TabIndex = 2
        Me.LBL_InsulationDataSource.Text = "Data Source:"
        '
        'LBL_InsulationType
        '
        Me.LBL_InsulationType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InsulationType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InsulationType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InsulationType.Location = New System.Drawing.Point(12, 8)
        Me.LBL_InsulationType.Name = "LBL_InsulationType"
        Me.LBL_InsulationType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InsulationType.Size = New System.Drawing.Size(112, 14)
        Me.LBL_InsulationType.TabIndex = 0
        Me.LBL_InsulationType.Text = "Insulation Type:"
        '
        'GRD_HeatTransfer
        '
        Me.GRD_HeatTransfer.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_HeatTransfer.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_HeatTransfer.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_HeatTransfer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_HeatTransfer.GridCollapsed = True
        Me.GRD_HeatTransfer.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_HeatTransfer.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_HeatTransfer.Location = New System.Drawing.Point(11, 171)
        Me.GRD_HeatTransfer.MouseDownCol = 0
        Me.GRD_HeatTransfer.MouseDownRow = 0
        Me.GRD_HeatTransfer.Name = "GRD_HeatTransfer"
        Me.GRD_HeatTransfer.NodeClosedPicture = Nothing
        Me.GRD_HeatTransfer.NodeOpenPicture = Nothing
        Me.GRD_HeatTransfer.OutlineCol = -1
        Me.GRD_HeatTransfer.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Never
        Me.GRD_HeatTransfer.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_HeatTransfer.Size = New System.Drawing.Size(822, 180)
        Me.GRD_HeatTransfer.TabIndex = 12
        Me.GRD_HeatTransfer.TreeColor = System.Drawing.Color.DarkGray
        '
        'FRM_AmbientConditions
        '
        Me.FRM_AmbientConditions.Controls.Add(Me.BTN_AmbientHelp)
        Me.FRM_AmbientConditions.Controls.Add(Me.FRM_AmbientFluid)
        Me.FRM_AmbientConditions.Controls.Add(Me.LBL_AmbientTemperature)
        Me.FRM_AmbientConditions.Controls.Add(Me.CMB_TAmbUnits)
        Me.FRM_AmbientConditions.Controls.Add(Me.TXT_TAmb)
        Me.FRM_AmbientConditions.Controls.Add(Me.LBL_FluidVelocity_PipeDepth)
        Me.FRM_AmbientConditions.Controls.Add(Me.TXT_FluidVelocity_PipeDepth)
        Me.FRM_AmbientConditions.Controls.Add(Me.CMB_FluidVelocity_PipeDepthUnits)
        Me.FRM_AmbientConditions.Location = New System.Drawing.Point(385, 9)
        Me.FRM_AmbientConditions.Name = "FRM_AmbientConditions"
        Me.FRM_AmbientConditions.Size = New System.Drawing.Size(353, 125)
        Me.FRM_AmbientConditions.TabIndex = 10
        Me.FRM_AmbientConditions.TabStop = False
        Me.FRM_AmbientConditions.Text = "Ambient Conditions"
        '
        'BTN_AmbientHelp
        '
        Me.BTN_AmbientHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AmbientHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AmbientHelp.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_AmbientHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AmbientHelp.Location = New System.Drawing.Point(327, 11)
        Me.BTN_AmbientHelp.Name = "BTN_AmbientHelp"
        Me.BTN_AmbientHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AmbientHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_AmbientHelp.TabIndex = 7
        Me.BTN_AmbientHelp.Text = "i"
        Me.BTN_AmbientHelp.UseVisualStyleBackColor = False
        '
        'FRM_AmbientFluid
        '
        Me.FRM_AmbientFluid.Controls.Add(Me.OPT_Water)
        Me.FRM_AmbientFluid.Controls.Add(Me.OPT_Air)
        Me.FRM_AmbientFluid.Location = New System.Drawing.Point(10, 70)
        Me.FRM_AmbientFluid.Name = "FRM_AmbientFluid"
        Me.FRM_AmbientFluid.Size = New System.Drawing.Size(116, 44)
        Me.FRM_AmbientFluid.TabIndex = 6
        Me.FRM_AmbientFluid.TabStop = False
        Me.FRM_AmbientFluid.Text = "Fluid"
        '
        'OPT_Water
        '
        Me.OPT_Water.AutoSize = True
        Me.OPT_Water.Location = New System.Drawing.Point(57, 19)
        Me.OPT_Water.Name = "OPT_Water"
        Me.OPT_Water.Size = New System.Drawing.Size(54, 17)
        Me.OPT_Water.TabIndex = 1
        Me.OPT_Water.TabStop = True
        Me.OPT_Water.Text = "Water"
        Me.OPT_Water.UseVisualStyleBackColor = True
        '
        'OPT_Air
        '
        Me.OPT_Air.AutoSize = True
        Me.OPT_Air.Location = New System.Drawing.Point(5, 19)
        Me.OPT_Air.Name = "OPT_Air"
        Me.OPT_Air.Size = New System.Drawing.Size(37, 17)
        Me.OPT_Air.TabIndex = 0
        Me.OPT_Air.TabStop = True
        Me.OPT_Air.Text = "Air"
        Me.OPT_Air.UseVisualStyleBackColor = True
        '
        'CMB_TAmbUnits
        '
        Me.CMB_TAmbUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_TAmbUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_TAmbUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TAmbUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_TAmbUnits.Location = New System.Drawing.Point(222, 19)
        Me.CMB_TAmbUnits.Name = "CMB_TAmbUnits"
        Me.CMB_TAmbUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_TAmbUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_TAmbUnits.TabIndex = 2
        '
        'CMB_FluidVelocity_PipeDepthUnits
        '
        Me.CMB_FluidVelocity_PipeDepthUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FluidVelocity_PipeDepthUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FluidVelocity_PipeDepthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FluidVelocity_PipeDepthUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FluidVelocity_PipeDepthUnits.Location = New System.Drawing.Point(222, 44)
        Me.CMB_FluidVelocity_PipeDepthUnits.Name = "CMB_FluidVelocity_PipeDepthUnits"
        Me.CMB_FluidVelocity_PipeDepthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FluidVelocity_PipeDepthUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_FluidVelocity_PipeDepthUnits.TabIndex = 5
        '
        'TXT_HeatFlux
        '
        Me.TXT_HeatFlux.AcceptsReturn = True
        Me.TXT_HeatFlux.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_HeatFlux.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_HeatFlux.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_HeatFlux.Location = New System.Drawing.Point(160, 92)
        Me.TXT_HeatFlux.MaxLength = 0
        Me.TXT_HeatFlux.Name = "TXT_HeatFlux"
        Me.TXT_HeatFlux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_HeatFlux.Size = New System.Drawing.Size(77, 20)
        Me.TXT_HeatFlux.TabIndex = 7
        '
        'CMB_HeatFluxUnits
        '
        Me.CMB_HeatFluxUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_HeatFluxUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_HeatFluxUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_HeatFluxUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_HeatFluxUnits.Location = New System.Drawing.Point(242, 92)
        Me.CMB_HeatFluxUnits.Name = "CMB_HeatFluxUnits"
        Me.CMB_HeatFluxUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_HeatFluxUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_HeatFluxUnits.TabIndex = 8
        '
        'LBL_HeatFlux
        '
        Me.LBL_HeatFlux.BackColor = System.Drawing.Color.Transparent
        Me.LBL_HeatFlux.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatFlux.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatFlux.Location = New System.Drawing.Point(16, 96)
        Me.LBL_HeatFlux.Name = "LBL_HeatFlux"
        Me.LBL_HeatFlux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatFlux.Size = New System.Drawing.Size(141, 14)
        Me.LBL_HeatFlux.TabIndex = 6
        Me.LBL_HeatFlux.Text = "External Heat Flux:"
        '
        'CMB_HeatTransferModel
        '
        Me.CMB_HeatTransferModel.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_HeatTransferModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_HeatTransferModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_HeatTransferModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_HeatTransferModel.Location = New System.Drawing.Point(160, 16)
        Me.CMB_HeatTransferModel.Name = "CMB_HeatTransferModel"
        Me.CMB_HeatTransferModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_HeatTransferModel.Size = New System.Drawing.Size(211, 21)
        Me.CMB_HeatTransferModel.TabIndex = 1
        '
        'CMB_ResistanceGeometry
        '
        Me.CMB_ResistanceGeometry.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ResistanceGeometry.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ResistanceGeometry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ResistanceGeometry.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ResistanceGeometry.Location = New System.Drawing.Point(160, 41)
        Me.CMB_ResistanceGeometry.Name = "CMB_ResistanceGeometry"
        Me.CMB_ResistanceGeometry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ResistanceGeometry.Size = New System.Drawing.Size(136, 21)
        Me.CMB_ResistanceGeometry.TabIndex = 3
        '
        'CMB_NumInsulations
        '
        Me.CMB_NumInsulations.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_NumInsulations.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_NumInsulations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NumInsulations.Enabled = False
        Me.CMB_NumInsulations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_NumInsulations.Location = New System.Drawing.Point(160, 66)
        Me.CMB_NumInsulations.Name = "CMB_NumInsulations"
        Me.CMB_NumInsulations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_NumInsulations.Size = New System.Drawing.Size(136, 21)
        Me.CMB_NumInsulations.TabIndex = 5
        '
        'BTN_LoadDefaultheatTransferData
        '
        Me.BTN_LoadDefaultheatTransferData.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LoadDefaultheatTransferData.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LoadDefaultheatTransferData.Enabled = False
        Me.BTN_LoadDefaultheatTransferData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LoadDefaultheatTransferData.Location = New System.Drawing.Point(731, 147)
        Me.BTN_LoadDefaultheatTransferData.Name = "BTN_LoadDefaultheatTransferData"
        Me.BTN_LoadDefaultheatTransferData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LoadDefaultheatTransferData.Size = New System.Drawing.Size(101, 21)
        Me.BTN_LoadDefaultheatTransferData.TabIndex = 80
        Me.BTN_LoadDefaultheatTransferData.Text = "Load D&efault"
        Me.BTN_LoadDefaultheatTransferData.UseVisualStyleBackColor = False
        '
        'LBL_InternalInsulation
        '
        Me.LBL_InternalInsulation.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InternalInsulation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InternalInsulation.ForeColor = System.Drawing.Color.Blue
        Me.LBL_InternalInsulation.Location = New System.Drawing.Point(16, 359)
        Me.LBL_InternalInsulation.Name = "LBL_InternalInsulation"
        Me.LBL_InternalInsulation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InternalInsulation.Size = New System.Drawing.Size(491, 31)
        Me.LBL_InternalInsulation.TabIndex = 82
        Me.LBL_InternalInsulation.Text = resources.GetString("LBL_InternalInsulation.Text")
        Me.LBL_InternalInsulation.Visible = False
        '
        'LBL_HeatTransferModel
        '
        Me.LBL_HeatTransferModel.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_HeatTransferModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatTransferModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatTransferModel.Location = New System.Drawing.Point(16, 20)
        Me.LBL_HeatTransferModel.Name = "LBL_HeatTransferModel"
        Me.LBL_HeatTransferModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatTransferModel.Size = New System.Drawing.Size(118, 14)
        Me.LBL_HeatTransferModel.TabIndex = 0
        Me.LBL_HeatTransferModel.Text = "Heat Transfer Model:"
        '
        'LBL_Resistance
        '
        Me.LBL_Resistance.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Resistance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Resistance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Resistance.Location = New System.Drawing.Point(16, 46)
        Me.LBL_Resistance.Name = "LBL_Resistance"
        Me.LBL_Resistance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Resistance.Size = New System.Drawing.Size(118, 14)
        Me.LBL_Resistance.TabIndex = 2
        Me.LBL_Resistance.Text = "Resistance Geometry:"
        '
        'LBL_NumInsulations
        '
        Me.LBL_NumInsulations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_NumInsulations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumInsulations.Enabled = False
        Me.LBL_NumInsulations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumInsulations.Location = New System.Drawing.Point(16, 69)
        Me.LBL_NumInsulations.Name = "LBL_NumInsulations"
        Me.LBL_NumInsulations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumInsulations.Size = New System.Drawing.Size(143, 14)
        Me.LBL_NumInsulations.TabIndex = 4
        Me.LBL_NumInsulations.Text = "Number of Insulation Layers:"
        '
        'TAB_FluidProperties
        '
        Me.TAB_FluidProperties.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_FluidProperties.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_FluidProperties.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_FluidProperties.Name = "TAB_FluidProperties"
        Me.TAB_FluidProperties.Size = New System.Drawing.Size(848, 397)
        Me.TAB_FluidProperties.TabVisible = True
        Me.TAB_FluidProperties.Text = "  Fl&uid Properties  "
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_FluidProperties)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_HTVariablePropNote)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_HTVariablePropGroup)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_InfoVolBalance)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_FluidPropInfo)
        Me._FRM_TabFolder_3.Controls.Add(Me.TXT_ViscosityData)
        Me._FRM_TabFolder_3.Controls.Add(Me.GRD_Fluid)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(848, 398)
        Me._FRM_TabFolder_3.TabIndex = 0
        Me._FRM_TabFolder_3.Text = "Frame1"
        '
        'BTN_FluidProperties
        '
        Me.BTN_FluidProperties.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FluidProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FluidProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FluidProperties.Location = New System.Drawing.Point(28, 20)
        Me.BTN_FluidProperties.Name = "BTN_FluidProperties"
        Me.BTN_FluidProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FluidProperties.Size = New System.Drawing.Size(117, 21)
        Me.BTN_FluidProperties.TabIndex = 0
        Me.BTN_FluidProperties.Text = "Flui&d Properties..."
        Me.BTN_FluidProperties.UseVisualStyleBackColor = False
        '
        'LBL_HTVariablePropNote
        '
        Me.LBL_HTVariablePropNote.ForeColor = System.Drawing.Color.Blue
        Me.LBL_HTVariablePropNote.Location = New System.Drawing.Point(28, 180)
        Me.LBL_HTVariablePropNote.Name = "LBL_HTVariablePropNote"
        Me.LBL_HTVariablePropNote.Size = New System.Drawing.Size(388, 17)
        Me.LBL_HTVariablePropNote.TabIndex = 6
        Me.LBL_HTVariablePropNote.Text = "Information only. This can be changed in Analysis Setup->Fluids->Heat Transfer"
        Me.LBL_HTVariablePropNote.Visible = False
        '
        'LBL_HTVariablePropGroup
        '
        Me.LBL_HTVariablePropGroup.AutoSize = True
        Me.LBL_HTVariablePropGroup.Location = New System.Drawing.Point(28, 28)
        Me.LBL_HTVariablePropGroup.Name = "LBL_HTVariablePropGroup"
        Me.LBL_HTVariablePropGroup.Size = New System.Drawing.Size(93, 13)
        Me.LBL_HTVariablePropGroup.TabIndex = 5
        Me.LBL_HTVariablePropGroup.Text = "Fluid Group: None"
        Me.LBL_HTVariablePropGroup.Visible = False
        '
        'BTN_InfoVolBalance
        '
        Me.BTN_InfoVolBalance.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_InfoVolBalance.Location = New System.Drawing.Point(529, 313)
        Me.BTN_InfoVolBalance.Name = "BTN_InfoVolBalance"
        Me.BTN_InfoVolBalance.Size = New System.Drawing.Size(20, 20)
        Me.BTN_InfoVolBalance.TabIndex = 3
        Me.BTN_InfoVolBalance.Text = "i"
        Me.BTN_InfoVolBalance.UseVisualStyleBackColor = True
        '
        'LBL_FluidPropInfo
        '
        Me.LBL_FluidPropInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_FluidPropInfo.Location = New System.Drawing.Point(28, 313)
        Me.LBL_FluidPropInfo.Name = "LBL_FluidPropInfo"
        Me.LBL_FluidPropInfo.Size = New System.Drawing.Size(495, 31)
        Me.LBL_FluidPropInfo.TabIndex = 2
        Me.LBL_FluidPropInfo.Text = "When using variable fluid properties caused by moving interfaces between fluids o" & _
    "f different density a volume balance junction at the interface should be include" & _
    "d."
        '
        'TXT_ViscosityData
        '
        Me.TXT_ViscosityData.AcceptsReturn = True
        Me.TXT_ViscosityData.BackColor = System.Drawing.SystemColors.Control
        Me.TXT_ViscosityData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXT_ViscosityData.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ViscosityData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ViscosityData.Location = New System.Drawing.Point(28, 180)
        Me.TXT_ViscosityData.MaxLength = 0
        Me.TXT_ViscosityData.Multiline = True
        Me.TXT_ViscosityData.Name = "TXT_ViscosityData"
        Me.TXT_ViscosityData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ViscosityData.Size = New System.Drawing.Size(416, 82)
        Me.TXT_ViscosityData.TabIndex = 1
        '
        'GRD_Fluid
        '
        Me.GRD_Fluid.Cols = 3
        Me.GRD_Fluid.ColumnInfo = "3,1,0,0,0,100,Columns:"
        Me.GRD_Fluid.ExtendLastCol = True
        Me.GRD_Fluid.FixedRows = 0
        Me.GRD_Fluid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_Fluid.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Fluid.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Fluid.Location = New System.Drawing.Point(28, 48)
        Me.GRD_Fluid.Name = "GRD_Fluid"
        Me.GRD_Fluid.NodeClosedPicture = Nothing
        Me.GRD_Fluid.NodeOpenPicture = Nothing
        Me.GRD_Fluid.OutlineCol = -1
        Me.GRD_Fluid.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Fluid.Size = New System.Drawing.Size(434, 125)
        Me.GRD_Fluid.TabIndex = 4
        Me.GRD_Fluid.TreeColor = System.Drawing.Color.DarkGray
        '
        'TAB_FillingDraining
        '
        Me.TAB_FillingDraining.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_FillingDraining.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_FillingDraining.Controls.Add(Me._FRM_TabFolder_9)
        Me.TAB_FillingDraining.Name = "TAB_FillingDraining"
        Me.TAB_FillingDraining.Size = New System.Drawing.Size(848, 397)
        Me.TAB_FillingDraining.TabVisible = True
        Me.TAB_FillingDraining.Text = "Filling && Draining"
        '
        '_FRM_TabFolder_9
        '
        Me._FRM_TabFolder_9.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_9.Controls.Add(Me.LBL_DownstreamJctNumber)
        Me._FRM_TabFolder_9.Controls.Add(Me.LBL_UpstreamJctNumber)
        Me._FRM_TabFolder_9.Controls.Add(Me.LBL_DownstreamFillingJct)
        Me._FRM_TabFolder_9.Controls.Add(Me.LBL_UpstreamFillingJct)
        Me._FRM_TabFolder_9.Controls.Add(Me.FRM_FillingDraining_InitialGasConditions)
        Me._FRM_TabFolder_9.Controls.Add(Me.FRM_PipeFilling_PipeType)
        Me._FRM_TabFolder_9.Controls.Add(Me.PIC_FillingPipe)
        Me._FRM_TabFolder_9.Location = New System.Drawing.Point(-1, 0)
        Me._FRM_TabFolder_9.Name = "_FRM_TabFolder_9"
        Me._FRM_TabFolder_9.Size = New System.Drawing.Size(850, 397)
        Me._FRM_TabFolder_9.TabIndex = 3
        '
        'LBL_DownstreamJctNumber
        '
        Me.LBL_DownstreamJctNumber.AutoSize = True
        Me.LBL_DownstreamJctNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.LBL_DownstreamJctNumber.Location = New System.Drawing.Point(716, 275)
        Me.LBL_DownstreamJctNumber.Name = "LBL_DownstreamJctNumber"
        Me.LBL_DownstreamJctNumber.Size = New System.Drawing.Size(89, 16)
        Me.LBL_DownstreamJctNumber.TabIndex = 14
        Me.LBL_DownstreamJctNumber.Text = "DownNumber"
        '
        'LBL_UpstreamJctNumber
        '
        Me.LBL_UpstreamJctNumber.AutoSize = True
        Me.LBL_UpstreamJctNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.LBL_UpstreamJctNumber.Location = New System.Drawing.Point(79, 275)
        Me.LBL_UpstreamJctNumber.Name = "LBL_UpstreamJctNumber"
        Me.LBL_UpstreamJctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UpstreamJctNumber.Size = New System.Drawing.Size(73, 16)
        Me.LBL_UpstreamJctNumber.TabIndex = 13
        Me.LBL_UpstreamJctNumber.Text = "UpNumber"
        '
        'LBL_DownstreamFillingJct
        '
        Me.LBL_DownstreamFillingJct.AutoSize = True
        Me.LBL_DownstreamFillingJct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold)
        Me.LBL_DownstreamFillingJct.Location = New System.Drawing.Point(680, 241)
        Me.LBL_DownstreamFillingJct.Name = "LBL_DownstreamFillingJct"
        Me.LBL_DownstreamFillingJct.Size = New System.Drawing.Size(153, 16)
        Me.LBL_DownstreamFillingJct.TabIndex = 12
        Me.LBL_DownstreamFillingJct.Text = "Downstream Junction"
        '
        'LBL_UpstreamFillingJct
        '
        Me.LBL_UpstreamFillingJct.AutoSize = True
        Me.LBL_UpstreamFillingJct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold)
        Me.LBL_UpstreamFillingJct.Location = New System.Drawing.Point(39, 241)
        Me.LBL_UpstreamFillingJct.Name = "LBL_UpstreamFillingJct"
        Me.LBL_UpstreamFillingJct.Size = New System.Drawing.Size(135, 16)
        Me.LBL_UpstreamFillingJct.TabIndex = 11
        Me.LBL_UpstreamFillingJct.Text = "Upstream Junction"
        '
        'FRM_FillingDraining_InitialGasConditions
        '
        Me.FRM_FillingDraining_InitialGasConditions.Controls.Add(Me.FRM_FillingDraining_InitialGasTemperature)
        Me.FRM_FillingDraining_InitialGasConditions.Controls.Add(Me.FRM_FillingDraining_InitialGasPressure)
        Me.FRM_FillingDraining_InitialGasConditions.Controls.Add(Me.LBL_FillingDraining_InitialGasConditionsInfo)
        Me.FRM_FillingDraining_InitialGasConditions.Location = New System.Drawing.Point(313, 13)
        Me.FRM_FillingDraining_InitialGasConditions.Name = "FRM_FillingDraining_InitialGasConditions"
        Me.FRM_FillingDraining_InitialGasConditions.Size = New System.Drawing.Size(295, 187)
        Me.FRM_FillingDraining_InitialGasConditions.TabIndex = 10
        Me.FRM_FillingDraining_InitialGasConditions.TabStop = False
        Me.FRM_FillingDraining_InitialGasConditions.Text = "Initial Gas Conditions"
        '
        'LBL_FillingDraining_InitialGasConditionsInfo
        '
        Me.LBL_FillingDraining_InitialGasConditionsInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_FillingDraining_InitialGasConditionsInfo.Location = New System.Drawing.Point(13, 152)
        Me.LBL_FillingDraining_InitialGasConditionsInfo.Name = "LBL_FillingDraining_InitialGasConditionsInfo"
        Me.LBL_FillingDraining_InitialGasConditionsInfo.Size = New System.Drawing.Size(240, 29)
        Me.LBL_FillingDraining_InitialGasConditionsInfo.TabIndex = 15
        Me.LBL_FillingDraining_InitialGasConditionsInfo.Text = "This sets the initial conditions for the gas bubble and NOT just the gas segment " & _
    "in this pipe."
        '
        'CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits
        '
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Location = New System.Drawing.Point(184, 39)
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Name = "CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits"
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.Size = New System.Drawing.Size(90, 21)
        Me.CMB_FillingDraining_InitialGasPressure_UserSpecifiedUnits.TabIndex = 11
        '
        'OPT_FillingDraining_InitialGasPressure_UseAmbientPressure
        '
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.AutoSize = True
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Location = New System.Drawing.Point(7, 17)
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Name = "OPT_FillingDraining_InitialGasPressure_UseAmbientPressure"
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Size = New System.Drawing.Size(129, 17)
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.TabIndex = 10
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.TabStop = True
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.Text = "Use Ambient Pressure"
        Me.OPT_FillingDraining_InitialGasPressure_UseAmbientPressure.UseVisualStyleBackColor = True
        '
        'TXT_FillingDraining_InitialGasPressure_UserSpecified
        '
        Me.TXT_FillingDraining_InitialGasPressure_UserSpecified.Location = New System.Drawing.Point(115, 39)
        Me.TXT_FillingDraining_InitialGasPressure_UserSpecified.Name = "TXT_FillingDraining_InitialGasPressure_UserSpecified"
        Me.TXT_FillingDraining_InitialGasPressure_UserSpecified.Size = New System.Drawing.Size(63, 20)
        Me.TXT_FillingDraining_InitialGasPressure_UserSpecified.TabIndex = 8
        '
        'OPT_FillingDraining_InitialGasPressure_UserSpecified
        '
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.AutoSize = True
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.Location = New System.Drawing.Point(7, 40)
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.Name = "OPT_FillingDraining_InitialGasPressure_UserSpecified"
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.Size = New System.Drawing.Size(97, 17)
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.TabIndex = 7
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.TabStop = True
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.Text = "User Specified:"
        Me.OPT_FillingDraining_InitialGasPressure_UserSpecified.UseVisualStyleBackColor = True
        '
        'FRM_PipeFilling_PipeType
        '
        Me.FRM_PipeFilling_PipeType.Controls.Add(Me.OPT_FillingDraining_Interface)
        Me.FRM_PipeFilling_PipeType.Controls.Add(Me.FRM_FillingDraining_InterfaceSettings)
        Me.FRM_PipeFilling_PipeType.Controls.Add(Me.OPT_FillingDraining_GasFull)
        Me.FRM_PipeFilling_PipeType.Controls.Add(Me.OPT_FillingDraining_LiquidFull)
        Me.FRM_PipeFilling_PipeType.Location = New System.Drawing.Point(12, 13)
        Me.FRM_PipeFilling_PipeType.Name = "FRM_PipeFilling_PipeType"
        Me.FRM_PipeFilling_PipeType.Size = New System.Drawing.Size(295, 165)
        Me.FRM_PipeFilling_PipeType.TabIndex = 9
        '
        'OPT_FillingDraining_Interface
        '
        Me.OPT_FillingDraining_Interface.AutoSize = True
        Me.OPT_FillingDraining_Interface.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FillingDraining_Interface.Location = New System.Drawing.Point(11, 52)
        Me.OPT_FillingDraining_Interface.Name = "OPT_FillingDraining_Interface"
        Me.OPT_FillingDraining_Interface.Size = New System.Drawing.Size(67, 17)
        Me.OPT_FillingDraining_Interface.TabIndex = 2
        Me.OPT_FillingDraining_Interface.TabStop = True
        Me.OPT_FillingDraining_Interface.Text = "Interface"
        Me.OPT_FillingDraining_Interface.UseVisualStyleBackColor = False
        '
        'FRM_FillingDraining_InterfaceSettings
        '
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.CMB_FillingDraining_InterfaceLocationType)
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.OPT_FillingDraining_GasLiquidInterface)
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.TXT_FillingDraining_InterfaceLocation)
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.LBL_FillingDraining_InterfaceLocation)
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.LBL_FillingDraining_InterfaceLocationType)
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.CMB_FillingDraining_InterfaceLocationUnits)
        Me.FRM_FillingDraining_InterfaceSettings.Controls.Add(Me.OPT_FillingDraining_LiquidGasInterface)
        Me.FRM_FillingDraining_InterfaceSettings.Location = New System.Drawing.Point(4, 55)
        Me.FRM_FillingDraining_InterfaceSettings.Name = "FRM_FillingDraining_InterfaceSettings"
        Me.FRM_FillingDraining_InterfaceSettings.Size = New System.Drawing.Size(288, 107)
        Me.FRM_FillingDraining_InterfaceSettings.TabIndex = 3
        Me.FRM_FillingDraining_InterfaceSettings.TabStop = False
        '
        'CMB_FillingDraining_InterfaceLocationType
        '
        Me.CMB_FillingDraining_InterfaceLocationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FillingDraining_InterfaceLocationType.FormattingEnabled = True
        Me.CMB_FillingDraining_InterfaceLocationType.Location = New System.Drawing.Point(132, 52)
        Me.CMB_FillingDraining_InterfaceLocationType.Name = "CMB_FillingDraining_InterfaceLocationType"
        Me.CMB_FillingDraining_InterfaceLocationType.Size = New System.Drawing.Size(121, 21)
        Me.CMB_FillingDraining_InterfaceLocationType.TabIndex = 4
        '
        'OPT_FillingDraining_GasLiquidInterface
        '
        Me.OPT_FillingDraining_GasLiquidInterface.AutoSize = True
        Me.OPT_FillingDraining_GasLiquidInterface.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FillingDraining_GasLiquidInterface.Location = New System.Drawing.Point(111, 27)
        Me.OPT_FillingDraining_GasLiquidInterface.Name = "OPT_FillingDraining_GasLiquidInterface"
        Me.OPT_FillingDraining_GasLiquidInterface.Size = New System.Drawing.Size(77, 17)
        Me.OPT_FillingDraining_GasLiquidInterface.TabIndex = 7
        Me.OPT_FillingDraining_GasLiquidInterface.TabStop = True
        Me.OPT_FillingDraining_GasLiquidInterface.Text = "Gas/Liquid"
        Me.OPT_FillingDraining_GasLiquidInterface.UseVisualStyleBackColor = False
        '
        'TXT_FillingDraining_InterfaceLocation
        '
        Me.TXT_FillingDraining_InterfaceLocation.Location = New System.Drawing.Point(132, 79)
        Me.TXT_FillingDraining_InterfaceLocation.Name = "TXT_FillingDraining_InterfaceLocation"
        Me.TXT_FillingDraining_InterfaceLocation.Size = New System.Drawing.Size(71, 20)
        Me.TXT_FillingDraining_InterfaceLocation.TabIndex = 1
        '
        'LBL_FillingDraining_InterfaceLocation
        '
        Me.LBL_FillingDraining_InterfaceLocation.AutoSize = True
        Me.LBL_FillingDraining_InterfaceLocation.Location = New System.Drawing.Point(30, 82)
        Me.LBL_FillingDraining_InterfaceLocation.Name = "LBL_FillingDraining_InterfaceLocation"
        Me.LBL_FillingDraining_InterfaceLocation.Size = New System.Drawing.Size(96, 13)
        Me.LBL_FillingDraining_InterfaceLocation.TabIndex = 5
        Me.LBL_FillingDraining_InterfaceLocation.Text = "Liquid Percentage:"
        '
        'LBL_FillingDraining_InterfaceLocationType
        '
        Me.LBL_FillingDraining_InterfaceLocationType.AutoSize = True
        Me.LBL_FillingDraining_InterfaceLocationType.Location = New System.Drawing.Point(30, 55)
        Me.LBL_FillingDraining_InterfaceLocationType.Name = "LBL_FillingDraining_InterfaceLocationType"
        Me.LBL_FillingDraining_InterfaceLocationType.Size = New System.Drawing.Size(99, 13)
        Me.LBL_FillingDraining_InterfaceLocationType.TabIndex = 3
        Me.LBL_FillingDraining_InterfaceLocationType.Text = "Interface Definition:"
        '
        'CMB_FillingDraining_InterfaceLocationUnits
        '
        Me.CMB_FillingDraining_InterfaceLocationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FillingDraining_InterfaceLocationUnits.FormattingEnabled = True
        Me.CMB_FillingDraining_InterfaceLocationUnits.Location = New System.Drawing.Point(209, 79)
        Me.CMB_FillingDraining_InterfaceLocationUnits.Name = "CMB_FillingDraining_InterfaceLocationUnits"
        Me.CMB_FillingDraining_InterfaceLocationUnits.Size = New System.Drawing.Size(70, 21)
        Me.CMB_FillingDraining_InterfaceLocationUnits.TabIndex = 4
        '
        'OPT_FillingDraining_LiquidGasInterface
        '
        Me.OPT_FillingDraining_LiquidGasInterface.AutoSize = True
        Me.OPT_FillingDraining_LiquidGasInterface.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FillingDraining_LiquidGasInterface.Location = New System.Drawing.Point(31, 27)
        Me.OPT_FillingDraining_LiquidGasInterface.Name = "OPT_FillingDraining_LiquidGasInterface"
        Me.OPT_FillingDraining_LiquidGasInterface.Size = New System.Drawing.Size(77, 17)
        Me.OPT_FillingDraining_LiquidGasInterface.TabIndex = 6
        Me.OPT_FillingDraining_LiquidGasInterface.TabStop = True
        Me.OPT_FillingDraining_LiquidGasInterface.Text = "Liquid/Gas"
        Me.OPT_FillingDraining_LiquidGasInterface.UseVisualStyleBackColor = False
        '
        'OPT_FillingDraining_GasFull
        '
        Me.OPT_FillingDraining_GasFull.AutoSize = True
        Me.OPT_FillingDraining_GasFull.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FillingDraining_GasFull.Location = New System.Drawing.Point(11, 29)
        Me.OPT_FillingDraining_GasFull.Name = "OPT_FillingDraining_GasFull"
        Me.OPT_FillingDraining_GasFull.Size = New System.Drawing.Size(63, 17)
        Me.OPT_FillingDraining_GasFull.TabIndex = 1
        Me.OPT_FillingDraining_GasFull.TabStop = True
        Me.OPT_FillingDraining_GasFull.Text = "Gas Full"
        Me.OPT_FillingDraining_GasFull.UseVisualStyleBackColor = False
        '
        'OPT_FillingDraining_LiquidFull
        '
        Me.OPT_FillingDraining_LiquidFull.AutoSize = True
        Me.OPT_FillingDraining_LiquidFull.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FillingDraining_LiquidFull.Location = New System.Drawing.Point(11, 6)
        Me.OPT_FillingDraining_LiquidFull.Name = "OPT_FillingDraining_LiquidFull"
        Me.OPT_FillingDraining_LiquidFull.Size = New System.Drawing.Size(72, 17)
        Me.OPT_FillingDraining_LiquidFull.TabIndex = 0
        Me.OPT_FillingDraining_LiquidFull.TabStop = True
        Me.OPT_FillingDraining_LiquidFull.Text = "Liquid Full"
        Me.OPT_FillingDraining_LiquidFull.UseVisualStyleBackColor = False
        '
        'PIC_FillingPipe
        '
        Me.PIC_FillingPipe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PIC_FillingPipe.Location = New System.Drawing.Point(16, 222)
        Me.PIC_FillingPipe.Name = "PIC_FillingPipe"
        Me.PIC_FillingPipe.Size = New System.Drawing.Size(830, 120)
        Me.PIC_FillingPipe.TabIndex = 0
        Me.PIC_FillingPipe.TabStop = False
        '
        'TAB_DesignAlerts
        '
        Me.TAB_DesignAlerts.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_DesignAlerts.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Size = New System.Drawing.Size(848, 397)
        Me.TAB_DesignAlerts.TabVisible = True
        Me.TAB_DesignAlerts.Text = "  Desi&gn Alerts  "
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_4.Controls.Add(Me.Label3)
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_DAInvert)
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_DAAll)
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_DANone)
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_DAManager)
        Me._FRM_TabFolder_4.Controls.Add(Me.LST_DesignAlerts)
        Me._FRM_TabFolder_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(848, 398)
        Me._FRM_TabFolder_4.TabIndex = 0
        Me._FRM_TabFolder_4.Text = "Frame1"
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
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "D&efined Design Alerts:"
        '
        'BTN_DAInvert
        '
        Me.BTN_DAInvert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAInvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAInvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAInvert.Location = New System.Drawing.Point(110, 151)
        Me.BTN_DAInvert.Name = "BTN_DAInvert"
        Me.BTN_DAInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAInvert.Size = New System.Drawing.Size(48, 21)
        Me.BTN_DAInvert.TabIndex = 2
        Me.BTN_DAInvert.Text = "Invert"
        Me.BTN_DAInvert.UseVisualStyleBackColor = False
        '
        'BTN_DAAll
        '
        Me.BTN_DAAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAAll.Location = New System.Drawing.Point(28, 151)
        Me.BTN_DAAll.Name = "BTN_DAAll"
        Me.BTN_DAAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAAll.Size = New System.Drawing.Size(41, 21)
        Me.BTN_DAAll.TabIndex = 0
        Me.BTN_DAAll.Text = "All"
        Me.BTN_DAAll.UseVisualStyleBackColor = False
        '
        'BTN_DANone
        '
        Me.BTN_DANone.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DANone.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DANone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DANone.Location = New System.Drawing.Point(69, 151)
        Me.BTN_DANone.Name = "BTN_DANone"
        Me.BTN_DANone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DANone.Size = New System.Drawing.Size(41, 21)
        Me.BTN_DANone.TabIndex = 1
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
        Me.BTN_DAManager.Location = New System.Drawing.Point(326, 151)
        Me.BTN_DAManager.Name = "BTN_DAManager"
        Me.BTN_DAManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAManager.Size = New System.Drawing.Size(150, 27)
        Me.BTN_DAManager.TabIndex = 3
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
        Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 109)
        Me.LST_DesignAlerts.TabIndex = 5
        '
        'TAB_Optional
        '
        Me.TAB_Optional.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Optional.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_5)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Size = New System.Drawing.Size(848, 397)
        Me.TAB_Optional.TabVisible = True
        Me.TAB_Optional.Text = "  O&ptional  "
        '
        '_FRM_TabFolder_5
        '
        Me._FRM_TabFolder_5.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_5.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_5.Controls.Add(Me.GRP_IgnoreVariance)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_RefPressure)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_TemperatureOverride)
        Me._FRM_TabFolder_5.Controls.Add(Me.CHK_PartiallyFull)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_PartiallyFull)
        Me._FRM_TabFolder_5.Controls.Add(Me.CHK_UsePipeElev)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_PipeElev)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_ParallelPipes)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_SizeColor)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_InitialFlow)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_SpecialCondition)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_5.Controls.Add(Me.FRM_SpecialLoss)
        Me._FRM_TabFolder_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_5.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_5.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
        Me._FRM_TabFolder_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_5.Size = New System.Drawing.Size(848, 398)
        Me._FRM_TabFolder_5.TabIndex = 0
        Me._FRM_TabFolder_5.Text = "Frame1"
        '
        'LBL_LayersInfoHelp
        '
        Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
        Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(89, 4)
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(598, 12)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(234, 42)
        Me.LBL_LayersInfoHelp.TabIndex = 16
        Me.LBL_LayersInfoHelp.TabStop = True
        Me.LBL_LayersInfoHelp.Text = "The settings for color, thickness, name, etc. are now defined on Workspace Layers" & _
    ". Click here for more information."
        Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
        '
        'GRP_IgnoreVariance
        '
        Me.GRP_IgnoreVariance.Controls.Add(Me.BTN_IgnoreVarianceHelp)
        Me.GRP_IgnoreVariance.Controls.Add(Me.CHK_IgnoreVariance)
        Me.GRP_IgnoreVariance.Location = New System.Drawing.Point(776, 171)
        Me.GRP_IgnoreVariance.Name = "GRP_IgnoreVariance"
        Me.GRP_IgnoreVariance.Size = New System.Drawing.Size(162, 59)
        Me.GRP_IgnoreVariance.TabIndex = 36
        Me.GRP_IgnoreVariance.TabStop = False
        Me.GRP_IgnoreVariance.Text = "Ignore Variance"
        '
        'BTN_IgnoreVarianceHelp
        '
        Me.BTN_IgnoreVarianceHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_IgnoreVarianceHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_IgnoreVarianceHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_IgnoreVarianceHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_IgnoreVarianceHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_IgnoreVarianceHelp.Location = New System.Drawing.Point(118, 19)
        Me.BTN_IgnoreVarianceHelp.Name = "BTN_IgnoreVarianceHelp"
        Me.BTN_IgnoreVarianceHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_IgnoreVarianceHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_IgnoreVarianceHelp.TabIndex = 17
        Me.BTN_IgnoreVarianceHelp.Text = "?"
        Me.BTN_IgnoreVarianceHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_IgnoreVarianceHelp.UseVisualStyleBackColor = False
        '
        'CHK_IgnoreVariance
        '
        Me.CHK_IgnoreVariance.AutoSize = True
        Me.CHK_IgnoreVariance.Location = New System.Drawing.Point(11, 21)
        Me.CHK_IgnoreVariance.Name = "CHK_IgnoreVariance"
        Me.CHK_IgnoreVariance.Size = New System.Drawing.Size(108, 30)
        Me.CHK_IgnoreVariance.TabIndex = 0
        Me.CHK_IgnoreVariance.Text = "Ignore Variance" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "When Sectioning"
        Me.CHK_IgnoreVariance.UseVisualStyleBackColor = True
        '
        'FRM_RefPressure
        '
        Me.FRM_RefPressure.Controls.Add(Me.CMB_RefPressureUpDown)
        Me.FRM_RefPressure.Controls.Add(Me.OPT_RefPressure_Pressure)
        Me.FRM_RefPressure.Controls.Add(Me.OPT_RefPressure_Head)
        Me.FRM_RefPressure.Controls.Add(Me.CMB_RefPressureUnits)
        Me.FRM_RefPressure.Controls.Add(Me.TXT_RefPressure)
        Me.FRM_RefPressure.Location = New System.Drawing.Point(601, 88)
        Me.FRM_RefPressure.Name = "FRM_RefPressure"
        Me.FRM_RefPressure.Size = New System.Drawing.Size(290, 65)
        Me.FRM_RefPressure.TabIndex = 10
        Me.FRM_RefPressure.TabStop = False
        Me.FRM_RefPressure.Text = "Stagnant Region Steady-State Pressure"
        Me.FRM_RefPressure.Visible = False
        '
        'CMB_RefPressureUpDown
        '
        Me.CMB_RefPressureUpDown.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RefPressureUpDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RefPressureUpDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RefPressureUpDown.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RefPressureUpDown.Location = New System.Drawing.Point(175, 35)
        Me.CMB_RefPressureUpDown.Name = "CMB_RefPressureUpDown"
        Me.CMB_RefPressureUpDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RefPressureUpDown.Size = New System.Drawing.Size(87, 21)
        Me.CMB_RefPressureUpDown.TabIndex = 0
        '
        'OPT_RefPressure_Pressure
        '
        Me.OPT_RefPressure_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_RefPressure_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_RefPressure_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
    End Sub

End Class
