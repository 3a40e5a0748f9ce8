Partial Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HeatExchanger_Form))
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle2 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle3 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle4 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle5 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle6 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle7 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle8 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim ChartTitle9 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Me.FRM_ReferenceConvectionCoefficient.Controls.Add(Me.LBL_RefMassFlow)
        Me.FRM_ReferenceConvectionCoefficient.Controls.Add(Me.TXT_RefMassFlow)
        Me.FRM_ReferenceConvectionCoefficient.Controls.Add(Me.CMB_RefConvectionCoefficientUnits)
        Me.FRM_ReferenceConvectionCoefficient.Controls.Add(Me.LBL_RefConvectionCoefficient)
        Me.FRM_ReferenceConvectionCoefficient.Controls.Add(Me.TXT_RefConvectionCoefficient)
        Me.FRM_ReferenceConvectionCoefficient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ReferenceConvectionCoefficient.Location = New System.Drawing.Point(408, 279)
        Me.FRM_ReferenceConvectionCoefficient.Name = "FRM_ReferenceConvectionCoefficient"
        Me.FRM_ReferenceConvectionCoefficient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ReferenceConvectionCoefficient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ReferenceConvectionCoefficient.Size = New System.Drawing.Size(353, 123)
        Me.FRM_ReferenceConvectionCoefficient.TabIndex = 40
        Me.FRM_ReferenceConvectionCoefficient.TabStop = False
        Me.FRM_ReferenceConvectionCoefficient.Text = "Reference Convection Coefficient"
        '
        'PIC_ReRatioExponentHelp
        '
        Me.PIC_ReRatioExponentHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_ReRatioExponentHelp.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_ReRatioExponentHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_ReRatioExponentHelp.Location = New System.Drawing.Point(248, 96)
        Me.PIC_ReRatioExponentHelp.Name = "PIC_ReRatioExponentHelp"
        Me.PIC_ReRatioExponentHelp.Size = New System.Drawing.Size(16, 16)
        Me.PIC_ReRatioExponentHelp.TabIndex = 162
        Me.PIC_ReRatioExponentHelp.TabStop = False
        '
        'CMB_RefDynamicViscosityUnits
        '
        Me.CMB_RefDynamicViscosityUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RefDynamicViscosityUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RefDynamicViscosityUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RefDynamicViscosityUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RefDynamicViscosityUnits.Location = New System.Drawing.Point(248, 67)
        Me.CMB_RefDynamicViscosityUnits.Name = "CMB_RefDynamicViscosityUnits"
        Me.CMB_RefDynamicViscosityUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RefDynamicViscosityUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_RefDynamicViscosityUnits.TabIndex = 47
        '
        'CMB_RefMassFlowUnits
        '
        Me.CMB_RefMassFlowUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RefMassFlowUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RefMassFlowUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RefMassFlowUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RefMassFlowUnits.Location = New System.Drawing.Point(248, 42)
        Me.CMB_RefMassFlowUnits.Name = "CMB_RefMassFlowUnits"
        Me.CMB_RefMassFlowUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RefMassFlowUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_RefMassFlowUnits.TabIndex = 46
        '
        'LBL_RefDynamicViscosity
        '
        Me.LBL_RefDynamicViscosity.BackColor = System.Drawing.Color.Transparent
        Me.LBL_RefDynamicViscosity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RefDynamicViscosity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RefDynamicViscosity.Location = New System.Drawing.Point(9, 70)
        Me.LBL_RefDynamicViscosity.Name = "LBL_RefDynamicViscosity"
        Me.LBL_RefDynamicViscosity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RefDynamicViscosity.Size = New System.Drawing.Size(155, 14)
        Me.LBL_RefDynamicViscosity.TabIndex = 44
        Me.LBL_RefDynamicViscosity.Text = "Average Dynamic Viscosity:"
        '
        'TXT_RefDynamicViscosity
        '
        Me.TXT_RefDynamicViscosity.AcceptsReturn = True
        Me.TXT_RefDynamicViscosity.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RefDynamicViscosity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RefDynamicViscosity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RefDynamicViscosity.Location = New System.Drawing.Point(169, 67)
        Me.TXT_RefDynamicViscosity.MaxLength = 0
        Me.TXT_RefDynamicViscosity.Name = "TXT_RefDynamicViscosity"
        Me.TXT_RefDynamicViscosity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RefDynamicViscosity.Size = New System.Drawing.Size(74, 20)
        Me.TXT_RefDynamicViscosity.TabIndex = 45
        '
        'LBL_ReynoldsRatioExponent
        '
        Me.LBL_ReynoldsRatioExponent.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ReynoldsRatioExponent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReynoldsRatioExponent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ReynoldsRatioExponent.Location = New System.Drawing.Point(9, 96)
        Me.LBL_ReynoldsRatioExponent.Name = "LBL_ReynoldsRatioExponent"
        Me.LBL_ReynoldsRatioExponent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReynoldsRatioExponent.Size = New System.Drawing.Size(147, 14)
        Me.LBL_ReynoldsRatioExponent.TabIndex = 42
        Me.LBL_ReynoldsRatioExponent.Text = "Reynolds Ratio Exponent (N):"
        '
        'TXT_ReynoldsRatioExponent
        '
        Me.TXT_ReynoldsRatioExponent.AcceptsReturn = True
        Me.TXT_ReynoldsRatioExponent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ReynoldsRatioExponent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ReynoldsRatioExponent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ReynoldsRatioExponent.Location = New System.Drawing.Point(169, 93)
        Me.TXT_ReynoldsRatioExponent.MaxLength = 0
        Me.TXT_ReynoldsRatioExponent.Name = "TXT_ReynoldsRatioExponent"
        Me.TXT_ReynoldsRatioExponent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ReynoldsRatioExponent.Size = New System.Drawing.Size(74, 20)
        Me.TXT_ReynoldsRatioExponent.TabIndex = 43
        '
        'LBL_RefMassFlow
        '
        Me.LBL_RefMassFlow.BackColor = System.Drawing.Color.Transparent
        Me.LBL_RefMassFlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RefMassFlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RefMassFlow.Location = New System.Drawing.Point(9, 44)
        Me.LBL_RefMassFlow.Name = "LBL_RefMassFlow"
        Me.LBL_RefMassFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RefMassFlow.Size = New System.Drawing.Size(155, 14)
        Me.LBL_RefMassFlow.TabIndex = 40
        Me.LBL_RefMassFlow.Text = "Mass Flow Rate:"
        '
        'TXT_RefMassFlow
        '
        Me.TXT_RefMassFlow.AcceptsReturn = True
        Me.TXT_RefMassFlow.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RefMassFlow.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RefMassFlow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RefMassFlow.Location = New System.Drawing.Point(169, 42)
        Me.TXT_RefMassFlow.MaxLength = 0
        Me.TXT_RefMassFlow.Name = "TXT_RefMassFlow"
        Me.TXT_RefMassFlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RefMassFlow.Size = New System.Drawing.Size(74, 20)
        Me.TXT_RefMassFlow.TabIndex = 41
        '
        'CMB_RefConvectionCoefficientUnits
        '
        Me.CMB_RefConvectionCoefficientUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RefConvectionCoefficientUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RefConvectionCoefficientUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RefConvectionCoefficientUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RefConvectionCoefficientUnits.Location = New System.Drawing.Point(248, 15)
        Me.CMB_RefConvectionCoefficientUnits.Name = "CMB_RefConvectionCoefficientUnits"
        Me.CMB_RefConvectionCoefficientUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RefConvectionCoefficientUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_RefConvectionCoefficientUnits.TabIndex = 39
        '
        'LBL_RefConvectionCoefficient
        '
        Me.LBL_RefConvectionCoefficient.BackColor = System.Drawing.Color.Transparent
        Me.LBL_RefConvectionCoefficient.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RefConvectionCoefficient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RefConvectionCoefficient.Location = New System.Drawing.Point(9, 19)
        Me.LBL_RefConvectionCoefficient.Name = "LBL_RefConvectionCoefficient"
        Me.LBL_RefConvectionCoefficient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RefConvectionCoefficient.Size = New System.Drawing.Size(155, 14)
        Me.LBL_RefConvectionCoefficient.TabIndex = 37
        Me.LBL_RefConvectionCoefficient.Text = "Convection Coefficient (h1,ref):"
        '
        'TXT_RefConvectionCoefficient
        '
        Me.TXT_RefConvectionCoefficient.AcceptsReturn = True
        Me.TXT_RefConvectionCoefficient.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RefConvectionCoefficient.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RefConvectionCoefficient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RefConvectionCoefficient.Location = New System.Drawing.Point(169, 16)
        Me.TXT_RefConvectionCoefficient.MaxLength = 0
        Me.TXT_RefConvectionCoefficient.Name = "TXT_RefConvectionCoefficient"
        Me.TXT_RefConvectionCoefficient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RefConvectionCoefficient.Size = New System.Drawing.Size(74, 20)
        Me.TXT_RefConvectionCoefficient.TabIndex = 38
        '
        'FRM_SecondaryFluidData
        '
        Me.FRM_SecondaryFluidData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SecondaryFluidData.Controls.Add(Me.CMB_SecondaryConvectionCoeffUnits)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.LBL_SecondaryConvectionCoeff)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.TXT_SecondaryConvectionCoeff)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.TXT_Thermal_FlowRate)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.LBL_SecondInletTemp)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.CMB_ThermalUnits_FlowRate)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.LBL_SecondSpecificHeat)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.TXT_Thermal_SpecificHeat)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.LBL_SecondFlowRate)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.CMB_ThermalUnits_SpecificHeat)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.TXT_Thermal_InletTemperature)
        Me.FRM_SecondaryFluidData.Controls.Add(Me.CMB_ThermalUnits_InletTemperature)
        Me.FRM_SecondaryFluidData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SecondaryFluidData.Location = New System.Drawing.Point(11, 279)
        Me.FRM_SecondaryFluidData.Name = "FRM_SecondaryFluidData"
        Me.FRM_SecondaryFluidData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SecondaryFluidData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SecondaryFluidData.Size = New System.Drawing.Size(379, 123)
        Me.FRM_SecondaryFluidData.TabIndex = 41
        Me.FRM_SecondaryFluidData.TabStop = False
        Me.FRM_SecondaryFluidData.Text = "Secondary Fluid Data"
        '
        'CMB_SecondaryConvectionCoeffUnits
        '
        Me.CMB_SecondaryConvectionCoeffUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SecondaryConvectionCoeffUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SecondaryConvectionCoeffUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SecondaryConvectionCoeffUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SecondaryConvectionCoeffUnits.Location = New System.Drawing.Point(259, 92)
        Me.CMB_SecondaryConvectionCoeffUnits.Name = "CMB_SecondaryConvectionCoeffUnits"
        Me.CMB_SecondaryConvectionCoeffUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SecondaryConvectionCoeffUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_SecondaryConvectionCoeffUnits.TabIndex = 42
        '
        'LBL_SecondaryConvectionCoeff
        '
        Me.LBL_SecondaryConvectionCoeff.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SecondaryConvectionCoeff.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SecondaryConvectionCoeff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SecondaryConvectionCoeff.Location = New System.Drawing.Point(3, 92)
        Me.LBL_SecondaryConvectionCoeff.Name = "LBL_SecondaryConvectionCoeff"
        Me.LBL_SecondaryConvectionCoeff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SecondaryConvectionCoeff.Size = New System.Drawing.Size(144, 14)
        Me.LBL_SecondaryConvectionCoeff.TabIndex = 40
        Me.LBL_SecondaryConvectionCoeff.Text = "Convection Coefficient (h2):"
        '
        'TXT_SecondaryConvectionCoeff
        '
        Me.TXT_SecondaryConvectionCoeff.AcceptsReturn = True
        Me.TXT_SecondaryConvectionCoeff.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SecondaryConvectionCoeff.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SecondaryConvectionCoeff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SecondaryConvectionCoeff.Location = New System.Drawing.Point(181, 93)
        Me.TXT_SecondaryConvectionCoeff.MaxLength = 0
        Me.TXT_SecondaryConvectionCoeff.Name = "TXT_SecondaryConvectionCoeff"
        Me.TXT_SecondaryConvectionCoeff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SecondaryConvectionCoeff.Size = New System.Drawing.Size(74, 20)
        Me.TXT_SecondaryConvectionCoeff.TabIndex = 41
        '
        'TXT_Thermal_FlowRate
        '
        Me.TXT_Thermal_FlowRate.AcceptsReturn = True
        Me.TXT_Thermal_FlowRate.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Thermal_FlowRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Thermal_FlowRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Thermal_FlowRate.Location = New System.Drawing.Point(181, 21)
        Me.TXT_Thermal_FlowRate.MaxLength = 0
        Me.TXT_Thermal_FlowRate.Name = "TXT_Thermal_FlowRate"
        Me.TXT_Thermal_FlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Thermal_FlowRate.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Thermal_FlowRate.TabIndex = 27
        '
        'LBL_SecondInletTemp
        '
        Me.LBL_SecondInletTemp.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SecondInletTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SecondInletTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SecondInletTemp.Location = New System.Drawing.Point(3, 69)
        Me.LBL_SecondInletTemp.Name = "LBL_SecondInletTemp"
        Me.LBL_SecondInletTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SecondInletTemp.Size = New System.Drawing.Size(101, 14)
        Me.LBL_SecondInletTemp.TabIndex = 32
        Me.LBL_SecondInletTemp.Text = "&Inlet Temperature:"
        '
        'CMB_ThermalUnits_FlowRate
        '
        Me.CMB_ThermalUnits_FlowRate.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ThermalUnits_FlowRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ThermalUnits_FlowRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ThermalUnits_FlowRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ThermalUnits_FlowRate.Location = New System.Drawing.Point(259, 21)
        Me.CMB_ThermalUnits_FlowRate.Name = "CMB_ThermalUnits_FlowRate"
        Me.CMB_ThermalUnits_FlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ThermalUnits_FlowRate.Size = New System.Drawing.Size(96, 21)
        Me.CMB_ThermalUnits_FlowRate.TabIndex = 28
        '
        'LBL_SecondSpecificHeat
        '
        Me.LBL_SecondSpecificHeat.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SecondSpecificHeat.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SecondSpecificHeat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SecondSpecificHeat.Location = New System.Drawing.Point(3, 46)
        Me.LBL_SecondSpecificHeat.Name = "LBL_SecondSpecificHeat"
        Me.LBL_SecondSpecificHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SecondSpecificHeat.Size = New System.Drawing.Size(97, 14)
        Me.LBL_SecondSpecificHeat.TabIndex = 29
        Me.LBL_SecondSpecificHeat.Text = "Speci&fic Heat:"
        '
        'TXT_Thermal_SpecificHeat
        '
        Me.TXT_Thermal_SpecificHeat.AcceptsReturn = True
        Me.TXT_Thermal_SpecificHeat.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Thermal_SpecificHeat.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Thermal_SpecificHeat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Thermal_SpecificHeat.Location = New System.Drawing.Point(181, 44)
        Me.TXT_Thermal_SpecificHeat.MaxLength = 0
        Me.TXT_Thermal_SpecificHeat.Name = "TXT_Thermal_SpecificHeat"
        Me.TXT_Thermal_SpecificHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Thermal_SpecificHeat.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Thermal_SpecificHeat.TabIndex = 30
        '
        'LBL_SecondFlowRate
        '
        Me.LBL_SecondFlowRate.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SecondFlowRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SecondFlowRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SecondFlowRate.Location = New System.Drawing.Point(3, 24)
        Me.LBL_SecondFlowRate.Name = "LBL_SecondFlowRate"
        Me.LBL_SecondFlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SecondFlowRate.Size = New System.Drawing.Size(97, 14)
        Me.LBL_SecondFlowRate.TabIndex = 26
        Me.LBL_SecondFlowRate.Text = "Flo&w Rate:"
        '
        'CMB_ThermalUnits_SpecificHeat
        '
        Me.CMB_ThermalUnits_SpecificHeat.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ThermalUnits_SpecificHeat.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ThermalUnits_SpecificHeat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ThermalUnits_SpecificHeat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ThermalUnits_SpecificHeat.Location = New System.Drawing.Point(259, 44)
        Me.CMB_ThermalUnits_SpecificHeat.Name = "CMB_ThermalUnits_SpecificHeat"
        Me.CMB_ThermalUnits_SpecificHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ThermalUnits_SpecificHeat.Size = New System.Drawing.Size(96, 21)
        Me.CMB_ThermalUnits_SpecificHeat.TabIndex = 31
        '
        'TXT_Thermal_InletTemperature
        '
        Me.TXT_Thermal_InletTemperature.AcceptsReturn = True
        Me.TXT_Thermal_InletTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Thermal_InletTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Thermal_InletTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Thermal_InletTemperature.Location = New System.Drawing.Point(181, 67)
        Me.TXT_Thermal_InletTemperature.MaxLength = 0
        Me.TXT_Thermal_InletTemperature.Name = "TXT_Thermal_InletTemperature"
        Me.TXT_Thermal_InletTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Thermal_InletTemperature.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Thermal_InletTemperature.TabIndex = 33
        '
        'CMB_ThermalUnits_InletTemperature
        '
        Me.CMB_ThermalUnits_InletTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ThermalUnits_InletTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ThermalUnits_InletTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ThermalUnits_InletTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ThermalUnits_InletTemperature.Location = New System.Drawing.Point(259, 67)
        Me.CMB_ThermalUnits_InletTemperature.Name = "CMB_ThermalUnits_InletTemperature"
        Me.CMB_ThermalUnits_InletTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ThermalUnits_InletTemperature.Size = New System.Drawing.Size(96, 21)
        Me.CMB_ThermalUnits_InletTemperature.TabIndex = 34
        '
        'CHK_HeatTransferSecondary
        '
        Me.CHK_HeatTransferSecondary.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_HeatTransferSecondary.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_HeatTransferSecondary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_HeatTransferSecondary.Location = New System.Drawing.Point(10, 53)
        Me.CHK_HeatTransferSecondary.Name = "CHK_HeatTransferSecondary"
        Me.CHK_HeatTransferSecondary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_HeatTransferSecondary.Size = New System.Drawing.Size(144, 21)
        Me.CHK_HeatTransferSecondary.TabIndex = 2
        Me.CHK_HeatTransferSecondary.Text = "Link to Heat Exchanger:"
        Me.CHK_HeatTransferSecondary.UseVisualStyleBackColor = False
        '
        'TAB_HeatRateCurve
        '
        Me.TAB_HeatRateCurve.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TAB_HeatRateCurve.Controls.Add(Me.TAB_HeatRateCurve_Graph)
        Me.TAB_HeatRateCurve.Controls.Add(Me.TAB_HeatRateCurve_ParametersAndConstants)
        Me.TAB_HeatRateCurve.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.TAB_HeatRateCurve.ImageList = Nothing
        Me.TAB_HeatRateCurve.Location = New System.Drawing.Point(408, 49)
        Me.TAB_HeatRateCurve.Name = "TAB_HeatRateCurve"
        Me.TAB_HeatRateCurve.SelectedIndex = 0
        Me.TAB_HeatRateCurve.SelectedTab = Me.TAB_HeatRateCurve_Graph
        Me.TAB_HeatRateCurve.SelectedTabPage = Me.TAB_HeatRateCurve_Graph
        Me.TAB_HeatRateCurve.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_HeatRateCurve.ShowTabs = True
        Me.TAB_HeatRateCurve.Size = New System.Drawing.Size(348, 216)
        Me.TAB_HeatRateCurve.TabIndex = 27
        Me.TAB_HeatRateCurve.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_HeatRateCurve_Graph, Me.TAB_HeatRateCurve_ParametersAndConstants})
        Me.TAB_HeatRateCurve.TabsSpacing = 0
        '
        'TAB_HeatRateCurve_Graph
        '
        Me.TAB_HeatRateCurve_Graph.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_HeatRateCurve_Graph.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_HeatRateCurve_Graph.Controls.Add(Me.Panel5)
        Me.TAB_HeatRateCurve_Graph.Name = "TAB_HeatRateCurve_Graph"
        Me.TAB_HeatRateCurve_Graph.Size = New System.Drawing.Size(346, 191)
        Me.TAB_HeatRateCurve_Graph.TabVisible = True
        Me.TAB_HeatRateCurve_Graph.Text = "&Graph"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.GRA_HeatRateCurve)
        Me.Panel5.Controls.Add(Me.LBL_HeatRateMaxAxis)
        Me.Panel5.Controls.Add(Me.BTN_HeatRateUpdateGraph)
        Me.Panel5.Controls.Add(Me.TXT_HeatRateMaxAxisValue)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(346, 191)
        Me.Panel5.TabIndex = 29
        '
        'GRA_HeatRateCurve
        '
        Me.GRA_HeatRateCurve.AutoLayout = False
        Me.GRA_HeatRateCurve.BackColor = System.Drawing.SystemColors.Window
        Me.GRA_HeatRateCurve.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRA_HeatRateCurve.Legend.LegendID = -1
        Me.GRA_HeatRateCurve.Legend.Name = "Default Legend"
        Me.GRA_HeatRateCurve.Location = New System.Drawing.Point(7, 31)
        Me.GRA_HeatRateCurve.Name = "GRA_HeatRateCurve"
        Me.GRA_HeatRateCurve.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GRA_HeatRateCurve.Size = New System.Drawing.Size(328, 149)
        Me.GRA_HeatRateCurve.TabIndex = 3
        ChartTitle1.Text = ""
        ChartTitle1.TitleID = 0
        ChartTitle2.Text = ""
        ChartTitle2.TitleID = 1
        ChartTitle3.Text = ""
        ChartTitle3.TitleID = 2
        ChartTitle4.Text = ""
        ChartTitle4.TitleID = 3
        ChartTitle5.Text = ""
        ChartTitle5.TitleID = 4
        ChartTitle6.Text = ""
        ChartTitle6.TitleID = 5
        ChartTitle7.Text = ""
        ChartTitle7.TitleID = 6
        ChartTitle8.Text = ""
        ChartTitle8.TitleID = 7
        ChartTitle9.Text = ""
        ChartTitle9.TitleID = 8
        Me.GRA_HeatRateCurve.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1, ChartTitle2, ChartTitle3, ChartTitle4, ChartTitle5, ChartTitle6, ChartTitle7, ChartTitle8, ChartTitle9})
        '
        'LBL_HeatRateMaxAxis
        '
        Me.LBL_HeatRateMaxAxis.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_HeatRateMaxAxis.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatRateMaxAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatRateMaxAxis.Location = New System.Drawing.Point(18, 7)
        Me.LBL_HeatRateMaxAxis.Name = "LBL_HeatRateMaxAxis"
        Me.LBL_HeatRateMaxAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatRateMaxAxis.Size = New System.Drawing.Size(101, 13)
        Me.LBL_HeatRateMaxAxis.TabIndex = 0
        Me.LBL_HeatRateMaxAxis.Text = "Max &X-Axis Value:"
        Me.LBL_HeatRateMaxAxis.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BTN_HeatRateUpdateGraph
        '
        Me.BTN_HeatRateUpdateGraph.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_HeatRateUpdateGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_HeatRateUpdateGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_HeatRateUpdateGraph.Location = New System.Drawing.Point(194, 6)
        Me.BTN_HeatRateUpdateGraph.Name = "BTN_HeatRateUpdateGraph"
        Me.BTN_HeatRateUpdateGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_HeatRateUpdateGraph.Size = New System.Drawing.Size(110, 21)
        Me.BTN_HeatRateUpdateGraph.TabIndex = 2
        Me.BTN_HeatRateUpdateGraph.Text = "&Update Graph"
        Me.BTN_HeatRateUpdateGraph.UseVisualStyleBackColor = False
        '
        'TXT_HeatRateMaxAxisValue
        '
        Me.TXT_HeatRateMaxAxisValue.AcceptsReturn = True
        Me.TXT_HeatRateMaxAxisValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_HeatRateMaxAxisValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_HeatRateMaxAxisValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_HeatRateMaxAxisValue.Location = New System.Drawing.Point(125, 6)
        Me.TXT_HeatRateMaxAxisValue.MaxLength = 0
        Me.TXT_HeatRateMaxAxisValue.Name = "TXT_HeatRateMaxAxisValue"
        Me.TXT_HeatRateMaxAxisValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_HeatRateMaxAxisValue.Size = New System.Drawing.Size(61, 20)
        Me.TXT_HeatRateMaxAxisValue.TabIndex = 1
        '
        'TAB_HeatRateCurve_ParametersAndConstants
        '
        Me.TAB_HeatRateCurve_ParametersAndConstants.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_HeatRateCurve_ParametersAndConstants.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_HeatRateCurve_ParametersAndConstants.Controls.Add(Me.Panel4)
        Me.TAB_HeatRateCurve_ParametersAndConstants.Name = "TAB_HeatRateCurve_ParametersAndConstants"
        Me.TAB_HeatRateCurve_ParametersAndConstants.Size = New System.Drawing.Size(346, 191)
        Me.TAB_HeatRateCurve_ParametersAndConstants.TabVisible = True
        Me.TAB_HeatRateCurve_ParametersAndConstants.Text = "Parameter&s and Constants"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.IMG_HeatRateEquation)
        Me.Panel4.Controls.Add(Me.GRD_HeatRateConstants)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(346, 191)
        Me.Panel4.TabIndex = 28
        '
        'IMG_HeatRateEquation
        '
        Me.IMG_HeatRateEquation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_HeatRateEquation.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_HeatRateEquation.Location = New System.Drawing.Point(8, 8)
        Me.IMG_HeatRateEquation.Name = "IMG_HeatRateEquation"
        Me.IMG_HeatRateEquation.Size = New System.Drawing.Size(162, 23)
        Me.IMG_HeatRateEquation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IMG_HeatRateEquation.TabIndex = 0
        Me.IMG_HeatRateEquation.TabStop = False
        '
        'GRD_HeatRateConstants
        '
        Me.GRD_HeatRateConstants.Cols = 2
        Me.GRD_HeatRateConstants.ColumnInfo = "2,1,0,0,0,100,Columns:"
        Me.GRD_HeatRateConstants.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_HeatRateConstants.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_HeatRateConstants.ExtendLastCol = True
        Me.GRD_HeatRateConstants.FixedRows = 0
        Me.GRD_HeatRateConstants.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_HeatRateConstants.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_HeatRateConstants.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_HeatRateConstants.Location = New System.Drawing.Point(8, 49)
        Me.GRD_HeatRateConstants.Name = "GRD_HeatRateConstants"
        Me.GRD_HeatRateConstants.NodeClosedPicture = Nothing
        Me.GRD_HeatRateConstants.NodeOpenPicture = Nothing
        Me.GRD_HeatRateConstants.OutlineCol = -1
        Me.GRD_HeatRateConstants.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_HeatRateConstants.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_HeatRateConstants.Size = New System.Drawing.Size(291, 131)
        Me.GRD_HeatRateConstants.StyleInfo = resources.GetString("GRD_HeatRateConstants.StyleInfo")
        Me.GRD_HeatRateConstants.TabIndex = 0
        Me.GRD_HeatRateConstants.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_HeatRateConstants
        '
        Me.BTN_HeatRateConstants.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_HeatRateConstants.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_HeatRateConstants.Enabled = False
        Me.BTN_HeatRateConstants.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_HeatRateConstants.Location = New System.Drawing.Point(408, 24)
        Me.BTN_HeatRateConstants.Name = "BTN_HeatRateConstants"
        Me.BTN_HeatRateConstants.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_HeatRateConstants.Size = New System.Drawing.Size(108, 21)
        Me.BTN_HeatRateConstants.TabIndex = 26
        Me.BTN_HeatRateConstants.Text = "Enter Cur&ve Data..."
        Me.BTN_HeatRateConstants.UseVisualStyleBackColor = False
        '
        'CMB_HeatTransferSecondary
        '
        Me.CMB_HeatTransferSecondary.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_HeatTransferSecondary.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_HeatTransferSecondary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_HeatTransferSecondary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_HeatTransferSecondary.Location = New System.Drawing.Point(154, 54)
        Me.CMB_HeatTransferSecondary.Name = "CMB_HeatTransferSecondary"
        Me.CMB_HeatTransferSecondary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_HeatTransferSecondary.Size = New System.Drawing.Size(236, 21)
        Me.CMB_HeatTransferSecondary.TabIndex = 3
        '
        'CMB_ThermalUnits_HeatFlowIn
        '
        Me.CMB_ThermalUnits_HeatFlowIn.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ThermalUnits_HeatFlowIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ThermalUnits_HeatFlowIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ThermalUnits_HeatFlowIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ThermalUnits_HeatFlowIn.Location = New System.Drawing.Point(274, 81)
        Me.CMB_ThermalUnits_HeatFlowIn.Name = "CMB_ThermalUnits_HeatFlowIn"
        Me.CMB_ThermalUnits_HeatFlowIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ThermalUnits_HeatFlowIn.Size = New System.Drawing.Size(96, 21)
        Me.CMB_ThermalUnits_HeatFlowIn.TabIndex = 6
        '
        'TXT_Thermal_HeatFlowIn
        '
        Me.TXT_Thermal_HeatFlowIn.AcceptsReturn = True
        Me.TXT_Thermal_HeatFlowIn.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Thermal_HeatFlowIn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Thermal_HeatFlowIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Thermal_HeatFlowIn.Location = New System.Drawing.Point(196, 81)
        Me.TXT_Thermal_HeatFlowIn.MaxLength = 0
        Me.TXT_Thermal_HeatFlowIn.Name = "TXT_Thermal_HeatFlowIn"
        Me.TXT_Thermal_HeatFlowIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Thermal_HeatFlowIn.Size = New System.Drawing.Size(74, 20)
        Me.TXT_Thermal_HeatFlowIn.TabIndex = 5
        '
        'CMB_HeatExchangerType
        '
        Me.CMB_HeatExchangerType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_HeatExchangerType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_HeatExchangerType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_HeatExchangerType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_HeatExchangerType.Location = New System.Drawing.Point(90, 24)
        Me.CMB_HeatExchangerType.Name = "CMB_HeatExchangerType"
        Me.CMB_HeatExchangerType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_HeatExchangerType.Size = New System.Drawing.Size(300, 21)
        Me.CMB_HeatExchangerType.Sorted = True
        Me.CMB_HeatExchangerType.TabIndex = 1
        Me.CMB_HeatExchangerType.Tag = "-1"
        '
        'LBL_HeatRate
        '
        Me.LBL_HeatRate.BackColor = System.Drawing.Color.Transparent
        Me.LBL_HeatRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HeatRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HeatRate.Location = New System.Drawing.Point(23, 83)
        Me.LBL_HeatRate.Name = "LBL_HeatRate"
        Me.LBL_HeatRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HeatRate.Size = New System.Drawing.Size(117, 26)
        Me.LBL_HeatRate.TabIndex = 4
        Me.LBL_HeatRate.Text = "Heat Flow Into &System:      (+ = In / - = Out)"
        '
        'LBL_ThermalModel
        '
        Me.LBL_ThermalModel.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ThermalModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ThermalModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ThermalModel.Location = New System.Drawing.Point(10, 29)
        Me.LBL_ThermalModel.Name = "LBL_ThermalModel"
        Me.LBL_ThermalModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ThermalModel.Size = New System.Drawing.Size(83, 14)
        Me.LBL_ThermalModel.TabIndex = 0
        Me.LBL_ThermalModel.Text = "Thermal Model:"
        '
        'TAB_Transient
        '
        Me.TAB_Transient.Controls.Add(Me.Panel6)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Size = New System.Drawing.Size(773, 414)
        Me.TAB_Transient.TabVisible = True
        Me.TAB_Transient.Text = "Transient"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.Control
        Me.Panel6.Controls.Add(Me.FRM_ApplyTransient)
        Me.Panel6.Controls.Add(Me.FRM_Event)
        Me.Panel6.Controls.Add(Me.FRM_TransientData)
        Me.Panel6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel6.Size = New System.Drawing.Size(773, 414)
        Me.Panel6.TabIndex = 2
        Me.Panel6.Text = "Frame1"
        '
        'FRM_ApplyTransient
        '
        Me.FRM_ApplyTransient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
        Me.FRM_ApplyTransient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(11, 15)
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ApplyTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(151, 66)
        Me.FRM_ApplyTransient.TabIndex = 0
        Me.FRM_ApplyTransient.TabStop = False
        Me.FRM_ApplyTransient.Text = "Transient Special Condition"
        '
        'OPT_ApplyTransient_None
        '
        Me.OPT_ApplyTransient_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ApplyTransient_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ApplyTransient_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(11, 18)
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
        Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(11, 38)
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
        Me.FRM_Event.Location = New System.Drawing.Point(11, 87)
        Me.FRM_Event.Name = "FRM_Event"
        Me.FRM_Event.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Event.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Event.Size = New System.Drawing.Size(325, 318)
        Me.FRM_Event.TabIndex = 3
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
        Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(90, 19)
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
        Me.TAB_Event.Size = New System.Drawing.Size(298, 251)
        Me.TAB_Event.TabIndex = 0
        Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent})
        Me.TAB_Event.TabsSpacing = 0
        '
        'TAB_Event_FirstEvent
        '
        Me.TAB_Event_FirstEvent.Controls.Add(Me.FRM_EventTab_FirstEvent)
        Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
        Me.TAB_Event_FirstEvent.Size = New System.Drawing.Size(296, 226)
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
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(296, 226)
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
    End Sub
End Class
