Partial Class CheckValveForceBalance_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.FRM_ValveCvData = New System.Windows.Forms.GroupBox()
        Me.BTN_EditCvThetaGrid = New CodeBase.AFTButtonSplit()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCvVsTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBL_FullyClosedDeg = New System.Windows.Forms.Label()
        Me.LBL_FullyOpenDeg = New System.Windows.Forms.Label()
        Me.TXT_FullyOpenAngle = New System.Windows.Forms.TextBox()
        Me.BTN_ShowCVThetaGraph = New System.Windows.Forms.Button()
        Me.TXT_FullyClosedAngle = New System.Windows.Forms.TextBox()
        Me.LBL_FullyClosedAngle = New System.Windows.Forms.Label()
        Me.GRD_CvVsTheta = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_FullyOpenAngle = New System.Windows.Forms.Label()
        Me.PIC_ValveOrientationAngle = New System.Windows.Forms.PictureBox()
        Me.FRM_SwingCheck_Model = New System.Windows.Forms.GroupBox()
        Me.GRP_DisplacedFluidMass = New System.Windows.Forms.GroupBox()
        Me.OPT_FluidMass_None = New System.Windows.Forms.RadioButton()
        Me.CMB_FluidMass_UserUnits = New CodeBase.UnitComboBox()
        Me.TXT_FluidMass_User = New System.Windows.Forms.TextBox()
        Me.OPT_FluidMass_User = New System.Windows.Forms.RadioButton()
        Me.OPT_FluidMass_Calculated = New System.Windows.Forms.RadioButton()
        Me.TXT_DiskInertia = New System.Windows.Forms.TextBox()
        Me.BTN_Help_SubmergedWeight = New System.Windows.Forms.Button()
        Me.BTN_Help_SwingCheckInertia = New System.Windows.Forms.Button()
        Me.CMB_DiskAreaUnits = New CodeBase.UnitComboBox()
        Me.LBL_DiskInertia = New System.Windows.Forms.Label()
        Me.CMB_DiskInertiaUnits = New CodeBase.UnitComboBox()
        Me.CMB_LengthToCGUnits = New CodeBase.UnitComboBox()
        Me.CMB_DiskWeightUnits = New CodeBase.UnitComboBox()
        Me.TXT_DiskArea = New System.Windows.Forms.TextBox()
        Me.LBL_DiskArea = New System.Windows.Forms.Label()
        Me.TXT_DiskWeight = New System.Windows.Forms.TextBox()
        Me.TXT_LengthToCG = New System.Windows.Forms.TextBox()
        Me.LBL_DiskWeight = New System.Windows.Forms.Label()
        Me.LBL_LengthToCG = New System.Windows.Forms.Label()
        Me.PIC_CheckValveDiagram = New System.Windows.Forms.PictureBox()
        Me.FRM_InertiaModel = New System.Windows.Forms.GroupBox()
        Me.OPT_TranslatingNozzlePlug = New System.Windows.Forms.RadioButton()
        Me.OPT_SwingCheck = New System.Windows.Forms.RadioButton()
        Me.NavBarUnits = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.TIM_WaitToShow = New System.Windows.Forms.Timer(Me.components)
        Me.TIM_VisibleLength = New System.Windows.Forms.Timer(Me.components)
        Me.FlyoutPanel1 = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl()
        Me.TXT_ValveClosedTorque = New System.Windows.Forms.TextBox()
        Me.LBL_SpringConstant = New System.Windows.Forms.Label()
        Me.LBL_ValveClosedTorque = New System.Windows.Forms.Label()
        Me.TXT_SpringConstant = New System.Windows.Forms.TextBox()
        Me.GRP_SpringProperties = New System.Windows.Forms.GroupBox()
        Me.CHK_SwingIncludeSpring = New System.Windows.Forms.CheckBox()
        Me.CMB_SpringConstantUnits = New CodeBase.UnitComboBox()
        Me.CMB_ValveClosedTorqueUnits = New CodeBase.UnitComboBox()
        Me.GRP_CounterweightLever = New System.Windows.Forms.GroupBox()
        Me.LBL_Counterweight_AngleUnits = New System.Windows.Forms.Label()
        Me.LBL_Counterweight_LeverAngle = New System.Windows.Forms.Label()
        Me.TXT_Counterweight_LeverAngle = New System.Windows.Forms.TextBox()
        Me.LBL_Counterweight_LeverInertia = New System.Windows.Forms.Label()
        Me.TXT_Counterweight_LeverInertia = New System.Windows.Forms.TextBox()
        Me.CMB_Counterweight_InertiaUnits = New CodeBase.UnitComboBox()
        Me.LBL_Counterweight_LeverWeight = New System.Windows.Forms.Label()
        Me.TXT_Counterweight_CG = New System.Windows.Forms.TextBox()
        Me.LBL_Counterweight_CG = New System.Windows.Forms.Label()
        Me.TXT_Counterweight_LeverWeight = New System.Windows.Forms.TextBox()
        Me.CMB_Counterweight_CGUnits = New CodeBase.UnitComboBox()
        Me.CMB_Counterweight_WeightUnits = New CodeBase.UnitComboBox()
        Me.CHK_SwingEnableCounterweight = New System.Windows.Forms.CheckBox()
        Me.GRP_ValveOrientation = New CodeBase.AFTCheckedGroupBox()
        Me.LBL_ValveOrientationUserSpecDeg = New System.Windows.Forms.Label()
        Me.OPT_ValveOrientation_SpecifyAngle = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveOrientation_Horizontal = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveOrientation_Vertical = New System.Windows.Forms.RadioButton()
        Me.LBL_ValveOrientationAngle = New System.Windows.Forms.Label()
        Me.CMB_ValveOrientationAngle = New System.Windows.Forms.ComboBox()
        Me.FRM_ValveCvData.SuspendLayout()
        Me.mEditGrid.SuspendLayout()
        CType(Me.GRD_CvVsTheta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_ValveOrientationAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_SwingCheck_Model.SuspendLayout()
        Me.GRP_DisplacedFluidMass.SuspendLayout()
        CType(Me.PIC_CheckValveDiagram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_InertiaModel.SuspendLayout()
        CType(Me.FlyoutPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanel1.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        Me.GRP_SpringProperties.SuspendLayout()
        Me.GRP_CounterweightLever.SuspendLayout()
        Me.GRP_ValveOrientation.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = Global.CodeBase.My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(637, 12)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
        Me.BTN_OK.TabIndex = 113
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = Global.CodeBase.My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(637, 41)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Cancel.TabIndex = 114
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'FRM_ValveCvData
        '
        Me.FRM_ValveCvData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ValveCvData.Controls.Add(Me.BTN_EditCvThetaGrid)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_FullyClosedDeg)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_FullyOpenDeg)
        Me.FRM_ValveCvData.Controls.Add(Me.TXT_FullyOpenAngle)
        Me.FRM_ValveCvData.Controls.Add(Me.BTN_ShowCVThetaGraph)
        Me.FRM_ValveCvData.Controls.Add(Me.TXT_FullyClosedAngle)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_FullyClosedAngle)
        Me.FRM_ValveCvData.Controls.Add(Me.GRD_CvVsTheta)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_FullyOpenAngle)
        Me.FRM_ValveCvData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ValveCvData.Location = New System.Drawing.Point(348, 12)
        Me.FRM_ValveCvData.Name = "FRM_ValveCvData"
        Me.FRM_ValveCvData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ValveCvData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ValveCvData.Size = New System.Drawing.Size(274, 416)
        Me.FRM_ValveCvData.TabIndex = 117
        Me.FRM_ValveCvData.TabStop = False
        Me.FRM_ValveCvData.Text = "Valve Loss vs. Position ()"
        '
        'BTN_EditCvThetaGrid
        '
        Me.BTN_EditCvThetaGrid.AutoSize = True
        Me.BTN_EditCvThetaGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditCvThetaGrid.Image = Global.CodeBase.My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditCvThetaGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditCvThetaGrid.Location = New System.Drawing.Point(8, 384)
        Me.BTN_EditCvThetaGrid.Name = "BTN_EditCvThetaGrid"
        Me.BTN_EditCvThetaGrid.Size = New System.Drawing.Size(128, 26)
        Me.BTN_EditCvThetaGrid.SplitMenu = Nothing
        Me.BTN_EditCvThetaGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditCvThetaGrid.TabIndex = 193
        Me.BTN_EditCvThetaGrid.Text = "          Edit Table"
        Me.BTN_EditCvThetaGrid.UseVisualStyleBackColor = True
        '
        'mEditGrid
        '
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mAddTime, Me.mCvVsTime, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(296, 198)
        '
        'mPaste
        '
        Me.mPaste.Image = Global.CodeBase.My.Resources.Resources.aft16_Paste
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(295, 26)
        Me.mPaste.Text = "&Paste"
        '
        'mClear
        '
        Me.mClear.Image = Global.CodeBase.My.Resources.Resources.aft16_Eraser_2
        Me.mClear.Name = "mClear"
        Me.mClear.Size = New System.Drawing.Size(295, 26)
        Me.mClear.Text = "Clear All Data"
        '
        'mImport
        '
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(295, 26)
        Me.mImport.Text = "Import From File..."
        '
        'mCopy
        '
        Me.mCopy.Image = Global.CodeBase.My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(295, 26)
        Me.mCopy.Text = "C&opy to Clipboard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(292, 6)
        '
        'mAddTime
        '
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Size = New System.Drawing.Size(295, 26)
        Me.mAddTime.Text = "Add Time Offset..."
        '
        'mCvVsTime
        '
        Me.mCvVsTime.Name = "mCvVsTime"
        Me.mCvVsTime.Size = New System.Drawing.Size(295, 26)
        Me.mCvVsTime.Text = "Create Cv vs. Time from Open Percent..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(292, 6)
        '
        'mChangeMaxDataPoints
        '
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(295, 26)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        '
        'LBL_FullyClosedDeg
        '
        Me.LBL_FullyClosedDeg.AutoSize = True
        Me.LBL_FullyClosedDeg.Location = New System.Drawing.Point(214, 47)
        Me.LBL_FullyClosedDeg.Name = "LBL_FullyClosedDeg"
        Me.LBL_FullyClosedDeg.Size = New System.Drawing.Size(25, 13)
        Me.LBL_FullyClosedDeg.TabIndex = 192
        Me.LBL_FullyClosedDeg.Text = "deg"
        '
        'LBL_FullyOpenDeg
        '
        Me.LBL_FullyOpenDeg.AutoSize = True
        Me.LBL_FullyOpenDeg.Location = New System.Drawing.Point(214, 22)
        Me.LBL_FullyOpenDeg.Name = "LBL_FullyOpenDeg"
        Me.LBL_FullyOpenDeg.Size = New System.Drawing.Size(25, 13)
        Me.LBL_FullyOpenDeg.TabIndex = 190
        Me.LBL_FullyOpenDeg.Text = "deg"
        '
        'TXT_FullyOpenAngle
        '
        Me.TXT_FullyOpenAngle.AcceptsReturn = True
        Me.TXT_FullyOpenAngle.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FullyOpenAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FullyOpenAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FullyOpenAngle.Location = New System.Drawing.Point(145, 19)
        Me.TXT_FullyOpenAngle.MaxLength = 0
        Me.TXT_FullyOpenAngle.Name = "TXT_FullyOpenAngle"
        Me.TXT_FullyOpenAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FullyOpenAngle.Size = New System.Drawing.Size(63, 20)
        Me.TXT_FullyOpenAngle.TabIndex = 18
        '
        'BTN_ShowCVThetaGraph
        '
        Me.BTN_ShowCVThetaGraph.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ShowCVThetaGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ShowCVThetaGraph.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ShowCVThetaGraph.Location = New System.Drawing.Point(145, 386)
        Me.BTN_ShowCVThetaGraph.Name = "BTN_ShowCVThetaGraph"
        Me.BTN_ShowCVThetaGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ShowCVThetaGraph.Size = New System.Drawing.Size(84, 23)
        Me.BTN_ShowCVThetaGraph.TabIndex = 2
        Me.BTN_ShowCVThetaGraph.Text = "Sho&w Graph..."
        Me.BTN_ShowCVThetaGraph.UseVisualStyleBackColor = False
        '
        'TXT_FullyClosedAngle
        '
        Me.TXT_FullyClosedAngle.AcceptsReturn = True
        Me.TXT_FullyClosedAngle.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FullyClosedAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FullyClosedAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FullyClosedAngle.Location = New System.Drawing.Point(145, 44)
        Me.TXT_FullyClosedAngle.MaxLength = 0
        Me.TXT_FullyClosedAngle.Name = "TXT_FullyClosedAngle"
        Me.TXT_FullyClosedAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FullyClosedAngle.Size = New System.Drawing.Size(63, 20)
        Me.TXT_FullyClosedAngle.TabIndex = 19
        '
        'LBL_FullyClosedAngle
        '
        Me.LBL_FullyClosedAngle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FullyClosedAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FullyClosedAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FullyClosedAngle.Location = New System.Drawing.Point(9, 47)
        Me.LBL_FullyClosedAngle.Name = "LBL_FullyClosedAngle"
        Me.LBL_FullyClosedAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FullyClosedAngle.Size = New System.Drawing.Size(154, 15)
        Me.LBL_FullyClosedAngle.TabIndex = 24
        Me.LBL_FullyClosedAngle.Text = "A When Fully Closed (deg):"
        '
        'GRD_CvVsTheta
        '
        Me.GRD_CvVsTheta.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.GRD_CvVsTheta.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_CvVsTheta.ExtendLastCol = True
        Me.GRD_CvVsTheta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_CvVsTheta.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_CvVsTheta.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_CvVsTheta.Location = New System.Drawing.Point(12, 70)
        Me.GRD_CvVsTheta.Name = "GRD_CvVsTheta"
        Me.GRD_CvVsTheta.NodeClosedPicture = Nothing
        Me.GRD_CvVsTheta.NodeOpenPicture = Nothing
        Me.GRD_CvVsTheta.OutlineCol = -1
        Me.GRD_CvVsTheta.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_CvVsTheta.Size = New System.Drawing.Size(254, 308)
        Me.GRD_CvVsTheta.TabIndex = 0
        Me.GRD_CvVsTheta.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_FullyOpenAngle
        '
        Me.LBL_FullyOpenAngle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FullyOpenAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FullyOpenAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FullyOpenAngle.Location = New System.Drawing.Point(9, 22)
        Me.LBL_FullyOpenAngle.Name = "LBL_FullyOpenAngle"
        Me.LBL_FullyOpenAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FullyOpenAngle.Size = New System.Drawing.Size(158, 15)
        Me.LBL_FullyOpenAngle.TabIndex = 23
        Me.LBL_FullyOpenAngle.Text = "A When Fully Open (deg):"
        '
        'PIC_ValveOrientationAngle
        '
        Me.PIC_ValveOrientationAngle.Location = New System.Drawing.Point(3, 3)
        Me.PIC_ValveOrientationAngle.Name = "PIC_ValveOrientationAngle"
        Me.PIC_ValveOrientationAngle.Size = New System.Drawing.Size(144, 94)
        Me.PIC_ValveOrientationAngle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PIC_ValveOrientationAngle.TabIndex = 98
        Me.PIC_ValveOrientationAngle.TabStop = False
        Me.PIC_ValveOrientationAngle.Visible = False
        '
        'FRM_SwingCheck_Model
        '
        Me.FRM_SwingCheck_Model.Controls.Add(Me.GRP_DisplacedFluidMass)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_DiskInertia)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.BTN_Help_SubmergedWeight)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.BTN_Help_SwingCheckInertia)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_DiskAreaUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_DiskInertia)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_DiskInertiaUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_LengthToCGUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_DiskWeightUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_DiskArea)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_DiskArea)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_DiskWeight)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_LengthToCG)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_DiskWeight)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_LengthToCG)
        Me.FRM_SwingCheck_Model.Location = New System.Drawing.Point(12, 237)
        Me.FRM_SwingCheck_Model.Name = "FRM_SwingCheck_Model"
        Me.FRM_SwingCheck_Model.Size = New System.Drawing.Size(321, 229)
        Me.FRM_SwingCheck_Model.TabIndex = 116
        Me.FRM_SwingCheck_Model.TabStop = False
        Me.FRM_SwingCheck_Model.Text = "Disk Properties"
        '
        'GRP_DisplacedFluidMass
        '
        Me.GRP_DisplacedFluidMass.Controls.Add(Me.OPT_FluidMass_None)
        Me.GRP_DisplacedFluidMass.Controls.Add(Me.CMB_FluidMass_UserUnits)
        Me.GRP_DisplacedFluidMass.Controls.Add(Me.TXT_FluidMass_User)
        Me.GRP_DisplacedFluidMass.Controls.Add(Me.OPT_FluidMass_User)
        Me.GRP_DisplacedFluidMass.Controls.Add(Me.OPT_FluidMass_Calculated)
        Me.GRP_DisplacedFluidMass.Location = New System.Drawing.Point(12, 129)
        Me.GRP_DisplacedFluidMass.Name = "GRP_DisplacedFluidMass"
        Me.GRP_DisplacedFluidMass.Size = New System.Drawing.Size(301, 94)
        Me.GRP_DisplacedFluidMass.TabIndex = 124
        Me.GRP_DisplacedFluidMass.TabStop = False
        Me.GRP_DisplacedFluidMass.Text = "Mass of Displaced Fluid"
        '
        'OPT_FluidMass_None
        '
        Me.OPT_FluidMass_None.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FluidMass_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FluidMass_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FluidMass_None.Location = New System.Drawing.Point(6, 65)
        Me.OPT_FluidMass_None.Name = "OPT_FluidMass_None"
        Me.OPT_FluidMass_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FluidMass_None.Size = New System.Drawing.Size(108, 17)
        Me.OPT_FluidMass_None.TabIndex = 129
        Me.OPT_FluidMass_None.Tag = "0"
        Me.OPT_FluidMass_None.Text = "None"
        Me.OPT_FluidMass_None.UseVisualStyleBackColor = False
        '
        'CMB_FluidMass_UserUnits
        '
        Me.CMB_FluidMass_UserUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FluidMass_UserUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FluidMass_UserUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FluidMass_UserUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FluidMass_UserUnits.Location = New System.Drawing.Point(207, 41)
        Me.CMB_FluidMass_UserUnits.Name = "CMB_FluidMass_UserUnits"
        Me.CMB_FluidMass_UserUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FluidMass_UserUnits.Size = New System.Drawing.Size(67, 21)
        Me.CMB_FluidMass_UserUnits.TabIndex = 128
        '
        'TXT_FluidMass_User
        '
        Me.TXT_FluidMass_User.AcceptsReturn = True
        Me.TXT_FluidMass_User.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FluidMass_User.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FluidMass_User.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FluidMass_User.Location = New System.Drawing.Point(140, 41)
        Me.TXT_FluidMass_User.MaxLength = 0
        Me.TXT_FluidMass_User.Name = "TXT_FluidMass_User"
        Me.TXT_FluidMass_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FluidMass_User.Size = New System.Drawing.Size(62, 20)
        Me.TXT_FluidMass_User.TabIndex = 127
        '
        'OPT_FluidMass_User
        '
        Me.OPT_FluidMass_User.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FluidMass_User.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FluidMass_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FluidMass_User.Location = New System.Drawing.Point(6, 42)
        Me.OPT_FluidMass_User.Name = "OPT_FluidMass_User"
        Me.OPT_FluidMass_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FluidMass_User.Size = New System.Drawing.Size(100, 17)
        Me.OPT_FluidMass_User.TabIndex = 126
        Me.OPT_FluidMass_User.Tag = "0"
        Me.OPT_FluidMass_User.Text = "User Specified"
        Me.OPT_FluidMass_User.UseVisualStyleBackColor = False
        '
        'OPT_FluidMass_Calculated
        '
        Me.OPT_FluidMass_Calculated.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FluidMass_Calculated.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FluidMass_Calculated.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FluidMass_Calculated.Location = New System.Drawing.Point(6, 19)
        Me.OPT_FluidMass_Calculated.Name = "OPT_FluidMass_Calculated"
        Me.OPT_FluidMass_Calculated.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FluidMass_Calculated.Size = New System.Drawing.Size(209, 17)
        Me.OPT_FluidMass_Calculated.TabIndex = 125
        Me.OPT_FluidMass_Calculated.Tag = "0"
        Me.OPT_FluidMass_Calculated.Text = "Sphere (disk diameter, recommended)"
        Me.OPT_FluidMass_Calculated.UseVisualStyleBackColor = False
        '
        'TXT_DiskInertia
        '
        Me.TXT_DiskInertia.AcceptsReturn = True
        Me.TXT_DiskInertia.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DiskInertia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DiskInertia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DiskInertia.Location = New System.Drawing.Point(152, 96)
        Me.TXT_DiskInertia.MaxLength = 0
        Me.TXT_DiskInertia.Name = "TXT_DiskInertia"
        Me.TXT_DiskInertia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DiskInertia.Size = New System.Drawing.Size(62, 20)
        Me.TXT_DiskInertia.TabIndex = 121
        '
        'BTN_Help_SubmergedWeight
        '
        Me.BTN_Help_SubmergedWeight.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_SubmergedWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_SubmergedWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_SubmergedWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_SubmergedWeight.Location = New System.Drawing.Point(293, 73)
        Me.BTN_Help_SubmergedWeight.Name = "BTN_Help_SubmergedWeight"
        Me.BTN_Help_SubmergedWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_SubmergedWeight.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_SubmergedWeight.TabIndex = 13
        Me.BTN_Help_SubmergedWeight.Text = "?"
        Me.BTN_Help_SubmergedWeight.UseVisualStyleBackColor = False
        '
        'BTN_Help_SwingCheckInertia
        '
        Me.BTN_Help_SwingCheckInertia.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_SwingCheckInertia.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_SwingCheckInertia.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_SwingCheckInertia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_SwingCheckInertia.Location = New System.Drawing.Point(293, 97)
        Me.BTN_Help_SwingCheckInertia.Name = "BTN_Help_SwingCheckInertia"
        Me.BTN_Help_SwingCheckInertia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_SwingCheckInertia.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_SwingCheckInertia.TabIndex = 123
        Me.BTN_Help_SwingCheckInertia.Text = "?"
        Me.BTN_Help_SwingCheckInertia.UseVisualStyleBackColor = False
        '
        'CMB_DiskAreaUnits
        '
        Me.CMB_DiskAreaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DiskAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DiskAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DiskAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DiskAreaUnits.Location = New System.Drawing.Point(219, 46)
        Me.CMB_DiskAreaUnits.Name = "CMB_DiskAreaUnits"
        Me.CMB_DiskAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DiskAreaUnits.Size = New System.Drawing.Size(67, 21)
        Me.CMB_DiskAreaUnits.TabIndex = 8
        '
        'LBL_DiskInertia
        '
        Me.LBL_DiskInertia.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DiskInertia.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DiskInertia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DiskInertia.Location = New System.Drawing.Point(9, 99)
        Me.LBL_DiskInertia.Name = "LBL_DiskInertia"
        Me.LBL_DiskInertia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DiskInertia.Size = New System.Drawing.Size(67, 15)
        Me.LBL_DiskInertia.TabIndex = 120
        Me.LBL_DiskInertia.Text = "Inertia (I):"
        '
        'CMB_DiskInertiaUnits
        '
        Me.CMB_DiskInertiaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DiskInertiaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DiskInertiaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DiskInertiaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DiskInertiaUnits.Location = New System.Drawing.Point(219, 96)
        Me.CMB_DiskInertiaUnits.Name = "CMB_DiskInertiaUnits"
        Me.CMB_DiskInertiaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DiskInertiaUnits.Size = New System.Drawing.Size(67, 21)
        Me.CMB_DiskInertiaUnits.TabIndex = 122
        '
        'CMB_LengthToCGUnits
        '
        Me.CMB_LengthToCGUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_LengthToCGUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_LengthToCGUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_LengthToCGUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_LengthToCGUnits.Location = New System.Drawing.Point(219, 21)
        Me.CMB_LengthToCGUnits.Name = "CMB_LengthToCGUnits"
        Me.CMB_LengthToCGUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_LengthToCGUnits.Size = New System.Drawing.Size(67, 21)
        Me.CMB_LengthToCGUnits.TabIndex = 5
        '
        'CMB_DiskWeightUnits
        '
        Me.CMB_DiskWeightUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DiskWeightUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DiskWeightUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DiskWeightUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DiskWeightUnits.Location = New System.Drawing.Point(219, 71)
        Me.CMB_DiskWeightUnits.Name = "CMB_DiskWeightUnits"
        Me.CMB_DiskWeightUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DiskWeightUnits.Size = New System.Drawing.Size(67, 21)
        Me.CMB_DiskWeightUnits.TabIndex = 11
        '
        'TXT_DiskArea
        '
        Me.TXT_DiskArea.AcceptsReturn = True
        Me.TXT_DiskArea.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DiskArea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DiskArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DiskArea.Location = New System.Drawing.Point(152, 46)
        Me.TXT_DiskArea.MaxLength = 0
        Me.TXT_DiskArea.Name = "TXT_DiskArea"
        Me.TXT_DiskArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DiskArea.Size = New System.Drawing.Size(62, 20)
        Me.TXT_DiskArea.TabIndex = 7
        '
        'LBL_DiskArea
        '
        Me.LBL_DiskArea.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DiskArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DiskArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DiskArea.Location = New System.Drawing.Point(9, 49)
        Me.LBL_DiskArea.Name = "LBL_DiskArea"
        Me.LBL_DiskArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DiskArea.Size = New System.Drawing.Size(78, 15)
        Me.LBL_DiskArea.TabIndex = 6
        Me.LBL_DiskArea.Text = "Area:"
        '
        'TXT_DiskWeight
        '
        Me.TXT_DiskWeight.AcceptsReturn = True
        Me.TXT_DiskWeight.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DiskWeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DiskWeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DiskWeight.Location = New System.Drawing.Point(152, 71)
        Me.TXT_DiskWeight.MaxLength = 0
        Me.TXT_DiskWeight.Name = "TXT_DiskWeight"
        Me.TXT_DiskWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DiskWeight.Size = New System.Drawing.Size(62, 20)
        Me.TXT_DiskWeight.TabIndex = 10
        '
        'TXT_LengthToCG
        '
        Me.TXT_LengthToCG.AcceptsReturn = True
        Me.TXT_LengthToCG.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_LengthToCG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_LengthToCG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_LengthToCG.Location = New System.Drawing.Point(152, 21)
        Me.TXT_LengthToCG.MaxLength = 0
        Me.TXT_LengthToCG.Name = "TXT_LengthToCG"
        Me.TXT_LengthToCG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_LengthToCG.Size = New System.Drawing.Size(62, 20)
        Me.TXT_LengthToCG.TabIndex = 4
        '
        'LBL_DiskWeight
        '
        Me.LBL_DiskWeight.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DiskWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DiskWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DiskWeight.Location = New System.Drawing.Point(9, 75)
        Me.LBL_DiskWeight.Name = "LBL_DiskWeight"
        Me.LBL_DiskWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DiskWeight.Size = New System.Drawing.Size(137, 17)
        Me.LBL_DiskWeight.TabIndex = 9
        Me.LBL_DiskWeight.Text = "Weight (submerged):"
        '
        'LBL_LengthToCG
        '
        Me.LBL_LengthToCG.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LengthToCG.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LengthToCG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LengthToCG.Location = New System.Drawing.Point(9, 24)
        Me.LBL_LengthToCG.Name = "LBL_LengthToCG"
        Me.LBL_LengthToCG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LengthToCG.Size = New System.Drawing.Size(137, 19)
        Me.LBL_LengthToCG.TabIndex = 3
        Me.LBL_LengthToCG.Text = "Distance to CG (L):"
        '
        'PIC_CheckValveDiagram
        '
        Me.PIC_CheckValveDiagram.Image = Global.CodeBase.My.Resources.Resources.swing_check_valve
        Me.PIC_CheckValveDiagram.InitialImage = Global.CodeBase.My.Resources.Resources.swing_check_valve
        Me.PIC_CheckValveDiagram.Location = New System.Drawing.Point(12, 12)
        Me.PIC_CheckValveDiagram.Name = "PIC_CheckValveDiagram"
        Me.PIC_CheckValveDiagram.Size = New System.Drawing.Size(321, 173)
        Me.PIC_CheckValveDiagram.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PIC_CheckValveDiagram.TabIndex = 118
        Me.PIC_CheckValveDiagram.TabStop = False
        '
        'FRM_InertiaModel
        '
        Me.FRM_InertiaModel.Controls.Add(Me.OPT_TranslatingNozzlePlug)
        Me.FRM_InertiaModel.Controls.Add(Me.OPT_SwingCheck)
        Me.FRM_InertiaModel.Location = New System.Drawing.Point(12, 191)
        Me.FRM_InertiaModel.Name = "FRM_InertiaModel"
        Me.FRM_InertiaModel.Size = New System.Drawing.Size(321, 40)
        Me.FRM_InertiaModel.TabIndex = 168
        Me.FRM_InertiaModel.TabStop = False
        Me.FRM_InertiaModel.Text = "Valve Type"
        '
        'OPT_TranslatingNozzlePlug
        '
        Me.OPT_TranslatingNozzlePlug.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TranslatingNozzlePlug.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TranslatingNozzlePlug.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TranslatingNozzlePlug.Location = New System.Drawing.Point(98, 17)
        Me.OPT_TranslatingNozzlePlug.Name = "OPT_TranslatingNozzlePlug"
        Me.OPT_TranslatingNozzlePlug.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TranslatingNozzlePlug.Size = New System.Drawing.Size(145, 17)
        Me.OPT_TranslatingNozzlePlug.TabIndex = 2
        Me.OPT_TranslatingNozzlePlug.TabStop = True
        Me.OPT_TranslatingNozzlePlug.Tag = "0"
        Me.OPT_TranslatingNozzlePlug.Text = "Translating Nozzle/Plug"
        Me.OPT_TranslatingNozzlePlug.UseVisualStyleBackColor = False
        '
        'OPT_SwingCheck
        '
        Me.OPT_SwingCheck.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SwingCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SwingCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SwingCheck.Location = New System.Drawing.Point(6, 17)
        Me.OPT_SwingCheck.Name = "OPT_SwingCheck"
        Me.OPT_SwingCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SwingCheck.Size = New System.Drawing.Size(112, 17)
        Me.OPT_SwingCheck.TabIndex = 1
        Me.OPT_SwingCheck.TabStop = True
        Me.OPT_SwingCheck.Tag = "0"
        Me.OPT_SwingCheck.Text = "Swing Check"
        Me.OPT_SwingCheck.UseVisualStyleBackColor = False
        '
        'NavBarUnits
        '
        Me.NavBarUnits.Caption = "Units"
        Me.NavBarUnits.Expanded = True
        Me.NavBarUnits.GroupClientHeight = 270
        Me.NavBarUnits.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarUnits.Name = "NavBarUnits"
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Units"
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.GroupClientHeight = 270
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'TIM_WaitToShow
        '
        Me.TIM_WaitToShow.Interval = 1500
        '
        'TIM_VisibleLength
        '
        Me.TIM_VisibleLength.Interval = 5000
        '
        'FlyoutPanel1
        '
        Me.FlyoutPanel1.Controls.Add(Me.FlyoutPanelControl1)
        Me.FlyoutPanel1.Location = New System.Drawing.Point(637, 70)
        Me.FlyoutPanel1.Name = "FlyoutPanel1"
        Me.FlyoutPanel1.OwnerControl = Me
        Me.FlyoutPanel1.Size = New System.Drawing.Size(150, 100)
        Me.FlyoutPanel1.TabIndex = 100
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.AutoSize = True
        Me.FlyoutPanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlyoutPanelControl1.Controls.Add(Me.PIC_ValveOrientationAngle)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.FlyoutPanel1
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(150, 100)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'TXT_ValveClosedTorque
        '
        Me.TXT_ValveClosedTorque.AcceptsReturn = True
        Me.TXT_ValveClosedTorque.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ValveClosedTorque.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ValveClosedTorque.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ValveClosedTorque.Location = New System.Drawing.Point(127, 53)
        Me.TXT_ValveClosedTorque.MaxLength = 0
        Me.TXT_ValveClosedTorque.Name = "TXT_ValveClosedTorque"
        Me.TXT_ValveClosedTorque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ValveClosedTorque.Size = New System.Drawing.Size(62, 20)
        Me.TXT_ValveClosedTorque.TabIndex = 16
        '
        'LBL_SpringConstant
        '
        Me.LBL_SpringConstant.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SpringConstant.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SpringConstant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SpringConstant.Location = New System.Drawing.Point(25, 22)
        Me.LBL_SpringConstant.Name = "LBL_SpringConstant"
        Me.LBL_SpringConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SpringConstant.Size = New System.Drawing.Size(104, 15)
        Me.LBL_SpringConstant.TabIndex = 21
        Me.LBL_SpringConstant.Text = "Spring Constant (k):"
        '
        'LBL_ValveClosedTorque
        '
        Me.LBL_ValveClosedTorque.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ValveClosedTorque.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ValveClosedTorque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ValveClosedTorque.Location = New System.Drawing.Point(25, 44)
        Me.LBL_ValveClosedTorque.Name = "LBL_ValveClosedTorque"
        Me.LBL_ValveClosedTorque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ValveClosedTorque.Size = New System.Drawing.Size(125, 29)
        Me.LBL_ValveClosedTorque.TabIndex = 22
        Me.LBL_ValveClosedTorque.Text = "Spring Torque with" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Valve Closed (T):"
        '
        'TXT_SpringConstant
        '
        Me.TXT_SpringConstant.AcceptsReturn = True
        Me.TXT_SpringConstant.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SpringConstant.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SpringConstant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SpringConstant.Location = New System.Drawing.Point(127, 19)
        Me.TXT_SpringConstant.MaxLength = 0
        Me.TXT_SpringConstant.Name = "TXT_SpringConstant"
        Me.TXT_SpringConstant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SpringConstant.Size = New System.Drawing.Size(62, 20)
        Me.TXT_SpringConstant.TabIndex = 14
        '
        'GRP_SpringProperties
        '
        Me.GRP_SpringProperties.Controls.Add(Me.TXT_SpringConstant)
        Me.GRP_SpringProperties.Controls.Add(Me.CHK_SwingIncludeSpring)
        Me.GRP_SpringProperties.Controls.Add(Me.LBL_SpringConstant)
        Me.GRP_SpringProperties.Controls.Add(Me.TXT_ValveClosedTorque)
        Me.GRP_SpringProperties.Controls.Add(Me.CMB_SpringConstantUnits)
        Me.GRP_SpringProperties.Controls.Add(Me.CMB_ValveClosedTorqueUnits)
        Me.GRP_SpringProperties.Controls.Add(Me.LBL_ValveClosedTorque)
        Me.GRP_SpringProperties.Location = New System.Drawing.Point(348, 434)
        Me.GRP_SpringProperties.Name = "GRP_SpringProperties"
        Me.GRP_SpringProperties.Size = New System.Drawing.Size(274, 84)
        Me.GRP_SpringProperties.TabIndex = 125
        Me.GRP_SpringProperties.TabStop = False
        Me.GRP_SpringProperties.Text = "Spring Properties"
        '
        'CHK_SwingIncludeSpring
        '
        Me.CHK_SwingIncludeSpring.AutoSize = True
        Me.CHK_SwingIncludeSpring.Location = New System.Drawing.Point(9, 0)
        Me.CHK_SwingIncludeSpring.Name = "CHK_SwingIncludeSpring"
        Me.CHK_SwingIncludeSpring.Size = New System.Drawing.Size(94, 17)
        Me.CHK_SwingIncludeSpring.TabIndex = 23
        Me.CHK_SwingIncludeSpring.Text = "Include Spring"
        Me.CHK_SwingIncludeSpring.UseVisualStyleBackColor = True
        '
        'CMB_SpringConstantUnits
        '
        Me.CMB_SpringConstantUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SpringConstantUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SpringConstantUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SpringConstantUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SpringConstantUnits.Location = New System.Drawing.Point(195, 19)
        Me.CMB_SpringConstantUnits.Name = "CMB_SpringConstantUnits"
        Me.CMB_SpringConstantUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SpringConstantUnits.Size = New System.Drawing.Size(71, 21)
        Me.CMB_SpringConstantUnits.TabIndex = 15
        '
        'CMB_ValveClosedTorqueUnits
        '
        Me.CMB_ValveClosedTorqueUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ValveClosedTorqueUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ValveClosedTorqueUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ValveClosedTorqueUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ValveClosedTorqueUnits.Location = New System.Drawing.Point(195, 53)
        Me.CMB_ValveClosedTorqueUnits.Name = "CMB_ValveClosedTorqueUnits"
        Me.CMB_ValveClosedTorqueUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ValveClosedTorqueUnits.Size = New System.Drawing.Size(71, 21)
        Me.CMB_ValveClosedTorqueUnits.TabIndex = 17
        '
        'GRP_CounterweightLever
        '
        Me.GRP_CounterweightLever.Controls.Add(Me.LBL_Counterweight_AngleUnits)
        Me.GRP_CounterweightLever.Controls.Add(Me.LBL_Counterweight_LeverAngle)
        Me.GRP_CounterweightLever.Controls.Add(Me.TXT_Counterweight_LeverAngle)
        Me.GRP_CounterweightLever.Controls.Add(Me.LBL_Counterweight_LeverInertia)
        Me.GRP_CounterweightLever.Controls.Add(Me.TXT_Counterweight_LeverInertia)
        Me.GRP_CounterweightLever.Controls.Add(Me.CMB_Counterweight_InertiaUnits)
        Me.GRP_CounterweightLever.Controls.Add(Me.LBL_Counterweight_LeverWeight)
        Me.GRP_CounterweightLever.Controls.Add(Me.TXT_Counterweight_CG)
        Me.GRP_CounterweightLever.Controls.Add(Me.LBL_Counterweight_CG)
        Me.GRP_CounterweightLever.Controls.Add(Me.TXT_Counterweight_LeverWeight)
        Me.GRP_CounterweightLever.Controls.Add(Me.CMB_Counterweight_CGUnits)
        Me.GRP_CounterweightLever.Controls.Add(Me.CMB_Counterweight_WeightUnits)
        Me.GRP_CounterweightLever.Controls.Add(Me.CHK_SwingEnableCounterweight)
        Me.GRP_CounterweightLever.Location = New System.Drawing.Point(12, 466)
        Me.GRP_CounterweightLever.Name = "GRP_CounterweightLever"
        Me.GRP_CounterweightLever.Size = New System.Drawing.Size(321, 160)
        Me.GRP_CounterweightLever.TabIndex = 172
        Me.GRP_CounterweightLever.TabStop = False
        '
        'LBL_Counterweight_AngleUnits
        '
        Me.LBL_Counterweight_AngleUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Counterweight_AngleUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Counterweight_AngleUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Counterweight_AngleUnits.Location = New System.Drawing.Point(224, 107)
        Me.LBL_Counterweight_AngleUnits.Name = "LBL_Counterweight_AngleUnits"
        Me.LBL_Counterweight_AngleUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Counterweight_AngleUnits.Size = New System.Drawing.Size(26, 20)
        Me.LBL_Counterweight_AngleUnits.TabIndex = 34
        Me.LBL_Counterweight_AngleUnits.Text = "deg"
        '
        'LBL_Counterweight_LeverAngle
        '
        Me.LBL_Counterweight_LeverAngle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Counterweight_LeverAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Counterweight_LeverAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Counterweight_LeverAngle.Location = New System.Drawing.Point(16, 107)
        Me.LBL_Counterweight_LeverAngle.Name = "LBL_Counterweight_LeverAngle"
        Me.LBL_Counterweight_LeverAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Counterweight_LeverAngle.Size = New System.Drawing.Size(101, 20)
        Me.LBL_Counterweight_LeverAngle.TabIndex = 33
        Me.LBL_Counterweight_LeverAngle.Text = "Lever Angle (β):"
        '
        'TXT_Counterweight_LeverAngle
        '
        Me.TXT_Counterweight_LeverAngle.AcceptsReturn = True
        Me.TXT_Counterweight_LeverAngle.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Counterweight_LeverAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Counterweight_LeverAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Counterweight_LeverAngle.Location = New System.Drawing.Point(156, 104)
        Me.TXT_Counterweight_LeverAngle.MaxLength = 0
        Me.TXT_Counterweight_LeverAngle.Name = "TXT_Counterweight_LeverAngle"
        Me.TXT_Counterweight_LeverAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Counterweight_LeverAngle.Size = New System.Drawing.Size(62, 20)
        Me.TXT_Counterweight_LeverAngle.TabIndex = 32
        '
        'LBL_Counterweight_LeverInertia
        '
        Me.LBL_Counterweight_LeverInertia.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Counterweight_LeverInertia.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Counterweight_LeverInertia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Counterweight_LeverInertia.Location = New System.Drawing.Point(16, 82)
        Me.LBL_Counterweight_LeverInertia.Name = "LBL_Counterweight_LeverInertia"
        Me.LBL_Counterweight_LeverInertia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Counterweight_LeverInertia.Size = New System.Drawing.Size(101, 20)
        Me.LBL_Counterweight_LeverInertia.TabIndex = 31
        Me.LBL_Counterweight_LeverInertia.Text = "Lever Inertia (Ic):"
        '
        'TXT_Counterweight_LeverInertia
        '
        Me.TXT_Counterweight_LeverInertia.AcceptsReturn = True
        Me.TXT_Counterweight_LeverInertia.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Counterweight_LeverInertia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Counterweight_LeverInertia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Counterweight_LeverInertia.Location = New System.Drawing.Point(156, 79)
        Me.TXT_Counterweight_LeverInertia.MaxLength = 0
        Me.TXT_Counterweight_LeverInertia.Name = "TXT_Counterweight_LeverInertia"
        Me.TXT_Counterweight_LeverInertia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Counterweight_LeverInertia.Size = New System.Drawing.Size(62, 20)
        Me.TXT_Counterweight_LeverInertia.TabIndex = 29
        '
        'CMB_Counterweight_InertiaUnits
        '
        Me.CMB_Counterweight_InertiaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Counterweight_InertiaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Counterweight_InertiaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Counterweight_InertiaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Counterweight_InertiaUnits.Location = New System.Drawing.Point(224, 79)
        Me.CMB_Counterweight_InertiaUnits.Name = "CMB_Counterweight_InertiaUnits"
        Me.CMB_Counterweight_InertiaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Counterweight_InertiaUnits.Size = New System.Drawing.Size(71, 21)
        Me.CMB_Counterweight_InertiaUnits.TabIndex = 30
        '
        'LBL_Counterweight_LeverWeight
        '
        Me.LBL_Counterweight_LeverWeight.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Counterweight_LeverWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Counterweight_LeverWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Counterweight_LeverWeight.Location = New System.Drawing.Point(16, 57)
        Me.LBL_Counterweight_LeverWeight.Name = "LBL_Counterweight_LeverWeight"
        Me.LBL_Counterweight_LeverWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Counterweight_LeverWeight.Size = New System.Drawing.Size(101, 20)
        Me.LBL_Counterweight_LeverWeight.TabIndex = 28
        Me.LBL_Counterweight_LeverWeight.Text = "Lever Weight (Wc):"
        '
        'TXT_Counterweight_CG
        '
        Me.TXT_Counterweight_CG.AcceptsReturn = True
        Me.TXT_Counterweight_CG.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Counterweight_CG.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Counterweight_CG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Counterweight_CG.Location = New System.Drawing.Point(156, 29)
        Me.TXT_Counterweight_CG.MaxLength = 0
        Me.TXT_Counterweight_CG.Name = "TXT_Counterweight_CG"
        Me.TXT_Counterweight_CG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Counterweight_CG.Size = New System.Drawing.Size(62, 20)
        Me.TXT_Counterweight_CG.TabIndex = 23
        '
        'LBL_Counterweight_CG
        '
        Me.LBL_Counterweight_CG.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Counterweight_CG.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Counterweight_CG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Counterweight_CG.Location = New System.Drawing.Point(16, 32)
        Me.LBL_Counterweight_CG.Name = "LBL_Counterweight_CG"
        Me.LBL_Counterweight_CG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Counterweight_CG.Size = New System.Drawing.Size(142, 19)
        Me.LBL_Counterweight_CG.TabIndex = 27
        Me.LBL_Counterweight_CG.Text = "Distance to Lever CG (Lc):"
        '
        'TXT_Counterweight_LeverWeight
        '
        Me.TXT_Counterweight_LeverWeight.AcceptsReturn = True
        Me.TXT_Counterweight_LeverWeight.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Counterweight_LeverWeight.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Counterweight_LeverWeight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Counterweight_LeverWeight.Location = New System.Drawing.Point(156, 54)
        Me.TXT_Counterweight_LeverWeight.MaxLength = 0
        Me.TXT_Counterweight_LeverWeight.Name = "TXT_Counterweight_LeverWeight"
        Me.TXT_Counterweight_LeverWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Counterweight_LeverWeight.Size = New System.Drawing.Size(62, 20)
        Me.TXT_Counterweight_LeverWeight.TabIndex = 25
        '
        'CMB_Counterweight_CGUnits
        '
        Me.CMB_Counterweight_CGUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Counterweight_CGUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Counterweight_CGUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Counterweight_CGUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Counterweight_CGUnits.Location = New System.Drawing.Point(224, 29)
        Me.CMB_Counterweight_CGUnits.Name = "CMB_Counterweight_CGUnits"
        Me.CMB_Counterweight_CGUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Counterweight_CGUnits.Size = New System.Drawing.Size(71, 21)
        Me.CMB_Counterweight_CGUnits.TabIndex = 24
        '
        'CMB_Counterweight_WeightUnits
        '
        Me.CMB_Counterweight_WeightUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Counterweight_WeightUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Counterweight_WeightUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Counterweight_WeightUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Counterweight_WeightUnits.Location = New System.Drawing.Point(224, 54)
        Me.CMB_Counterweight_WeightUnits.Name = "CMB_Counterweight_WeightUnits"
        Me.CMB_Counterweight_WeightUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Counterweight_WeightUnits.Size = New System.Drawing.Size(71, 21)
        Me.CMB_Counterweight_WeightUnits.TabIndex = 26
        '
        'CHK_SwingEnableCounterweight
        '
        Me.CHK_SwingEnableCounterweight.AutoSize = True
        Me.CHK_SwingEnableCounterweight.Location = New System.Drawing.Point(9, 0)
        Me.CHK_SwingEnableCounterweight.Name = "CHK_SwingEnableCounterweight"
        Me.CHK_SwingEnableCounterweight.Size = New System.Drawing.Size(183, 17)
        Me.CHK_SwingEnableCounterweight.TabIndex = 173
        Me.CHK_SwingEnableCounterweight.Text = "Include Counterweight and Lever"
        Me.CHK_SwingEnableCounterweight.UseVisualStyleBackColor = True
        '
        'GRP_ValveOrientation
        '
        Me.GRP_ValveOrientation.AFTLineColor = System.Drawing.Color.LightGray
        Me.GRP_ValveOrientation.AFTText = "Custom Orientation (Horizontal Default)"
        Me.GRP_ValveOrientation.Controls.Add(Me.LBL_ValveOrientationUserSpecDeg)
        Me.GRP_ValveOrientation.Controls.Add(Me.OPT_ValveOrientation_SpecifyAngle)
        Me.GRP_ValveOrientation.Controls.Add(Me.OPT_ValveOrientation_Horizontal)
        Me.GRP_ValveOrientation.Controls.Add(Me.OPT_ValveOrientation_Vertical)
        Me.GRP_ValveOrientation.Controls.Add(Me.LBL_ValveOrientationAngle)
        Me.GRP_ValveOrientation.Controls.Add(Me.CMB_ValveOrientationAngle)
        Me.GRP_ValveOrientation.Location = New System.Drawing.Point(348, 521)
        Me.GRP_ValveOrientation.Name = "GRP_ValveOrientation"
        Me.GRP_ValveOrientation.Size = New System.Drawing.Size(274, 104)
        Me.GRP_ValveOrientation.TabIndex = 169
        '
        'LBL_ValveOrientationUserSpecDeg
        '
        Me.LBL_ValveOrientationUserSpecDeg.AutoSize = True
        Me.LBL_ValveOrientationUserSpecDeg.Location = New System.Drawing.Point(240, 73)
        Me.LBL_ValveOrientationUserSpecDeg.Name = "LBL_ValveOrientationUserSpecDeg"
        Me.LBL_ValveOrientationUserSpecDeg.Size = New System.Drawing.Size(25, 13)
        Me.LBL_ValveOrientationUserSpecDeg.TabIndex = 192
        Me.LBL_ValveOrientationUserSpecDeg.Text = "deg"
        '
        'OPT_ValveOrientation_SpecifyAngle
        '
        Me.OPT_ValveOrientation_SpecifyAngle.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveOrientation_SpecifyAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveOrientation_SpecifyAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveOrientation_SpecifyAngle.Location = New System.Drawing.Point(12, 71)
        Me.OPT_ValveOrientation_SpecifyAngle.Name = "OPT_ValveOrientation_SpecifyAngle"
        Me.OPT_ValveOrientation_SpecifyAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveOrientation_SpecifyAngle.Size = New System.Drawing.Size(105, 17)
        Me.OPT_ValveOrientation_SpecifyAngle.TabIndex = 2
        Me.OPT_ValveOrientation_SpecifyAngle.TabStop = True
        Me.OPT_ValveOrientation_SpecifyAngle.Tag = "0"
        Me.OPT_ValveOrientation_SpecifyAngle.Text = "Specify Angle"
        Me.OPT_ValveOrientation_SpecifyAngle.UseVisualStyleBackColor = False
        '
        'OPT_ValveOrientation_Horizontal
        '
        Me.OPT_ValveOrientation_Horizontal.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveOrientation_Horizontal.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveOrientation_Horizontal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveOrientation_Horizontal.Location = New System.Drawing.Point(12, 25)
        Me.OPT_ValveOrientation_Horizontal.Name = "OPT_ValveOrientation_Horizontal"
        Me.OPT_ValveOrientation_Horizontal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveOrientation_Horizontal.Size = New System.Drawing.Size(108, 17)
        Me.OPT_ValveOrientation_Horizontal.TabIndex = 0
        Me.OPT_ValveOrientation_Horizontal.TabStop = True
        Me.OPT_ValveOrientation_Horizontal.Tag = "0"
        Me.OPT_ValveOrientation_Horizontal.Text = "Horizontal"
        Me.OPT_ValveOrientation_Horizontal.UseVisualStyleBackColor = False
        '
        'OPT_ValveOrientation_Vertical
        '
        Me.OPT_ValveOrientation_Vertical.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ValveOrientation_Vertical.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ValveOrientation_Vertical.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ValveOrientation_Vertical.Location = New System.Drawing.Point(12, 48)
        Me.OPT_ValveOrientation_Vertical.Name = "OPT_ValveOrientation_Vertical"
        Me.OPT_ValveOrientation_Vertical.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ValveOrientation_Vertical.Size = New System.Drawing.Size(137, 17)
        Me.OPT_ValveOrientation_Vertical.TabIndex = 1
        Me.OPT_ValveOrientation_Vertical.TabStop = True
        Me.OPT_ValveOrientation_Vertical.Tag = "0"
        Me.OPT_ValveOrientation_Vertical.Text = "Vertical (Upward Flow)"
        Me.OPT_ValveOrientation_Vertical.UseVisualStyleBackColor = False
        '
        'LBL_ValveOrientationAngle
        '
        Me.LBL_ValveOrientationAngle.AutoSize = True
        Me.LBL_ValveOrientationAngle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ValveOrientationAngle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ValveOrientationAngle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ValveOrientationAngle.Location = New System.Drawing.Point(153, 73)
        Me.LBL_ValveOrientationAngle.Name = "LBL_ValveOrientationAngle"
        Me.LBL_ValveOrientationAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ValveOrientationAngle.Size = New System.Drawing.Size(16, 13)
        Me.LBL_ValveOrientationAngle.TabIndex = 3
        Me.LBL_ValveOrientationAngle.Text = "a:"
        '
        'CMB_ValveOrientationAngle
        '
        Me.CMB_ValveOrientationAngle.FormattingEnabled = True
        Me.CMB_ValveOrientationAngle.Location = New System.Drawing.Point(175, 70)
        Me.CMB_ValveOrientationAngle.Name = "CMB_ValveOrientationAngle"
        Me.CMB_ValveOrientationAngle.Size = New System.Drawing.Size(59, 21)
        Me.CMB_ValveOrientationAngle.TabIndex = 4
        '
        'CheckValveForceBalance_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(733, 631)
        Me.ControlBox = False
        Me.Controls.Add(Me.GRP_CounterweightLever)
        Me.Controls.Add(Me.GRP_SpringProperties)
        Me.Controls.Add(Me.GRP_ValveOrientation)
        Me.Controls.Add(Me.FlyoutPanel1)
        Me.Controls.Add(Me.FRM_InertiaModel)
        Me.Controls.Add(Me.FRM_ValveCvData)
        Me.Controls.Add(Me.FRM_SwingCheck_Model)
        Me.Controls.Add(Me.PIC_CheckValveDiagram)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CheckValveForceBalance_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Force Balance Data"
        Me.FRM_ValveCvData.ResumeLayout(False)
        Me.FRM_ValveCvData.PerformLayout()
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.GRD_CvVsTheta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_ValveOrientationAngle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_SwingCheck_Model.ResumeLayout(False)
        Me.FRM_SwingCheck_Model.PerformLayout()
        Me.GRP_DisplacedFluidMass.ResumeLayout(False)
        Me.GRP_DisplacedFluidMass.PerformLayout()
        CType(Me.PIC_CheckValveDiagram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_InertiaModel.ResumeLayout(False)
        CType(Me.FlyoutPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanel1.ResumeLayout(False)
        Me.FlyoutPanel1.PerformLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        Me.FlyoutPanelControl1.PerformLayout()
        Me.GRP_SpringProperties.ResumeLayout(False)
        Me.GRP_SpringProperties.PerformLayout()
        Me.GRP_CounterweightLever.ResumeLayout(False)
        Me.GRP_CounterweightLever.PerformLayout()
        Me.GRP_ValveOrientation.ResumeLayout(False)
        Me.GRP_ValveOrientation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
