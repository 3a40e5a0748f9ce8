Partial Class CurveFit_Form
	Inherits System.Windows.Forms.Form
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(883, 5)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 2
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Create.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Create.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Create.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Create.Location = New System.Drawing.Point(3, 191)
        Me.BTN_Create.Name = "BTN_Create"
        Me.BTN_Create.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Create.Size = New System.Drawing.Size(74, 21)
        Me.BTN_Create.TabIndex = 2
        Me.BTN_Create.Text = "&Create"
        Me.BTN_Create.UseVisualStyleBackColor = False
        Me.BTN_Delete.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Delete.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Delete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Delete.Location = New System.Drawing.Point(89, 191)
        Me.BTN_Delete.Name = "BTN_Delete"
        Me.BTN_Delete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Delete.Size = New System.Drawing.Size(74, 21)
        Me.BTN_Delete.TabIndex = 3
        Me.BTN_Delete.Text = "De&lete"
        Me.BTN_Delete.UseVisualStyleBackColor = False
        Me.TVW_PumpConfigs.HideSelection = False
        Me.TVW_PumpConfigs.Location = New System.Drawing.Point(3, 30)
        Me.TVW_PumpConfigs.Name = "TVW_PumpConfigs"
        Me.TVW_PumpConfigs.Size = New System.Drawing.Size(164, 154)
        Me.TVW_PumpConfigs.TabIndex = 1
        Me.FRM_Optional.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Optional.Controls.Add(Me.CMB_ImpellerDia)
        Me.FRM_Optional.Controls.Add(Me.CMB_RPM)
        Me.FRM_Optional.Controls.Add(Me.TXT_ConfigName)
        Me.FRM_Optional.Controls.Add(Me.CMB_ImpellerDiaUnits)
        Me.FRM_Optional.Controls.Add(Me.LBL_ConfigName)
        Me.FRM_Optional.Controls.Add(Me.LBL_RPM)
        Me.FRM_Optional.Controls.Add(Me.LBL_ImpellerDia)
        Me.FRM_Optional.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Optional.Location = New System.Drawing.Point(3, 225)
        Me.FRM_Optional.Name = "FRM_Optional"
        Me.FRM_Optional.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Optional.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Optional.Size = New System.Drawing.Size(164, 132)
        Me.FRM_Optional.TabIndex = 4
        Me.FRM_Optional.TabStop = False
        Me.FRM_Optional.Text = "Configuration &Information"
        Me.CMB_ImpellerDia.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ImpellerDia.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ImpellerDia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ImpellerDia.Location = New System.Drawing.Point(63, 40)
        Me.CMB_ImpellerDia.Name = "CMB_ImpellerDia"
        Me.CMB_ImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ImpellerDia.Size = New System.Drawing.Size(92, 21)
        Me.CMB_ImpellerDia.TabIndex = 3
        Me.CMB_RPM.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RPM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RPM.Location = New System.Drawing.Point(52, 15)
        Me.CMB_RPM.Name = "CMB_RPM"
        Me.CMB_RPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RPM.Size = New System.Drawing.Size(103, 21)
        Me.CMB_RPM.TabIndex = 1
        Me.TXT_ConfigName.AcceptsReturn = True
        Me.TXT_ConfigName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConfigName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConfigName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConfigName.Location = New System.Drawing.Point(12, 103)
        Me.TXT_ConfigName.MaxLength = 0
        Me.TXT_ConfigName.Name = "TXT_ConfigName"
        Me.TXT_ConfigName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConfigName.Size = New System.Drawing.Size(141, 20)
        Me.TXT_ConfigName.TabIndex = 6
        Me.CMB_ImpellerDiaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ImpellerDiaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ImpellerDiaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ImpellerDiaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ImpellerDiaUnits.Location = New System.Drawing.Point(63, 63)
        Me.CMB_ImpellerDiaUnits.Name = "CMB_ImpellerDiaUnits"
        Me.CMB_ImpellerDiaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ImpellerDiaUnits.Size = New System.Drawing.Size(92, 21)
        Me.CMB_ImpellerDiaUnits.TabIndex = 4
        Me.LBL_ConfigName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConfigName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConfigName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConfigName.Location = New System.Drawing.Point(12, 89)
        Me.LBL_ConfigName.Name = "LBL_ConfigName"
        Me.LBL_ConfigName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConfigName.Size = New System.Drawing.Size(64, 16)
        Me.LBL_ConfigName.TabIndex = 5
        Me.LBL_ConfigName.Text = "Description:"
        Me.LBL_RPM.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RPM.Location = New System.Drawing.Point(12, 18)
        Me.LBL_RPM.Name = "LBL_RPM"
        Me.LBL_RPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RPM.Size = New System.Drawing.Size(33, 16)
        Me.LBL_RPM.TabIndex = 0
        Me.LBL_RPM.Text = "RPM:"
        Me.LBL_ImpellerDia.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ImpellerDia.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ImpellerDia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ImpellerDia.Location = New System.Drawing.Point(12, 45)
        Me.LBL_ImpellerDia.Name = "LBL_ImpellerDia"
        Me.LBL_ImpellerDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ImpellerDia.Size = New System.Drawing.Size(53, 31)
        Me.LBL_ImpellerDia.TabIndex = 2
        Me.LBL_ImpellerDia.Text = "Impeller Diameter:"
        Me.TXT_Name.AcceptsReturn = True
        Me.TXT_Name.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Name.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Name.Location = New System.Drawing.Point(126, 10)
        Me.TXT_Name.MaxLength = 0
        Me.TXT_Name.Name = "TXT_Name"
        Me.TXT_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Name.Size = New System.Drawing.Size(208, 20)
        Me.TXT_Name.TabIndex = 1
        Me.FRM_SolidConstants.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SolidConstants.Controls.Add(Me.CMB_SolidDataBase)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidDataBaseHdr)
        Me.FRM_SolidConstants.Controls.Add(Me.TXT_SolidBulkMod)
        Me.FRM_SolidConstants.Controls.Add(Me.CMB_SolidBulkModUnits)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidBulkMod)
        Me.FRM_SolidConstants.Controls.Add(Me.CHK_ConstantSolidProps)
        Me.FRM_SolidConstants.Controls.Add(Me.TXT_SolidDensity)
        Me.FRM_SolidConstants.Controls.Add(Me.CMB_SolidDensityUnits)
        Me.FRM_SolidConstants.Controls.Add(Me.TXT_SolidSpecificHeat)
        Me.FRM_SolidConstants.Controls.Add(Me.CMB_SolidSpecificHeatUnits)
        Me.FRM_SolidConstants.Controls.Add(Me.TXT_SolidConductivity)
        Me.FRM_SolidConstants.Controls.Add(Me.CMB_SolidConductivityUnits)
        Me.FRM_SolidConstants.Controls.Add(Me.TXT_SolidName)
        Me.FRM_SolidConstants.Controls.Add(Me.CMB_SolidTemperatureUnits)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidDensity)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidSpecifiHeat)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidConductivity)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidName)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_SolidTempUnits)
        Me.FRM_SolidConstants.Controls.Add(Me.LBL_PropNote)
        Me.FRM_SolidConstants.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SolidConstants.Location = New System.Drawing.Point(3, 3)
        Me.FRM_SolidConstants.Name = "FRM_SolidConstants"
        Me.FRM_SolidConstants.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SolidConstants.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SolidConstants.Size = New System.Drawing.Size(785, 146)
        Me.FRM_SolidConstants.TabIndex = 0
        Me.FRM_SolidConstants.TabStop = False
        Me.FRM_SolidConstants.Text = "Solid Property Values"
        Me.FRM_SolidConstants.Visible = False
        Me.CMB_SolidDataBase.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SolidDataBase.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SolidDataBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SolidDataBase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SolidDataBase.Location = New System.Drawing.Point(91, 24)
        Me.CMB_SolidDataBase.Name = "CMB_SolidDataBase"
        Me.CMB_SolidDataBase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SolidDataBase.Size = New System.Drawing.Size(210, 21)
        Me.CMB_SolidDataBase.Sorted = True
        Me.CMB_SolidDataBase.TabIndex = 41
        Me.LBL_SolidDataBaseHdr.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidDataBaseHdr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidDataBaseHdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidDataBaseHdr.Location = New System.Drawing.Point(39, 27)
        Me.LBL_SolidDataBaseHdr.Name = "LBL_SolidDataBaseHdr"
        Me.LBL_SolidDataBaseHdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidDataBaseHdr.Size = New System.Drawing.Size(42, 18)
        Me.LBL_SolidDataBaseHdr.TabIndex = 40
        Me.LBL_SolidDataBaseHdr.Text = "Library:"
        Me.TXT_SolidBulkMod.AcceptsReturn = True
        Me.TXT_SolidBulkMod.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SolidBulkMod.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SolidBulkMod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SolidBulkMod.Location = New System.Drawing.Point(564, 117)
        Me.TXT_SolidBulkMod.MaxLength = 0
        Me.TXT_SolidBulkMod.Name = "TXT_SolidBulkMod"
        Me.TXT_SolidBulkMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SolidBulkMod.Size = New System.Drawing.Size(65, 20)
        Me.TXT_SolidBulkMod.TabIndex = 16
        Me.CMB_SolidBulkModUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SolidBulkModUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SolidBulkModUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SolidBulkModUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SolidBulkModUnits.Location = New System.Drawing.Point(634, 117)
        Me.CMB_SolidBulkModUnits.Name = "CMB_SolidBulkModUnits"
        Me.CMB_SolidBulkModUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SolidBulkModUnits.Size = New System.Drawing.Size(118, 21)
        Me.CMB_SolidBulkModUnits.Sorted = True
        Me.CMB_SolidBulkModUnits.TabIndex = 17
        Me.LBL_SolidBulkMod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidBulkMod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidBulkMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidBulkMod.Location = New System.Drawing.Point(562, 102)
        Me.LBL_SolidBulkMod.Name = "LBL_SolidBulkMod"
        Me.LBL_SolidBulkMod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidBulkMod.Size = New System.Drawing.Size(149, 14)
        Me.LBL_SolidBulkMod.TabIndex = 15
        Me.LBL_SolidBulkMod.Text = "Bulk Modulus:"
        Me.CHK_ConstantSolidProps.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ConstantSolidProps.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ConstantSolidProps.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ConstantSolidProps.Location = New System.Drawing.Point(12, 85)
        Me.CHK_ConstantSolidProps.Name = "CHK_ConstantSolidProps"
        Me.CHK_ConstantSolidProps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ConstantSolidProps.Size = New System.Drawing.Size(145, 18)
        Me.CHK_ConstantSolidProps.TabIndex = 4
        Me.CHK_ConstantSolidProps.Text = "Use Constant Properties"
        Me.CHK_ConstantSolidProps.UseVisualStyleBackColor = False
        Me.TXT_SolidDensity.AcceptsReturn = True
        Me.TXT_SolidDensity.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SolidDensity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SolidDensity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SolidDensity.Location = New System.Drawing.Point(12, 117)
        Me.TXT_SolidDensity.MaxLength = 0
        Me.TXT_SolidDensity.Name = "TXT_SolidDensity"
        Me.TXT_SolidDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SolidDensity.Size = New System.Drawing.Size(65, 20)
        Me.TXT_SolidDensity.TabIndex = 7
        Me.CMB_SolidDensityUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SolidDensityUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SolidDensityUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SolidDensityUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SolidDensityUnits.Location = New System.Drawing.Point(82, 117)
        Me.CMB_SolidDensityUnits.Name = "CMB_SolidDensityUnits"
        Me.CMB_SolidDensityUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SolidDensityUnits.Size = New System.Drawing.Size(90, 21)
        Me.CMB_SolidDensityUnits.Sorted = True
        Me.CMB_SolidDensityUnits.TabIndex = 8
        Me.TXT_SolidSpecificHeat.AcceptsReturn = True
        Me.TXT_SolidSpecificHeat.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SolidSpecificHeat.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SolidSpecificHeat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SolidSpecificHeat.Location = New System.Drawing.Point(182, 117)
        Me.TXT_SolidSpecificHeat.MaxLength = 0
        Me.TXT_SolidSpecificHeat.Name = "TXT_SolidSpecificHeat"
        Me.TXT_SolidSpecificHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SolidSpecificHeat.Size = New System.Drawing.Size(65, 20)
        Me.TXT_SolidSpecificHeat.TabIndex = 10
        Me.CMB_SolidSpecificHeatUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SolidSpecificHeatUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SolidSpecificHeatUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SolidSpecificHeatUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SolidSpecificHeatUnits.Location = New System.Drawing.Point(252, 117)
        Me.CMB_SolidSpecificHeatUnits.Name = "CMB_SolidSpecificHeatUnits"
        Me.CMB_SolidSpecificHeatUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SolidSpecificHeatUnits.Size = New System.Drawing.Size(102, 21)
        Me.CMB_SolidSpecificHeatUnits.Sorted = True
        Me.CMB_SolidSpecificHeatUnits.TabIndex = 11
        Me.TXT_SolidConductivity.AcceptsReturn = True
        Me.TXT_SolidConductivity.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SolidConductivity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SolidConductivity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SolidConductivity.Location = New System.Drawing.Point(364, 117)
        Me.TXT_SolidConductivity.MaxLength = 0
        Me.TXT_SolidConductivity.Name = "TXT_SolidConductivity"
        Me.TXT_SolidConductivity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SolidConductivity.Size = New System.Drawing.Size(65, 20)
        Me.TXT_SolidConductivity.TabIndex = 13
        Me.CMB_SolidConductivityUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SolidConductivityUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SolidConductivityUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SolidConductivityUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SolidConductivityUnits.Location = New System.Drawing.Point(434, 117)
        Me.CMB_SolidConductivityUnits.Name = "CMB_SolidConductivityUnits"
        Me.CMB_SolidConductivityUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SolidConductivityUnits.Size = New System.Drawing.Size(118, 21)
        Me.CMB_SolidConductivityUnits.Sorted = True
        Me.CMB_SolidConductivityUnits.TabIndex = 14
        Me.TXT_SolidName.AcceptsReturn = True
        Me.TXT_SolidName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SolidName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SolidName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SolidName.Location = New System.Drawing.Point(91, 51)
        Me.TXT_SolidName.MaxLength = 0
        Me.TXT_SolidName.Name = "TXT_SolidName"
        Me.TXT_SolidName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SolidName.Size = New System.Drawing.Size(165, 20)
        Me.TXT_SolidName.TabIndex = 1
        Me.CMB_SolidTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SolidTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SolidTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SolidTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SolidTemperatureUnits.Location = New System.Drawing.Point(442, 50)
        Me.CMB_SolidTemperatureUnits.Name = "CMB_SolidTemperatureUnits"
        Me.CMB_SolidTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SolidTemperatureUnits.Size = New System.Drawing.Size(110, 21)
        Me.CMB_SolidTemperatureUnits.Sorted = True
        Me.CMB_SolidTemperatureUnits.TabIndex = 3
        Me.LBL_SolidDensity.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidDensity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidDensity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidDensity.Location = New System.Drawing.Point(10, 102)
        Me.LBL_SolidDensity.Name = "LBL_SolidDensity"
        Me.LBL_SolidDensity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidDensity.Size = New System.Drawing.Size(79, 14)
        Me.LBL_SolidDensity.TabIndex = 5
        Me.LBL_SolidDensity.Text = "Density:"
        Me.LBL_SolidSpecifiHeat.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidSpecifiHeat.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidSpecifiHeat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidSpecifiHeat.Location = New System.Drawing.Point(180, 102)
        Me.LBL_SolidSpecifiHeat.Name = "LBL_SolidSpecifiHeat"
        Me.LBL_SolidSpecifiHeat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidSpecifiHeat.Size = New System.Drawing.Size(157, 14)
        Me.LBL_SolidSpecifiHeat.TabIndex = 9
        Me.LBL_SolidSpecifiHeat.Text = "Specific Heat (optional):"
        Me.LBL_SolidConductivity.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidConductivity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidConductivity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidConductivity.Location = New System.Drawing.Point(361, 102)
        Me.LBL_SolidConductivity.Name = "LBL_SolidConductivity"
        Me.LBL_SolidConductivity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidConductivity.Size = New System.Drawing.Size(176, 14)
        Me.LBL_SolidConductivity.TabIndex = 12
        Me.LBL_SolidConductivity.Text = "Thermal Conductivity (optional):"
        Me.LBL_SolidName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidName.Location = New System.Drawing.Point(12, 54)
        Me.LBL_SolidName.Name = "LBL_SolidName"
        Me.LBL_SolidName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidName.Size = New System.Drawing.Size(70, 13)
        Me.LBL_SolidName.TabIndex = 0
        Me.LBL_SolidName.Text = "Solids Name:"
        Me.LBL_SolidTempUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolidTempUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolidTempUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolidTempUnits.Location = New System.Drawing.Point(340, 54)
        Me.LBL_SolidTempUnits.Name = "LBL_SolidTempUnits"
        Me.LBL_SolidTempUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolidTempUnits.Size = New System.Drawing.Size(107, 13)
        Me.LBL_SolidTempUnits.TabIndex = 2
        Me.LBL_SolidTempUnits.Text = "Temperature Units:"
        Me.LBL_PropNote.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PropNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PropNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PropNote.Location = New System.Drawing.Point(12, 105)
        Me.LBL_PropNote.Name = "LBL_PropNote"
        Me.LBL_PropNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PropNote.Size = New System.Drawing.Size(504, 35)
        Me.LBL_PropNote.TabIndex = 6
        Me.LBL_PropNote.Text = "Note: If some properties are constant and others vary with temperature, then ente" &
    "r the same value for the constant property for all temperatures."
        Me.LBL_PropNote.Visible = False
        Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Name.Location = New System.Drawing.Point(10, 13)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Name.Size = New System.Drawing.Size(110, 14)
        Me.LBL_Name.TabIndex = 0
        Me.LBL_Name.Text = "Fluid &Name:"
        Me.LBL_ConfigurationStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_ConfigurationStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_ConfigurationStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConfigurationStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConfigurationStatus.Location = New System.Drawing.Point(3, 366)
        Me.LBL_ConfigurationStatus.Name = "LBL_ConfigurationStatus"
        Me.LBL_ConfigurationStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConfigurationStatus.Size = New System.Drawing.Size(164, 89)
        Me.LBL_ConfigurationStatus.TabIndex = 5
        Me.LBL_ConfigurationStatus.Text = "No configuration selected"
        Me.LBL_PumpConfigurations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PumpConfigurations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PumpConfigurations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PumpConfigurations.Location = New System.Drawing.Point(3, 9)
        Me.LBL_PumpConfigurations.Name = "LBL_PumpConfigurations"
        Me.LBL_PumpConfigurations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PumpConfigurations.Size = New System.Drawing.Size(153, 16)
        Me.LBL_PumpConfigurations.TabIndex = 0
        Me.LBL_PumpConfigurations.Text = "Pump Configurations Defined"
        Me.PNL_PumpConfigs.Controls.Add(Me.FRM_CompressorMap_Configs)
        Me.PNL_PumpConfigs.Controls.Add(Me.LBL_PumpConfigurations)
        Me.PNL_PumpConfigs.Controls.Add(Me.BTN_Accept)
        Me.PNL_PumpConfigs.Controls.Add(Me.LBL_ConfigurationStatus)
        Me.PNL_PumpConfigs.Controls.Add(Me.FRM_Optional)
        Me.PNL_PumpConfigs.Controls.Add(Me.BTN_Delete)
        Me.PNL_PumpConfigs.Controls.Add(Me.BTN_Create)
        Me.PNL_PumpConfigs.Controls.Add(Me.TVW_PumpConfigs)
        Me.PNL_PumpConfigs.Dock = System.Windows.Forms.DockStyle.Right
        Me.PNL_PumpConfigs.Location = New System.Drawing.Point(794, 0)
        Me.PNL_PumpConfigs.Name = "PNL_PumpConfigs"
        Me.PNL_PumpConfigs.Size = New System.Drawing.Size(185, 701)
        Me.PNL_PumpConfigs.TabIndex = 3
        Me.FRM_CompressorMap_Configs.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_CompressorMap_Configs.Controls.Add(Me.CMB_IGV_Angle)
        Me.FRM_CompressorMap_Configs.Controls.Add(Me.CMB_CorrectedSpeed)
        Me.FRM_CompressorMap_Configs.Controls.Add(Me.TXT_CompressorMap_ConfigName)
        Me.FRM_CompressorMap_Configs.Controls.Add(Me.LBL_CompressorMap_ConfigName)
        Me.FRM_CompressorMap_Configs.Controls.Add(Me.LBL_CompressoreMap_Speed)
        Me.FRM_CompressorMap_Configs.Controls.Add(Me.LBL_IGV_Angle)
        Me.FRM_CompressorMap_Configs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_CompressorMap_Configs.Location = New System.Drawing.Point(3, 462)
        Me.FRM_CompressorMap_Configs.Name = "FRM_CompressorMap_Configs"
        Me.FRM_CompressorMap_Configs.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_CompressorMap_Configs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_CompressorMap_Configs.Size = New System.Drawing.Size(164, 156)
        Me.FRM_CompressorMap_Configs.TabIndex = 7
        Me.FRM_CompressorMap_Configs.TabStop = False
        Me.FRM_CompressorMap_Configs.Text = "Configuration &Information"
        Me.FRM_CompressorMap_Configs.Visible = False
        Me.CMB_IGV_Angle.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IGV_Angle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IGV_Angle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IGV_Angle.Location = New System.Drawing.Point(7, 81)
        Me.CMB_IGV_Angle.Name = "CMB_IGV_Angle"
        Me.CMB_IGV_Angle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IGV_Angle.Size = New System.Drawing.Size(109, 21)
        Me.CMB_IGV_Angle.TabIndex = 3
        Me.CMB_CorrectedSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_CorrectedSpeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_CorrectedSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_CorrectedSpeed.Location = New System.Drawing.Point(7, 34)
        Me.CMB_CorrectedSpeed.Name = "CMB_CorrectedSpeed"
        Me.CMB_CorrectedSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_CorrectedSpeed.Size = New System.Drawing.Size(108, 21)
        Me.CMB_CorrectedSpeed.TabIndex = 1
        Me.TXT_CompressorMap_ConfigName.AcceptsReturn = True
        Me.TXT_CompressorMap_ConfigName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_CompressorMap_ConfigName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_CompressorMap_ConfigName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_CompressorMap_ConfigName.Location = New System.Drawing.Point(7, 125)
        Me.TXT_CompressorMap_ConfigName.MaxLength = 0
        Me.TXT_CompressorMap_ConfigName.Name = "TXT_CompressorMap_ConfigName"
        Me.TXT_CompressorMap_ConfigName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_CompressorMap_ConfigName.Size = New System.Drawing.Size(141, 20)
        Me.TXT_CompressorMap_ConfigName.TabIndex = 6
        Me.LBL_CompressorMap_ConfigName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CompressorMap_ConfigName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CompressorMap_ConfigName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CompressorMap_ConfigName.Location = New System.Drawing.Point(7, 111)
        Me.LBL_CompressorMap_ConfigName.Name = "LBL_CompressorMap_ConfigName"
        Me.LBL_CompressorMap_ConfigName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CompressorMap_ConfigName.Size = New System.Drawing.Size(64, 16)
        Me.LBL_CompressorMap_ConfigName.TabIndex = 5
        Me.LBL_CompressorMap_ConfigName.Text = "Description:"
        Me.LBL_CompressoreMap_Speed.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CompressoreMap_Speed.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CompressoreMap_Speed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.LBL_CompressoreMap_Speed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CompressoreMap_Speed.Location = New System.Drawing.Point(7, 18)
        Me.LBL_CompressoreMap_Speed.Name = "LBL_CompressoreMap_Speed"
        Me.LBL_CompressoreMap_Speed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CompressoreMap_Speed.Size = New System.Drawing.Size(129, 18)
        Me.LBL_CompressoreMap_Speed.TabIndex = 0
        Me.LBL_CompressoreMap_Speed.Text = "Non-dimensional Speed:"
        Me.LBL_IGV_Angle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_IGV_Angle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_IGV_Angle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_IGV_Angle.Location = New System.Drawing.Point(7, 66)
        Me.LBL_IGV_Angle.Name = "LBL_IGV_Angle"
        Me.LBL_IGV_Angle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_IGV_Angle.Size = New System.Drawing.Size(62, 21)
        Me.LBL_IGV_Angle.TabIndex = 2
        Me.LBL_IGV_Angle.Text = "IGV Angle:"
        Me.PNL_FluidProps.Controls.Add(Me.CMB_DataBase)
        Me.PNL_FluidProps.Controls.Add(Me.LBL_DataBaseHdr)
        Me.PNL_FluidProps.Controls.Add(Me.TXT_Name)
        Me.PNL_FluidProps.Controls.Add(Me.LBL_Name)
        Me.PNL_FluidProps.Controls.Add(Me.FRM_Independent)
        Me.PNL_FluidProps.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_FluidProps.Location = New System.Drawing.Point(0, 201)
        Me.PNL_FluidProps.Name = "PNL_FluidProps"
        Me.PNL_FluidProps.Size = New System.Drawing.Size(794, 135)
        Me.PNL_FluidProps.TabIndex = 2
        Me.CMB_DataBase.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DataBase.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DataBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DataBase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DataBase.Location = New System.Drawing.Point(409, 9)
        Me.CMB_DataBase.Name = "CMB_DataBase"
        Me.CMB_DataBase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DataBase.Size = New System.Drawing.Size(210, 21)
        Me.CMB_DataBase.Sorted = True
        Me.CMB_DataBase.TabIndex = 39
        Me.LBL_DataBaseHdr.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DataBaseHdr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DataBaseHdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DataBaseHdr.Location = New System.Drawing.Point(357, 12)
        Me.LBL_DataBaseHdr.Name = "LBL_DataBaseHdr"
        Me.LBL_DataBaseHdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DataBaseHdr.Size = New System.Drawing.Size(42, 18)
        Me.LBL_DataBaseHdr.TabIndex = 38
        Me.LBL_DataBaseHdr.Text = "Library:"
        Me.PNL_SolidProps.Controls.Add(Me.FRM_SolidConstants)
        Me.PNL_SolidProps.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_SolidProps.Location = New System.Drawing.Point(0, 51)
        Me.PNL_SolidProps.Name = "PNL_SolidProps"
        Me.PNL_SolidProps.Size = New System.Drawing.Size(794, 150)
        Me.PNL_SolidProps.TabIndex = 1
        Me.PNL_PumpConfigType.Controls.Add(Me.FRM_ConfigurationMethod)
        Me.PNL_PumpConfigType.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_PumpConfigType.Location = New System.Drawing.Point(0, 0)
        Me.PNL_PumpConfigType.Name = "PNL_PumpConfigType"
        Me.PNL_PumpConfigType.Size = New System.Drawing.Size(794, 51)
        Me.PNL_PumpConfigType.TabIndex = 0
        Me.PNL_CurveData.Controls.Add(Me.TAB_Data)
        Me.PNL_CurveData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_CurveData.Location = New System.Drawing.Point(0, 336)
        Me.PNL_CurveData.Name = "PNL_CurveData"
        Me.PNL_CurveData.Padding = New System.Windows.Forms.Padding(10, 0, 5, 0)
        Me.PNL_CurveData.Size = New System.Drawing.Size(794, 365)
        Me.PNL_CurveData.TabIndex = 135
        Me.PNL_OKCancelHelp.Controls.Add(Me.BTN_OK)
        Me.PNL_OKCancelHelp.Controls.Add(Me.BTN_Cancel)
        Me.PNL_OKCancelHelp.Controls.Add(Me.BTN_Help)
        Me.PNL_OKCancelHelp.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_OKCancelHelp.Location = New System.Drawing.Point(0, 701)
        Me.PNL_OKCancelHelp.Name = "PNL_OKCancelHelp"
        Me.PNL_OKCancelHelp.Size = New System.Drawing.Size(979, 37)
        Me.PNL_OKCancelHelp.TabIndex = 4
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem1.Text = "&Paste"
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem2.Text = "Clear All Data"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem3.Text = "Import From File..."
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(164, 22)
        Me.ToolStripMenuItem4.Text = "C&opy to Clipboard"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(979, 738)
        Me.ControlBox = False
        Me.Controls.Add(Me.PNL_CurveData)
        Me.Controls.Add(Me.PNL_FluidProps)
        Me.Controls.Add(Me.PNL_SolidProps)
        Me.Controls.Add(Me.PNL_PumpConfigType)
        Me.Controls.Add(Me.PNL_PumpConfigs)
        Me.Controls.Add(Me.PNL_OKCancelHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CurveFit_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pump Configuration"
        Me.FRM_Independent.ResumeLayout(False)
        Me.FRM_Independent.PerformLayout()
        Me.FRM_ConfigurationMethod.ResumeLayout(False)
        CType(Me.TAB_Data, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Data, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.TAB_PumpData, System.Windows.Forms.Control).ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Equation.ResumeLayout(False)
        Me.PNL_Equation.PerformLayout()
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_RefDensity.ResumeLayout(False)
        Me.FRM_ReferenceDensity.ResumeLayout(False)
        Me.FRM_ReferenceDensity.PerformLayout()
        Me.PNL_CompressionRatioReference.ResumeLayout(False)
        Me.PNL_CompressionRatioReference.PerformLayout()
        Me.PNL_RawDataTop.ResumeLayout(False)
        Me.PNL_RawDataTop.PerformLayout()
        Me.PNL_CurveFit.ResumeLayout(False)
        CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_CurveFitTo.ResumeLayout(False)
        CType(Me.TAB_ConfigData, System.Windows.Forms.Control).ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_AOR.ResumeLayout(False)
        Me.FRM_AOR.PerformLayout()
        Me.FRM_POR.ResumeLayout(False)
        Me.FRM_POR.PerformLayout()
        Me.FRM_ParticleSize.ResumeLayout(False)
        Me.FRM_ParticleSize.PerformLayout()
        Me.FRM_MeshData.ResumeLayout(False)
        Me.FRM_MeshData.PerformLayout()
        CType(Me.GRD_MeshData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_MExponent.ResumeLayout(False)
        Me.FRM_MExponent.PerformLayout()
        Me.FRM_TermVelParam.ResumeLayout(False)
        Me.FRM_TermVelParam.PerformLayout()
        Me.FRM_BEP.ResumeLayout(False)
        Me.FRM_BEP.PerformLayout()
        Me.FRM_Runout.ResumeLayout(False)
        Me.FRM_Runout.PerformLayout()
        Me.FRM_NPSH.ResumeLayout(False)
        Me.FRM_NPSH.PerformLayout()
        CType(Me.TAB_EnthalpyData, System.Windows.Forms.Control).ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRM_Enthalpy.ResumeLayout(False)
        Me.FRM_Enthalpy.PerformLayout()
        CType(Me.GRD_PressEnthalpy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_PipeDensity.ResumeLayout(False)
        Me.FRM_PipeDensity.PerformLayout()
        Me.FRM_DensityPressures.ResumeLayout(False)
        CType(Me.GRD_PressDensity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_PoissonRatio.ResumeLayout(False)
        Me.FRM_PoissonRatio.PerformLayout()
        Me.FRM_Constants.ResumeLayout(False)
        CType(Me.GRD_FluidConstants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Graph_0, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_0_Controls.ResumeLayout(False)
        Me.PNL_Graph_0_Controls.PerformLayout()
        CType(Me.TAB_Graph_1, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_1_Controls.ResumeLayout(False)
        Me.PNL_Graph_1_Controls.PerformLayout()
        CType(Me.TAB_Graph_2, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_2_Controls.ResumeLayout(False)
        Me.PNL_Graph_2_Controls.PerformLayout()
        CType(Me.TAB_Graph_3, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_3_Controls.ResumeLayout(False)
        Me.PNL_Graph_3_Controls.PerformLayout()
        CType(Me.TAB_Graph_4, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_4_Controls.ResumeLayout(False)
        Me.PNL_Graph_4_Controls.PerformLayout()
        CType(Me.TAB_Graph_5, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_5_Controls.ResumeLayout(False)
        Me.PNL_Graph_5_Controls.PerformLayout()
        CType(Me.TAB_Graph_6, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_6_Controls.ResumeLayout(False)
        Me.PNL_Graph_6_Controls.PerformLayout()
        CType(Me.TAB_Graph_7, System.Windows.Forms.Control).ResumeLayout(False)
        CType(Me.GRA_Curve_7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Graph_7_Controls.ResumeLayout(False)
        Me.PNL_Graph_7_Controls.PerformLayout()
        Me.FRM_Optional.ResumeLayout(False)
        Me.FRM_Optional.PerformLayout()
        Me.FRM_SolidConstants.ResumeLayout(False)
        Me.FRM_SolidConstants.PerformLayout()
        Me.PNL_PumpConfigs.ResumeLayout(False)
        Me.FRM_CompressorMap_Configs.ResumeLayout(False)
        Me.FRM_CompressorMap_Configs.PerformLayout()
        Me.PNL_FluidProps.ResumeLayout(False)
        Me.PNL_FluidProps.PerformLayout()
        Me.PNL_SolidProps.ResumeLayout(False)
        Me.PNL_PumpConfigType.ResumeLayout(False)
        Me.PNL_CurveData.ResumeLayout(False)
        Me.PNL_OKCancelHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
	
End Class
