Partial Class Pipe_Form
	Inherits System.Windows.Forms.Form
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart4()

		OPT_RefPressure_Pressure.Location = New System.Drawing.Point(105, 14)

		OPT_RefPressure_Pressure.Name = "OPT_RefPressure_Pressure"

		OPT_RefPressure_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_RefPressure_Pressure.Size = New System.Drawing.Size(73, 18)

		OPT_RefPressure_Pressure.TabIndex = 1

		OPT_RefPressure_Pressure.TabStop = True

		OPT_RefPressure_Pressure.Tag = "1"

		OPT_RefPressure_Pressure.Text = "Pressu&re"

		OPT_RefPressure_Pressure.UseVisualStyleBackColor = False

		OPT_RefPressure_Head.BackColor = System.Drawing.SystemColors.Control

		OPT_RefPressure_Head.Cursor = System.Windows.Forms.Cursors.Default

		OPT_RefPressure_Head.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_RefPressure_Head.Location = New System.Drawing.Point(14, 14)

		OPT_RefPressure_Head.Name = "OPT_RefPressure_Head"

		OPT_RefPressure_Head.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_RefPressure_Head.Size = New System.Drawing.Size(82, 18)

		OPT_RefPressure_Head.TabIndex = 0

		OPT_RefPressure_Head.TabStop = True

		OPT_RefPressure_Head.Tag = "0"

		OPT_RefPressure_Head.Text = "Hea&d (HGL)"

		OPT_RefPressure_Head.UseVisualStyleBackColor = False

		CMB_RefPressureUnits.BackColor = System.Drawing.SystemColors.Window

		CMB_RefPressureUnits.Cursor = System.Windows.Forms.Cursors.Default

		CMB_RefPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

		CMB_RefPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_RefPressureUnits.Location = New System.Drawing.Point(68, 35)

		CMB_RefPressureUnits.Name = "CMB_RefPressureUnits"

		CMB_RefPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_RefPressureUnits.Size = New System.Drawing.Size(101, 21)

		CMB_RefPressureUnits.TabIndex = 4


		TXT_RefPressure.AcceptsReturn = True

		TXT_RefPressure.BackColor = System.Drawing.SystemColors.Window

		TXT_RefPressure.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_RefPressure.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_RefPressure.Location = New System.Drawing.Point(10, 35)

		TXT_RefPressure.MaxLength = 0

		TXT_RefPressure.Name = "TXT_RefPressure"

		TXT_RefPressure.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_RefPressure.Size = New System.Drawing.Size(51, 20)

		TXT_RefPressure.TabIndex = 3


		FRM_TemperatureOverride.AFTChecked = True

		FRM_TemperatureOverride.AFTLineColor = System.Drawing.Color.LightGray

		FRM_TemperatureOverride.AFTText = "Use Temperature Override for Zero Flow"

		FRM_TemperatureOverride.Controls.Add(BTN_TemperatureOverrideHelp)

		FRM_TemperatureOverride.Controls.Add(CMB_TemperatureOverrideUnits)

		FRM_TemperatureOverride.Controls.Add(TXT_TemperatureOverrideValue)

		FRM_TemperatureOverride.Location = New System.Drawing.Point(601, 354)

		FRM_TemperatureOverride.Name = "FRM_TemperatureOverride"

		FRM_TemperatureOverride.Size = New System.Drawing.Size(231, 57)

		FRM_TemperatureOverride.TabIndex = 15

		FRM_TemperatureOverride.Visible = False


		BTN_TemperatureOverrideHelp.BackColor = System.Drawing.SystemColors.Control

		BTN_TemperatureOverrideHelp.Cursor = System.Windows.Forms.Cursors.Default

		BTN_TemperatureOverrideHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

		BTN_TemperatureOverrideHelp.ForeColor = System.Drawing.SystemColors.ControlText

		BTN_TemperatureOverrideHelp.ImageAlign = System.Drawing.ContentAlignment.BottomCenter

		BTN_TemperatureOverrideHelp.Location = New System.Drawing.Point(201, 27)

		BTN_TemperatureOverrideHelp.Name = "BTN_TemperatureOverrideHelp"

		BTN_TemperatureOverrideHelp.RightToLeft = System.Windows.Forms.RightToLeft.No

		BTN_TemperatureOverrideHelp.Size = New System.Drawing.Size(20, 20)

		BTN_TemperatureOverrideHelp.TabIndex = 16

		BTN_TemperatureOverrideHelp.Text = "?"

		BTN_TemperatureOverrideHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter

		BTN_TemperatureOverrideHelp.UseVisualStyleBackColor = False


		CMB_TemperatureOverrideUnits.BackColor = System.Drawing.SystemColors.Window

		CMB_TemperatureOverrideUnits.Cursor = System.Windows.Forms.Cursors.Default

		CMB_TemperatureOverrideUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

		CMB_TemperatureOverrideUnits.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_TemperatureOverrideUnits.Location = New System.Drawing.Point(94, 27)

		CMB_TemperatureOverrideUnits.Name = "CMB_TemperatureOverrideUnits"

		CMB_TemperatureOverrideUnits.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_TemperatureOverrideUnits.Size = New System.Drawing.Size(89, 21)

		CMB_TemperatureOverrideUnits.TabIndex = 3


		TXT_TemperatureOverrideValue.BackColor = System.Drawing.SystemColors.Window

		TXT_TemperatureOverrideValue.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_TemperatureOverrideValue.Location = New System.Drawing.Point(16, 27)

		TXT_TemperatureOverrideValue.Name = "TXT_TemperatureOverrideValue"

		TXT_TemperatureOverrideValue.Size = New System.Drawing.Size(74, 20)

		TXT_TemperatureOverrideValue.TabIndex = 2


		CHK_PartiallyFull.BackColor = System.Drawing.SystemColors.Control

		CHK_PartiallyFull.Cursor = System.Windows.Forms.Cursors.Default

		CHK_PartiallyFull.ForeColor = System.Drawing.SystemColors.ControlText

		CHK_PartiallyFull.Location = New System.Drawing.Point(308, 87)

		CHK_PartiallyFull.Name = "CHK_PartiallyFull"

		CHK_PartiallyFull.RightToLeft = System.Windows.Forms.RightToLeft.No

		CHK_PartiallyFull.Size = New System.Drawing.Size(209, 18)

		CHK_PartiallyFull.TabIndex = 6

		CHK_PartiallyFull.Text = "Pipe Can Be Partially Full Along Length"

		CHK_PartiallyFull.UseVisualStyleBackColor = False


		FRM_PartiallyFull.BackColor = System.Drawing.SystemColors.Control

		FRM_PartiallyFull.Controls.Add(TXT_PartiallyFull)

		FRM_PartiallyFull.Controls.Add(LBL_PartiallyFullExplanation)

		FRM_PartiallyFull.Controls.Add(LBL_PartiallyFull)

		FRM_PartiallyFull.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_PartiallyFull.Location = New System.Drawing.Point(308, 88)

		FRM_PartiallyFull.Name = "FRM_PartiallyFull"

		FRM_PartiallyFull.Padding = New System.Windows.Forms.Padding(0)

		FRM_PartiallyFull.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_PartiallyFull.Size = New System.Drawing.Size(290, 50)

		FRM_PartiallyFull.TabIndex = 5

		FRM_PartiallyFull.TabStop = False


		TXT_PartiallyFull.AcceptsReturn = True

		TXT_PartiallyFull.BackColor = System.Drawing.SystemColors.Window

		TXT_PartiallyFull.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_PartiallyFull.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_PartiallyFull.Location = New System.Drawing.Point(120, 19)

		TXT_PartiallyFull.MaxLength = 0

		TXT_PartiallyFull.Name = "TXT_PartiallyFull"

		TXT_PartiallyFull.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_PartiallyFull.Size = New System.Drawing.Size(45, 20)

		TXT_PartiallyFull.TabIndex = 1

		TXT_PartiallyFull.Enabled = False


		LBL_PartiallyFullExplanation.BackColor = System.Drawing.Color.Transparent

		LBL_PartiallyFullExplanation.Cursor = System.Windows.Forms.Cursors.Default

		LBL_PartiallyFullExplanation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))

		LBL_PartiallyFullExplanation.Location = New System.Drawing.Point(174, 16)

		LBL_PartiallyFullExplanation.Name = "LBL_PartiallyFullExplanation"

		LBL_PartiallyFullExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_PartiallyFullExplanation.Size = New System.Drawing.Size(112, 29)

		LBL_PartiallyFullExplanation.TabIndex = 2

		LBL_PartiallyFullExplanation.Text = "Note: This only works with certain junctions."

		LBL_PartiallyFullExplanation.Enabled = False


		LBL_PartiallyFull.BackColor = System.Drawing.Color.Transparent

		LBL_PartiallyFull.Cursor = System.Windows.Forms.Cursors.Default

		LBL_PartiallyFull.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_PartiallyFull.Location = New System.Drawing.Point(12, 21)

		LBL_PartiallyFull.Name = "LBL_PartiallyFull"

		LBL_PartiallyFull.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_PartiallyFull.Size = New System.Drawing.Size(104, 14)

		LBL_PartiallyFull.TabIndex = 0

		LBL_PartiallyFull.Text = "Percent Full Initially:"

		LBL_PartiallyFull.Enabled = False


		CHK_UsePipeElev.BackColor = System.Drawing.SystemColors.Control

		CHK_UsePipeElev.Cursor = System.Windows.Forms.Cursors.Default

		CHK_UsePipeElev.ForeColor = System.Drawing.SystemColors.ControlText

		CHK_UsePipeElev.Location = New System.Drawing.Point(18, 143)

		CHK_UsePipeElev.Name = "CHK_UsePipeElev"

		CHK_UsePipeElev.RightToLeft = System.Windows.Forms.RightToLeft.No

		CHK_UsePipeElev.Size = New System.Drawing.Size(182, 18)

		CHK_UsePipeElev.TabIndex = 8

		CHK_UsePipeElev.Text = "U&se Intermediate Pipe Elevations"

		CHK_UsePipeElev.UseVisualStyleBackColor = False

		
		FRM_PipeElev.BackColor = System.Drawing.SystemColors.Control

		FRM_PipeElev.Controls.Add(BTN_EditElevGrid)

		FRM_PipeElev.Controls.Add(OPT_LengthAlongPipe)

		FRM_PipeElev.Controls.Add(OPT_PointToPoint)

		FRM_PipeElev.Controls.Add(BTN_ShowElevGraph)

		FRM_PipeElev.Controls.Add(CMB_ElevationUnits)

		FRM_PipeElev.Controls.Add(CMB_NumIntermediateElevations)

		FRM_PipeElev.Controls.Add(GRD_PipeElev)

		FRM_PipeElev.Controls.Add(LBL_ElevationUnits)

		FRM_PipeElev.Controls.Add(LBL_NumIntermediateElevations)

		FRM_PipeElev.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_PipeElev.Location = New System.Drawing.Point(11, 144)

		FRM_PipeElev.Name = "FRM_PipeElev"

		FRM_PipeElev.Padding = New System.Windows.Forms.Padding(0)

		FRM_PipeElev.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_PipeElev.Size = New System.Drawing.Size(290, 240)

		FRM_PipeElev.TabIndex = 7

		FRM_PipeElev.TabStop = False


		BTN_EditElevGrid.ContextMenuStrip = mEditGrid

		BTN_EditElevGrid.Image = My.Resources.aft16_Table_Draw

		BTN_EditElevGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft

		BTN_EditElevGrid.Location = New System.Drawing.Point(17, 208)

		BTN_EditElevGrid.Name = "BTN_EditElevGrid"

		BTN_EditElevGrid.Size = New System.Drawing.Size(99, 23)

		BTN_EditElevGrid.SplitMenu = Nothing

		BTN_EditElevGrid.SplitMenuStrip = mEditGrid

		BTN_EditElevGrid.TabIndex = 194

		BTN_EditElevGrid.Text = "          Edit Table"

		BTN_EditElevGrid.UseVisualStyleBackColor = True


		mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)

		mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mPaste, mClear, mImport, mCopy, ToolStripSeparator1, mChangeMaxDataPoints})

		mEditGrid.Name = "ContextMenuStrip1"

		mEditGrid.Size = New System.Drawing.Size(291, 120)


		mPaste.Name = "mPaste"

		mPaste.Size = New System.Drawing.Size(290, 22)

		mPaste.Text = "&Paste"


		mClear.Name = "mClear"

		mClear.Size = New System.Drawing.Size(290, 22)

		mClear.Text = "Clear All Data"


		mImport.Name = "mImport"

		mImport.Size = New System.Drawing.Size(290, 22)

		mImport.Text = "Import From File..."


		mCopy.Name = "mCopy"

		mCopy.Size = New System.Drawing.Size(290, 22)

		mCopy.Text = "C&opy to Clipboard"


		ToolStripSeparator1.Name = "ToolStripSeparator1"

		ToolStripSeparator1.Size = New System.Drawing.Size(287, 6)


		mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"

		mChangeMaxDataPoints.Size = New System.Drawing.Size(290, 22)

		mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."


		OPT_LengthAlongPipe.AutoSize = True

		OPT_LengthAlongPipe.Location = New System.Drawing.Point(126, 81)

		OPT_LengthAlongPipe.Name = "OPT_LengthAlongPipe"

		OPT_LengthAlongPipe.Size = New System.Drawing.Size(112, 17)

		OPT_LengthAlongPipe.TabIndex = 5

		OPT_LengthAlongPipe.TabStop = True

		OPT_LengthAlongPipe.Text = "Length Along Pipe"

		OPT_LengthAlongPipe.UseVisualStyleBackColor = True


		OPT_PointToPoint.AutoSize = True

		OPT_PointToPoint.Location = New System.Drawing.Point(21, 81)

		OPT_PointToPoint.Name = "OPT_PointToPoint"

		OPT_PointToPoint.Size = New System.Drawing.Size(88, 17)

		OPT_PointToPoint.TabIndex = 4

		OPT_PointToPoint.TabStop = True

		OPT_PointToPoint.Text = "Point to Point"

		OPT_PointToPoint.UseVisualStyleBackColor = True


		BTN_ShowElevGraph.BackColor = System.Drawing.SystemColors.Control

		BTN_ShowElevGraph.Cursor = System.Windows.Forms.Cursors.Default

		BTN_ShowElevGraph.ForeColor = System.Drawing.SystemColors.ControlText

		BTN_ShowElevGraph.Location = New System.Drawing.Point(122, 208)

		BTN_ShowElevGraph.Name = "BTN_ShowElevGraph"

		BTN_ShowElevGraph.RightToLeft = System.Windows.Forms.RightToLeft.No

		BTN_ShowElevGraph.Size = New System.Drawing.Size(94, 23)

		BTN_ShowElevGraph.TabIndex = 7

		BTN_ShowElevGraph.Text = "Sho&w Graph..."

		BTN_ShowElevGraph.UseVisualStyleBackColor = False


		CMB_ElevationUnits.BackColor = System.Drawing.SystemColors.Window

		CMB_ElevationUnits.Cursor = System.Windows.Forms.Cursors.Default

		CMB_ElevationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

		CMB_ElevationUnits.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_ElevationUnits.Location = New System.Drawing.Point(102, 28)

		CMB_ElevationUnits.Name = "CMB_ElevationUnits"

		CMB_ElevationUnits.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_ElevationUnits.Size = New System.Drawing.Size(89, 21)

		CMB_ElevationUnits.TabIndex = 1


		CMB_NumIntermediateElevations.BackColor = System.Drawing.SystemColors.Window

		CMB_NumIntermediateElevations.Cursor = System.Windows.Forms.Cursors.Default

		CMB_NumIntermediateElevations.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_NumIntermediateElevations.Location = New System.Drawing.Point(194, 52)

		CMB_NumIntermediateElevations.Name = "CMB_NumIntermediateElevations"

		CMB_NumIntermediateElevations.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_NumIntermediateElevations.Size = New System.Drawing.Size(74, 21)

		CMB_NumIntermediateElevations.TabIndex = 3

		GRD_PipeElev.ColumnInfo = "10,1,0,0,0,100,Columns:"

		GRD_PipeElev.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw

		GRD_PipeElev.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse

		GRD_PipeElev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

		GRD_PipeElev.GridColorFixed = System.Drawing.SystemColors.ControlDark

		GRD_PipeElev.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never

		GRD_PipeElev.Location = New System.Drawing.Point(17, 107)

		GRD_PipeElev.Name = "GRD_PipeElev"

		GRD_PipeElev.NodeClosedPicture = Nothing

		GRD_PipeElev.NodeOpenPicture = Nothing

		GRD_PipeElev.OutlineCol = -1

		GRD_PipeElev.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None

		GRD_PipeElev.Size = New System.Drawing.Size(257, 97)

		GRD_PipeElev.TabIndex = 8

		GRD_PipeElev.TreeColor = System.Drawing.Color.DarkGray


		LBL_ElevationUnits.BackColor = System.Drawing.SystemColors.Control

		LBL_ElevationUnits.Cursor = System.Windows.Forms.Cursors.Default

		LBL_ElevationUnits.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_ElevationUnits.Location = New System.Drawing.Point(17, 33)

		LBL_ElevationUnits.Name = "LBL_ElevationUnits"

		LBL_ElevationUnits.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_ElevationUnits.Size = New System.Drawing.Size(94, 14)

		LBL_ElevationUnits.TabIndex = 0

		LBL_ElevationUnits.Text = "Elevation Units:"


		LBL_NumIntermediateElevations.BackColor = System.Drawing.SystemColors.Control

		LBL_NumIntermediateElevations.Cursor = System.Windows.Forms.Cursors.Default

		LBL_NumIntermediateElevations.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_NumIntermediateElevations.Location = New System.Drawing.Point(17, 57)

		LBL_NumIntermediateElevations.Name = "LBL_NumIntermediateElevations"

		LBL_NumIntermediateElevations.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_NumIntermediateElevations.Size = New System.Drawing.Size(175, 14)

		LBL_NumIntermediateElevations.TabIndex = 2

		LBL_NumIntermediateElevations.Text = "Number of Intermediate Elevations:"


		FRM_ParallelPipes.BackColor = System.Drawing.SystemColors.Control

		FRM_ParallelPipes.Controls.Add(TXT_ParallelPipes)

		FRM_ParallelPipes.Controls.Add(LBL_ParallelPipes)

		FRM_ParallelPipes.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_ParallelPipes.Location = New System.Drawing.Point(14, 88)

		FRM_ParallelPipes.Name = "FRM_ParallelPipes"

		FRM_ParallelPipes.Padding = New System.Windows.Forms.Padding(0)

		FRM_ParallelPipes.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_ParallelPipes.Size = New System.Drawing.Size(290, 47)

		FRM_ParallelPipes.TabIndex = 1

		FRM_ParallelPipes.TabStop = False

		FRM_ParallelPipes.Text = "Parallel Pipes"


		TXT_ParallelPipes.AcceptsReturn = True

		TXT_ParallelPipes.BackColor = System.Drawing.SystemColors.Window

		TXT_ParallelPipes.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_ParallelPipes.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_ParallelPipes.Location = New System.Drawing.Point(64, 19)

		TXT_ParallelPipes.MaxLength = 0

		TXT_ParallelPipes.Name = "TXT_ParallelPipes"

		TXT_ParallelPipes.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_ParallelPipes.Size = New System.Drawing.Size(50, 20)

		TXT_ParallelPipes.TabIndex = 1


		LBL_ParallelPipes.BackColor = System.Drawing.SystemColors.Control

		LBL_ParallelPipes.Cursor = System.Windows.Forms.Cursors.Default

		LBL_ParallelPipes.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_ParallelPipes.Location = New System.Drawing.Point(12, 21)

		LBL_ParallelPipes.Name = "LBL_ParallelPipes"

		LBL_ParallelPipes.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_ParallelPipes.Size = New System.Drawing.Size(53, 14)

		LBL_ParallelPipes.TabIndex = 0

		LBL_ParallelPipes.Text = "&Number:"


		FRM_SizeColor.BackColor = System.Drawing.SystemColors.Control

		FRM_SizeColor.Controls.Add(FRM_PipeLineSize)

		FRM_SizeColor.Controls.Add(OPT_SizeDefaults_Customize)

		FRM_SizeColor.Controls.Add(OPT_SizeDefaults_Workspace)

		FRM_SizeColor.Controls.Add(FRM_Color)

		FRM_SizeColor.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_SizeColor.Location = New System.Drawing.Point(308, 144)

		FRM_SizeColor.Name = "FRM_SizeColor"

		FRM_SizeColor.Padding = New System.Windows.Forms.Padding(0)

		FRM_SizeColor.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_SizeColor.Size = New System.Drawing.Size(274, 240)

		FRM_SizeColor.TabIndex = 2

		FRM_SizeColor.TabStop = False

		FRM_SizeColor.Text = "Pipe Line Size and Color"

		FRM_SizeColor.Visible = False


		FRM_PipeLineSize.BackColor = System.Drawing.SystemColors.Control

		FRM_PipeLineSize.Controls.Add(Lin_Sample)

		FRM_PipeLineSize.Controls.Add(CMB_PipeThickness)

		FRM_PipeLineSize.Controls.Add(LBL_Sample)

		FRM_PipeLineSize.Controls.Add(LBL_PipeThickness)

		FRM_PipeLineSize.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_PipeLineSize.Location = New System.Drawing.Point(12, 60)

		FRM_PipeLineSize.Name = "FRM_PipeLineSize"

		FRM_PipeLineSize.Padding = New System.Windows.Forms.Padding(0)

		FRM_PipeLineSize.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_PipeLineSize.Size = New System.Drawing.Size(251, 52)

		FRM_PipeLineSize.TabIndex = 2

		FRM_PipeLineSize.TabStop = False


		Lin_Sample.BackColor = System.Drawing.Color.Black

		Lin_Sample.Location = New System.Drawing.Point(89, 37)

		Lin_Sample.Name = "Lin_Sample"

		Lin_Sample.Size = New System.Drawing.Size(149, 1)

		Lin_Sample.TabIndex = 3


		CMB_PipeThickness.BackColor = System.Drawing.SystemColors.Window

		CMB_PipeThickness.Cursor = System.Windows.Forms.Cursors.Default

		CMB_PipeThickness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

		CMB_PipeThickness.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_PipeThickness.Location = New System.Drawing.Point(190, 11)

		CMB_PipeThickness.Name = "CMB_PipeThickness"

		CMB_PipeThickness.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_PipeThickness.Size = New System.Drawing.Size(49, 21)

		CMB_PipeThickness.TabIndex = 1


		LBL_Sample.BackColor = System.Drawing.SystemColors.Control

		LBL_Sample.Cursor = System.Windows.Forms.Cursors.Default

		LBL_Sample.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_Sample.Location = New System.Drawing.Point(33, 32)

		LBL_Sample.Name = "LBL_Sample"

		LBL_Sample.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_Sample.Size = New System.Drawing.Size(57, 14)

		LBL_Sample.TabIndex = 2

		LBL_Sample.Text = "Sample:"


		LBL_PipeThickness.BackColor = System.Drawing.SystemColors.Control

		LBL_PipeThickness.Cursor = System.Windows.Forms.Cursors.Default

		LBL_PipeThickness.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_PipeThickness.Location = New System.Drawing.Point(11, 14)

		LBL_PipeThickness.Name = "LBL_PipeThickness"

		LBL_PipeThickness.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_PipeThickness.Size = New System.Drawing.Size(164, 14)

		LBL_PipeThickness.TabIndex = 0

		LBL_PipeThickness.Text = "Pipe Line Thickness (pi&xels):"


		OPT_SizeDefaults_Customize.BackColor = System.Drawing.SystemColors.Control

		OPT_SizeDefaults_Customize.Cursor = System.Windows.Forms.Cursors.Default

		OPT_SizeDefaults_Customize.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_SizeDefaults_Customize.Location = New System.Drawing.Point(20, 39)

		OPT_SizeDefaults_Customize.Name = "OPT_SizeDefaults_Customize"

		OPT_SizeDefaults_Customize.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_SizeDefaults_Customize.Size = New System.Drawing.Size(144, 19)

		OPT_SizeDefaults_Customize.TabIndex = 1

		OPT_SizeDefaults_Customize.TabStop = True

		OPT_SizeDefaults_Customize.Tag = "1"

		OPT_SizeDefaults_Customize.Text = "Customize Pipe Line Size"

		OPT_SizeDefaults_Customize.UseVisualStyleBackColor = False


		OPT_SizeDefaults_Workspace.BackColor = System.Drawing.SystemColors.Control

		OPT_SizeDefaults_Workspace.Cursor = System.Windows.Forms.Cursors.Default

		OPT_SizeDefaults_Workspace.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_SizeDefaults_Workspace.Location = New System.Drawing.Point(20, 18)

		OPT_SizeDefaults_Workspace.Name = "OPT_SizeDefaults_Workspace"

		OPT_SizeDefaults_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_SizeDefaults_Workspace.Size = New System.Drawing.Size(246, 19)

		OPT_SizeDefaults_Workspace.TabIndex = 0

		OPT_SizeDefaults_Workspace.TabStop = True

		OPT_SizeDefaults_Workspace.Tag = "0"

		OPT_SizeDefaults_Workspace.Text = "Use Workspace Default for Pipe Line Size"

		OPT_SizeDefaults_Workspace.UseVisualStyleBackColor = False


		FRM_Color.BackColor = System.Drawing.SystemColors.Control

		FRM_Color.Controls.Add(FRM_PipeLineColor)

		FRM_Color.Controls.Add(OPT_ColorDefaults_Workspace)

		FRM_Color.Controls.Add(OPT_ColorDefaults_Customize)

		FRM_Color.Cursor = System.Windows.Forms.Cursors.Default

		FRM_Color.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_Color.Location = New System.Drawing.Point(10, 124)

		FRM_Color.Name = "FRM_Color"

		FRM_Color.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_Color.Size = New System.Drawing.Size(257, 98)

		FRM_Color.TabIndex = 3

		
		FRM_PipeLineColor.BackColor = System.Drawing.SystemColors.Control

		FRM_PipeLineColor.Controls.Add(BTN_SetColors)

		FRM_PipeLineColor.Controls.Add(LBL_PipeLineColor)

		FRM_PipeLineColor.Controls.Add(LBL_PipeColor)

		FRM_PipeLineColor.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_PipeLineColor.Location = New System.Drawing.Point(3, 47)

		FRM_PipeLineColor.Name = "FRM_PipeLineColor"

		FRM_PipeLineColor.Padding = New System.Windows.Forms.Padding(0)

		FRM_PipeLineColor.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_PipeLineColor.Size = New System.Drawing.Size(250, 45)

		FRM_PipeLineColor.TabIndex = 2

		FRM_PipeLineColor.TabStop = False


		LBL_PipeLineColor.BackColor = System.Drawing.SystemColors.Control

		LBL_PipeLineColor.Cursor = System.Windows.Forms.Cursors.Default

		LBL_PipeLineColor.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_PipeLineColor.Location = New System.Drawing.Point(11, 19)

		LBL_PipeLineColor.Name = "LBL_PipeLineColor"

		LBL_PipeLineColor.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_PipeLineColor.Size = New System.Drawing.Size(82, 14)

		LBL_PipeLineColor.TabIndex = 0

		LBL_PipeLineColor.Text = "Pipe Line Color:"


		LBL_PipeColor.BackColor = System.Drawing.SystemColors.Window

		LBL_PipeColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

		LBL_PipeColor.Cursor = System.Windows.Forms.Cursors.Default

		LBL_PipeColor.ForeColor = System.Drawing.SystemColors.WindowText

		LBL_PipeColor.Location = New System.Drawing.Point(95, 16)

		LBL_PipeColor.Name = "LBL_PipeColor"

		LBL_PipeColor.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_PipeColor.Size = New System.Drawing.Size(61, 18)

		LBL_PipeColor.TabIndex = 1


		OPT_ColorDefaults_Workspace.BackColor = System.Drawing.SystemColors.Control

		OPT_ColorDefaults_Workspace.Cursor = System.Windows.Forms.Cursors.Default

		OPT_ColorDefaults_Workspace.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_ColorDefaults_Workspace.Location = New System.Drawing.Point(10, 7)

		OPT_ColorDefaults_Workspace.Name = "OPT_ColorDefaults_Workspace"

		OPT_ColorDefaults_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_ColorDefaults_Workspace.Size = New System.Drawing.Size(246, 19)

		OPT_ColorDefaults_Workspace.TabIndex = 0

		OPT_ColorDefaults_Workspace.TabStop = True

		OPT_ColorDefaults_Workspace.Tag = "0"

		OPT_ColorDefaults_Workspace.Text = "Use Workspace Default for Pipe Line Color"

		OPT_ColorDefaults_Workspace.UseVisualStyleBackColor = False


		OPT_ColorDefaults_Customize.BackColor = System.Drawing.SystemColors.Control

		OPT_ColorDefaults_Customize.Cursor = System.Windows.Forms.Cursors.Default

		OPT_ColorDefaults_Customize.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_ColorDefaults_Customize.Location = New System.Drawing.Point(10, 28)

		OPT_ColorDefaults_Customize.Name = "OPT_ColorDefaults_Customize"

		OPT_ColorDefaults_Customize.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_ColorDefaults_Customize.Size = New System.Drawing.Size(155, 19)

		OPT_ColorDefaults_Customize.TabIndex = 1

		OPT_ColorDefaults_Customize.TabStop = True

		OPT_ColorDefaults_Customize.Tag = "1"

		OPT_ColorDefaults_Customize.Text = "Customize Pipe Line Color"

		OPT_ColorDefaults_Customize.UseVisualStyleBackColor = False


		FRM_InitialFlow.BackColor = System.Drawing.SystemColors.Control

		FRM_InitialFlow.Controls.Add(CMB_InitialFlowUnits)

		FRM_InitialFlow.Controls.Add(TXT_InitialFlow)

		FRM_InitialFlow.Controls.Add(CMB_FlowParameterType)

		FRM_InitialFlow.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_InitialFlow.Location = New System.Drawing.Point(14, 14)

		FRM_InitialFlow.Name = "FRM_InitialFlow"

		FRM_InitialFlow.Padding = New System.Windows.Forms.Padding(0)

		FRM_InitialFlow.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_InitialFlow.Size = New System.Drawing.Size(290, 72)

		FRM_InitialFlow.TabIndex = 0

		FRM_InitialFlow.TabStop = False

		FRM_InitialFlow.Text = "&Initial Flow Guess"


		CMB_InitialFlowUnits.BackColor = System.Drawing.SystemColors.Window

		CMB_InitialFlowUnits.Cursor = System.Windows.Forms.Cursors.Default

		CMB_InitialFlowUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

		CMB_InitialFlowUnits.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_InitialFlowUnits.Location = New System.Drawing.Point(91, 45)

		CMB_InitialFlowUnits.Name = "CMB_InitialFlowUnits"

		CMB_InitialFlowUnits.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_InitialFlowUnits.Size = New System.Drawing.Size(97, 21)

		CMB_InitialFlowUnits.TabIndex = 2


		TXT_InitialFlow.AcceptsReturn = True

		TXT_InitialFlow.BackColor = System.Drawing.SystemColors.Window

		TXT_InitialFlow.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_InitialFlow.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_InitialFlow.Location = New System.Drawing.Point(16, 45)

		TXT_InitialFlow.MaxLength = 0

		TXT_InitialFlow.Name = "TXT_InitialFlow"

		TXT_InitialFlow.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_InitialFlow.Size = New System.Drawing.Size(67, 20)

		TXT_InitialFlow.TabIndex = 1


		CMB_FlowParameterType.BackColor = System.Drawing.SystemColors.Window

		CMB_FlowParameterType.Cursor = System.Windows.Forms.Cursors.Default

		CMB_FlowParameterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

		CMB_FlowParameterType.ForeColor = System.Drawing.SystemColors.WindowText

		CMB_FlowParameterType.Location = New System.Drawing.Point(16, 19)

		CMB_FlowParameterType.Name = "CMB_FlowParameterType"

		CMB_FlowParameterType.RightToLeft = System.Windows.Forms.RightToLeft.No

		CMB_FlowParameterType.Size = New System.Drawing.Size(172, 21)

		CMB_FlowParameterType.TabIndex = 0


		FRM_SpecialCondition.BackColor = System.Drawing.SystemColors.Control

		FRM_SpecialCondition.Controls.Add(OPT_SpecialCondition_Closed)

		FRM_SpecialCondition.Controls.Add(OPT_SpecialCondition_None)

		FRM_SpecialCondition.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_SpecialCondition.Location = New System.Drawing.Point(432, 14)

		FRM_SpecialCondition.Name = "FRM_SpecialCondition"

		FRM_SpecialCondition.Padding = New System.Windows.Forms.Padding(0)

		FRM_SpecialCondition.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_SpecialCondition.Size = New System.Drawing.Size(159, 69)

		FRM_SpecialCondition.TabIndex = 9

		FRM_SpecialCondition.TabStop = False

		FRM_SpecialCondition.Text = "Special Condition"


		OPT_SpecialCondition_Closed.BackColor = System.Drawing.SystemColors.Control

		OPT_SpecialCondition_Closed.Cursor = System.Windows.Forms.Cursors.Default

		OPT_SpecialCondition_Closed.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_SpecialCondition_Closed.Location = New System.Drawing.Point(10, 39)

		OPT_SpecialCondition_Closed.Name = "OPT_SpecialCondition_Closed"

		OPT_SpecialCondition_Closed.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_SpecialCondition_Closed.Size = New System.Drawing.Size(79, 19)

		OPT_SpecialCondition_Closed.TabIndex = 1

		OPT_SpecialCondition_Closed.TabStop = True

		OPT_SpecialCondition_Closed.Tag = "1"

		OPT_SpecialCondition_Closed.Text = "&Closed"

		OPT_SpecialCondition_Closed.UseVisualStyleBackColor = False

		
		OPT_SpecialCondition_None.BackColor = System.Drawing.SystemColors.Control

		OPT_SpecialCondition_None.Checked = True

		OPT_SpecialCondition_None.Cursor = System.Windows.Forms.Cursors.Default

		OPT_SpecialCondition_None.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_SpecialCondition_None.Location = New System.Drawing.Point(10, 19)

		OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"

		OPT_SpecialCondition_None.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_SpecialCondition_None.Size = New System.Drawing.Size(71, 19)

		OPT_SpecialCondition_None.TabIndex = 0

		OPT_SpecialCondition_None.TabStop = True

		OPT_SpecialCondition_None.Tag = "0"

		OPT_SpecialCondition_None.Text = "&None"

		OPT_SpecialCondition_None.UseVisualStyleBackColor = False


		FRM_Design.BackColor = System.Drawing.SystemColors.Control

		FRM_Design.Controls.Add(TXT_DesignFactorHeatTransfer)

		FRM_Design.Controls.Add(TXT_DesignFactorPipeLosses)

		FRM_Design.Controls.Add(TXT_DesignFactorPipe)

		FRM_Design.Controls.Add(LBL_DesignFactorHeatTransfer)

		FRM_Design.Controls.Add(LBL_DesignFactorPipeLosses)

		FRM_Design.Controls.Add(LBL_DesignFactorPipe)

		FRM_Design.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_Design.Location = New System.Drawing.Point(223, 14)

		FRM_Design.Name = "FRM_Design"

		FRM_Design.Padding = New System.Windows.Forms.Padding(0)

		FRM_Design.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_Design.Size = New System.Drawing.Size(204, 121)

		FRM_Design.TabIndex = 4

		FRM_Design.TabStop = False

		FRM_Design.Text = "Design Factors"


		TXT_DesignFactorHeatTransfer.AcceptsReturn = True

		TXT_DesignFactorHeatTransfer.BackColor = System.Drawing.SystemColors.Window

		TXT_DesignFactorHeatTransfer.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_DesignFactorHeatTransfer.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_DesignFactorHeatTransfer.Location = New System.Drawing.Point(152, 65)

		TXT_DesignFactorHeatTransfer.MaxLength = 0

		TXT_DesignFactorHeatTransfer.Name = "TXT_DesignFactorHeatTransfer"

		TXT_DesignFactorHeatTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_DesignFactorHeatTransfer.Size = New System.Drawing.Size(33, 20)

		TXT_DesignFactorHeatTransfer.TabIndex = 5

		TXT_DesignFactorHeatTransfer.Text = "1"


		TXT_DesignFactorPipeLosses.AcceptsReturn = True

		TXT_DesignFactorPipeLosses.BackColor = System.Drawing.SystemColors.Window

		TXT_DesignFactorPipeLosses.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_DesignFactorPipeLosses.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_DesignFactorPipeLosses.Location = New System.Drawing.Point(152, 42)

		TXT_DesignFactorPipeLosses.MaxLength = 0

		TXT_DesignFactorPipeLosses.Name = "TXT_DesignFactorPipeLosses"

		TXT_DesignFactorPipeLosses.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_DesignFactorPipeLosses.Size = New System.Drawing.Size(33, 20)

		TXT_DesignFactorPipeLosses.TabIndex = 3

		TXT_DesignFactorPipeLosses.Text = "1"


		TXT_DesignFactorPipe.AcceptsReturn = True

		TXT_DesignFactorPipe.BackColor = System.Drawing.SystemColors.Window

		TXT_DesignFactorPipe.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_DesignFactorPipe.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_DesignFactorPipe.Location = New System.Drawing.Point(152, 19)

		TXT_DesignFactorPipe.MaxLength = 0

		TXT_DesignFactorPipe.Name = "TXT_DesignFactorPipe"

		TXT_DesignFactorPipe.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_DesignFactorPipe.Size = New System.Drawing.Size(33, 20)

		TXT_DesignFactorPipe.TabIndex = 1

		TXT_DesignFactorPipe.Text = "1"

		
		LBL_DesignFactorHeatTransfer.BackColor = System.Drawing.SystemColors.Control

		LBL_DesignFactorHeatTransfer.Cursor = System.Windows.Forms.Cursors.Default

		LBL_DesignFactorHeatTransfer.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_DesignFactorHeatTransfer.Location = New System.Drawing.Point(16, 68)

		LBL_DesignFactorHeatTransfer.Name = "LBL_DesignFactorHeatTransfer"

		LBL_DesignFactorHeatTransfer.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_DesignFactorHeatTransfer.Size = New System.Drawing.Size(114, 14)

		LBL_DesignFactorHeatTransfer.TabIndex = 4

		LBL_DesignFactorHeatTransfer.Text = "P&ipe Heat Transfer:"


		LBL_DesignFactorPipeLosses.BackColor = System.Drawing.SystemColors.Control

		LBL_DesignFactorPipeLosses.Cursor = System.Windows.Forms.Cursors.Default

		LBL_DesignFactorPipeLosses.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_DesignFactorPipeLosses.Location = New System.Drawing.Point(16, 45)

		LBL_DesignFactorPipeLosses.Name = "LBL_DesignFactorPipeLosses"

		LBL_DesignFactorPipeLosses.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_DesignFactorPipeLosses.Size = New System.Drawing.Size(114, 14)

		LBL_DesignFactorPipeLosses.TabIndex = 2

		LBL_DesignFactorPipeLosses.Text = "Pipe Fittings && Losses:"


		LBL_DesignFactorPipe.BackColor = System.Drawing.SystemColors.Control

		LBL_DesignFactorPipe.Cursor = System.Windows.Forms.Cursors.Default

		LBL_DesignFactorPipe.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_DesignFactorPipe.Location = New System.Drawing.Point(16, 21)

		LBL_DesignFactorPipe.Name = "LBL_DesignFactorPipe"

		LBL_DesignFactorPipe.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_DesignFactorPipe.Size = New System.Drawing.Size(114, 14)

		LBL_DesignFactorPipe.TabIndex = 0

		LBL_DesignFactorPipe.Text = "Pipe F&riction:"


		FRM_SpecialLoss.BackColor = System.Drawing.SystemColors.Control

		FRM_SpecialLoss.Controls.Add(Label2)

		FRM_SpecialLoss.Controls.Add(Label1)

		FRM_SpecialLoss.Controls.Add(TXT_AngleUpstream)

		FRM_SpecialLoss.Controls.Add(CHK_UseStaticDownstream)

		FRM_SpecialLoss.Controls.Add(TXT_AngleDownstream)

		FRM_SpecialLoss.Controls.Add(OPT_UpstreamSpecialLoss_None)

		FRM_SpecialLoss.Controls.Add(OPT_UpstreamSpecialLoss_UseStaticPress)

		FRM_SpecialLoss.Controls.Add(OPT_UpstreamSpecialLoss_UseMomentumMix)

		FRM_SpecialLoss.Controls.Add(LBL_AngleUpstream)

		FRM_SpecialLoss.Controls.Add(LBL_AngleDownstream)

		FRM_SpecialLoss.ForeColor = System.Drawing.SystemColors.ControlText

		FRM_SpecialLoss.Location = New System.Drawing.Point(601, 87)

		FRM_SpecialLoss.Name = "FRM_SpecialLoss"

		FRM_SpecialLoss.Padding = New System.Windows.Forms.Padding(0)

		FRM_SpecialLoss.RightToLeft = System.Windows.Forms.RightToLeft.No

		FRM_SpecialLoss.Size = New System.Drawing.Size(161, 261)

		FRM_SpecialLoss.TabIndex = 11

		FRM_SpecialLoss.TabStop = False

		FRM_SpecialLoss.Text = "Special Loss"

		FRM_SpecialLoss.Visible = False


		Label2.BackColor = System.Drawing.SystemColors.Control

		Label2.Cursor = System.Windows.Forms.Cursors.Default

		Label2.Enabled = False

		Label2.ForeColor = System.Drawing.SystemColors.ControlText

		Label2.Location = New System.Drawing.Point(95, 209)

		Label2.Name = "Label2"

		Label2.RightToLeft = System.Windows.Forms.RightToLeft.No

		Label2.Size = New System.Drawing.Size(55, 19)

		Label2.TabIndex = 0

		Label2.Text = "(degrees)"


		Label1.BackColor = System.Drawing.SystemColors.Control

		Label1.Cursor = System.Windows.Forms.Cursors.Default

		Label1.Enabled = False

		Label1.ForeColor = System.Drawing.SystemColors.ControlText

		Label1.Location = New System.Drawing.Point(92, 136)

		Label1.Name = "Label1"

		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No

		Label1.Size = New System.Drawing.Size(55, 19)

		Label1.TabIndex = 6

		Label1.Text = "(degrees)"


		TXT_AngleUpstream.AcceptsReturn = True

		TXT_AngleUpstream.BackColor = System.Drawing.SystemColors.Window

		TXT_AngleUpstream.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_AngleUpstream.Enabled = False

		TXT_AngleUpstream.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_AngleUpstream.Location = New System.Drawing.Point(29, 134)

		TXT_AngleUpstream.MaxLength = 0

		TXT_AngleUpstream.Name = "TXT_AngleUpstream"

		TXT_AngleUpstream.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_AngleUpstream.Size = New System.Drawing.Size(60, 20)

		TXT_AngleUpstream.TabIndex = 5


		CHK_UseStaticDownstream.BackColor = System.Drawing.SystemColors.Control

		CHK_UseStaticDownstream.Cursor = System.Windows.Forms.Cursors.Default

		CHK_UseStaticDownstream.ForeColor = System.Drawing.SystemColors.ControlText

		CHK_UseStaticDownstream.Location = New System.Drawing.Point(10, 158)

		CHK_UseStaticDownstream.Name = "CHK_UseStaticDownstream"

		CHK_UseStaticDownstream.RightToLeft = System.Windows.Forms.RightToLeft.No

		CHK_UseStaticDownstream.Size = New System.Drawing.Size(145, 34)

		CHK_UseStaticDownstream.TabIndex = 7

		CHK_UseStaticDownstream.Text = "Use Static Pressure for Downstream &Boundary"

		CHK_UseStaticDownstream.UseVisualStyleBackColor = False

		
		TXT_AngleDownstream.AcceptsReturn = True

		TXT_AngleDownstream.BackColor = System.Drawing.SystemColors.Window

		TXT_AngleDownstream.Cursor = System.Windows.Forms.Cursors.IBeam

		TXT_AngleDownstream.Enabled = False

		TXT_AngleDownstream.ForeColor = System.Drawing.SystemColors.WindowText

		TXT_AngleDownstream.Location = New System.Drawing.Point(29, 208)

		TXT_AngleDownstream.MaxLength = 0

		TXT_AngleDownstream.Name = "TXT_AngleDownstream"

		TXT_AngleDownstream.RightToLeft = System.Windows.Forms.RightToLeft.No

		TXT_AngleDownstream.Size = New System.Drawing.Size(60, 20)

		TXT_AngleDownstream.TabIndex = 9


		OPT_UpstreamSpecialLoss_None.BackColor = System.Drawing.SystemColors.Control

		OPT_UpstreamSpecialLoss_None.Cursor = System.Windows.Forms.Cursors.Default

		OPT_UpstreamSpecialLoss_None.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_UpstreamSpecialLoss_None.Location = New System.Drawing.Point(10, 16)

		OPT_UpstreamSpecialLoss_None.Name = "OPT_UpstreamSpecialLoss_None"

		OPT_UpstreamSpecialLoss_None.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_UpstreamSpecialLoss_None.Size = New System.Drawing.Size(151, 32)

		OPT_UpstreamSpecialLoss_None.TabIndex = 1

		OPT_UpstreamSpecialLoss_None.TabStop = True

		OPT_UpstreamSpecialLoss_None.Tag = "0"

		OPT_UpstreamSpecialLoss_None.Text = "No Special &Losses Upstream"

		OPT_UpstreamSpecialLoss_None.UseVisualStyleBackColor = False


		OPT_UpstreamSpecialLoss_UseStaticPress.BackColor = System.Drawing.SystemColors.Control

		OPT_UpstreamSpecialLoss_UseStaticPress.Cursor = System.Windows.Forms.Cursors.Default

		OPT_UpstreamSpecialLoss_UseStaticPress.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_UpstreamSpecialLoss_UseStaticPress.Location = New System.Drawing.Point(10, 50)

		OPT_UpstreamSpecialLoss_UseStaticPress.Name = "OPT_UpstreamSpecialLoss_UseStaticPress"

		OPT_UpstreamSpecialLoss_UseStaticPress.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_UpstreamSpecialLoss_UseStaticPress.Size = New System.Drawing.Size(145, 36)

		OPT_UpstreamSpecialLoss_UseStaticPress.TabIndex = 2

		OPT_UpstreamSpecialLoss_UseStaticPress.TabStop = True

		OPT_UpstreamSpecialLoss_UseStaticPress.Tag = "1"

		OPT_UpstreamSpecialLoss_UseStaticPress.Text = "&Use Static Pressure for Upstream Boundary"

		OPT_UpstreamSpecialLoss_UseStaticPress.UseVisualStyleBackColor = False

		
		OPT_UpstreamSpecialLoss_UseMomentumMix.BackColor = System.Drawing.SystemColors.Control

		OPT_UpstreamSpecialLoss_UseMomentumMix.Cursor = System.Windows.Forms.Cursors.Default

		OPT_UpstreamSpecialLoss_UseMomentumMix.ForeColor = System.Drawing.SystemColors.ControlText

		OPT_UpstreamSpecialLoss_UseMomentumMix.Location = New System.Drawing.Point(10, 84)

		OPT_UpstreamSpecialLoss_UseMomentumMix.Name = "OPT_UpstreamSpecialLoss_UseMomentumMix"

		OPT_UpstreamSpecialLoss_UseMomentumMix.RightToLeft = System.Windows.Forms.RightToLeft.No

		OPT_UpstreamSpecialLoss_UseMomentumMix.Size = New System.Drawing.Size(148, 34)

		OPT_UpstreamSpecialLoss_UseMomentumMix.TabIndex = 3

		OPT_UpstreamSpecialLoss_UseMomentumMix.TabStop = True

		OPT_UpstreamSpecialLoss_UseMomentumMix.Tag = "2"

		OPT_UpstreamSpecialLoss_UseMomentumMix.Text = "Use &Momentum Mixing Loss Upstream"

		OPT_UpstreamSpecialLoss_UseMomentumMix.UseVisualStyleBackColor = False


		LBL_AngleUpstream.BackColor = System.Drawing.SystemColors.Control

		LBL_AngleUpstream.Cursor = System.Windows.Forms.Cursors.Default

		LBL_AngleUpstream.Enabled = False

		LBL_AngleUpstream.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_AngleUpstream.Location = New System.Drawing.Point(26, 118)

		LBL_AngleUpstream.Name = "LBL_AngleUpstream"

		LBL_AngleUpstream.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_AngleUpstream.Size = New System.Drawing.Size(132, 19)

		LBL_AngleUpstream.TabIndex = 4

		LBL_AngleUpstream.Text = "Upstream &Angle:"


		LBL_AngleDownstream.BackColor = System.Drawing.SystemColors.Control

		LBL_AngleDownstream.Cursor = System.Windows.Forms.Cursors.Default

		LBL_AngleDownstream.Enabled = False

		LBL_AngleDownstream.ForeColor = System.Drawing.SystemColors.ControlText

		LBL_AngleDownstream.Location = New System.Drawing.Point(26, 191)

		LBL_AngleDownstream.Name = "LBL_AngleDownstream"

		LBL_AngleDownstream.RightToLeft = System.Windows.Forms.RightToLeft.No

		LBL_AngleDownstream.Size = New System.Drawing.Size(116, 29)

		LBL_AngleDownstream.TabIndex = 8

		LBL_AngleDownstream.Text = "&Downstream Angle:"


		TAB_Sizing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control

		TAB_Sizing.Appearance.PageClient.Options.UseBackColor = True

		TAB_Sizing.Controls.Add(_FRM_TabFolder_6)

		TAB_Sizing.Name = "TAB_Sizing"

		TAB_Sizing.PageVisible = False

		TAB_Sizing.Size = New System.Drawing.Size(848, 397)

		TAB_Sizing.TabVisible = False

		TAB_Sizing.Text = "Si&zing"


		_FRM_TabFolder_6.BackColor = System.Drawing.SystemColors.Control

		_FRM_TabFolder_6.Controls.Add(BTN_SelectConstraint_Invert)

		_FRM_TabFolder_6.Controls.Add(BTN_SelectConstraint_All)

		_FRM_TabFolder_6.Controls.Add(BTN_SelectConstraint_None)

		_FRM_TabFolder_6.Controls.Add(LST_CostsInfo)

		_FRM_TabFolder_6.Controls.Add(BTN_SetPipeCost)

		_FRM_TabFolder_6.Controls.Add(FRM_Linking)

		_FRM_TabFolder_6.Controls.Add(BTN_SizingSummary)

		_FRM_TabFolder_6.Controls.Add(BTN_Constraints)

		_FRM_TabFolder_6.Controls.Add(FRM_Sizing)

		_FRM_TabFolder_6.Controls.Add(LST_Constraints)

		_FRM_TabFolder_6.Controls.Add(LST_SizeRanges)

		_FRM_TabFolder_6.Controls.Add(LBL_Constraints)

		_FRM_TabFolder_6.Controls.Add(LBL_CostDBDesc)

		_FRM_TabFolder_6.Controls.Add(LBL_SizeRange)

		_FRM_TabFolder_6.Cursor = System.Windows.Forms.Cursors.Default

		_FRM_TabFolder_6.Dock = System.Windows.Forms.DockStyle.Fill

		_FRM_TabFolder_6.ForeColor = System.Drawing.SystemColors.ControlText

		_FRM_TabFolder_6.Location = New System.Drawing.Point(0, 0)

		_FRM_TabFolder_6.Name = "_FRM_TabFolder_6"

		_FRM_TabFolder_6.RightToLeft = System.Windows.Forms.RightToLeft.No

		_FRM_TabFolder_6.Size = New System.Drawing.Size(848, 398)

		_FRM_TabFolder_6.TabIndex = 0

		_FRM_TabFolder_6.Text = "Frame1"


		BTN_SelectConstraint_Invert.BackColor = System.Drawing.SystemColors.Control

		BTN_SelectConstraint_Invert.Cursor = System.Windows.Forms.Cursors.Default

		BTN_SelectConstraint_Invert.ForeColor = System.Drawing.SystemColors.ControlText

		BTN_SelectConstraint_Invert.Location = New System.Drawing.Point(401, 320)

		BTN_SelectConstraint_Invert.Name = "BTN_SelectConstraint_Invert"

		BTN_SelectConstraint_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No

		BTN_SelectConstraint_Invert.Size = New System.Drawing.Size(48, 21)

		BTN_SelectConstraint_Invert.TabIndex = 11

		BTN_SelectConstraint_Invert.Text = "Invert"

		BTN_SelectConstraint_Invert.UseVisualStyleBackColor = False


		BTN_SelectConstraint_All.BackColor = System.Drawing.SystemColors.Control

		BTN_SelectConstraint_All.Cursor = System.Windows.Forms.Cursors.Default

		BTN_SelectConstraint_All.ForeColor = System.Drawing.SystemColors.ControlText

		BTN_SelectConstraint_All.Location = New System.Drawing.Point(319, 320)

		BTN_SelectConstraint_All.Name = "BTN_SelectConstraint_All"

		BTN_SelectConstraint_All.RightToLeft = System.Windows.Forms.RightToLeft.No

		BTN_SelectConstraint_All.Size = New System.Drawing.Size(41, 21)

		BTN_SelectConstraint_All.TabIndex = 9

		BTN_SelectConstraint_All.Text = "All"

		BTN_SelectConstraint_All.UseVisualStyleBackColor = False


		BTN_SelectConstraint_None.BackColor = System.Drawing.SystemColors.Control

		BTN_SelectConstraint_None.Cursor = System.Windows.Forms.Cursors.Default

		BTN_SelectConstraint_None.ForeColor = System.Drawing.SystemColors.ControlText

		BTN_SelectConstraint_None.Location = New System.Drawing.Point(360, 320)

		BTN_SelectConstraint_None.Name = "BTN_SelectConstraint_None"

		BTN_SelectConstraint_None.RightToLeft = System.Windows.Forms.RightToLeft.No

		BTN_SelectConstraint_None.Size = New System.Drawing.Size(41, 21)

		BTN_SelectConstraint_None.TabIndex = 10

		BTN_SelectConstraint_None.Text = "None"

		BTN_SelectConstraint_None.UseVisualStyleBackColor = False


		LST_CostsInfo.BackColor = System.Drawing.SystemColors.Window

		LST_CostsInfo.Cursor = System.Windows.Forms.Cursors.Default

		LST_CostsInfo.ForeColor = System.Drawing.SystemColors.WindowText

		LST_CostsInfo.Location = New System.Drawing.Point(319, 26)

		LST_CostsInfo.Name = "LST_CostsInfo"

		LST_CostsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No

		LST_CostsInfo.SelectedIndexLast = 0

		LST_CostsInfo.Size = New System.Drawing.Size(439, 95)

		LST_CostsInfo.TabIndex = 3

		
		BTN_SetPipeCost.BackColor = System.Drawing.SystemColors.Control

		BTN_SetPipeCost.Cursor = System.Windows.Forms.Cursors.Default

		BTN_SetPipeCost.ForeColor = System.Drawing.SystemColors.ControlText

		BTN_SetPipeCost.Location = New System.Drawing.Point(319, 130)

		BTN_SetPipeCost.Name = "BTN_SetPipeCost"

		BTN_SetPipeCost.RightToLeft = System.Windows.Forms.RightToLeft.No

		
	End Sub
	
End Class
