<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SolutionProgress_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents TIM_Auto As System.Windows.Forms.Timer
	Public WithEvents TXT_Time As System.Windows.Forms.TextBox
	Public WithEvents TXT_Concentration_Iter As System.Windows.Forms.TextBox
	Public WithEvents TXT_Concentration_Out_Rel As System.Windows.Forms.TextBox
	Public WithEvents TXT_Concentration_Out_Abs As System.Windows.Forms.TextBox
	Public WithEvents LBL_Concentration As System.Windows.Forms.Label
	Public WithEvents FRM_ConcIter As System.Windows.Forms.Panel
	Public WithEvents PRG_Transient As System.Windows.Forms.ProgressBar
	Public WithEvents LBL_PercentComplete As System.Windows.Forms.Label
	Public WithEvents FRM_Transient As System.Windows.Forms.GroupBox
	Public WithEvents TXT_Cost As System.Windows.Forms.TextBox
	Public WithEvents TXT_Opt_Iter As System.Windows.Forms.TextBox
	Public WithEvents TXT_BestCost As System.Windows.Forms.TextBox
	Public WithEvents LBL_CostHeader As System.Windows.Forms.Label
	Public WithEvents LBL_Optimization As System.Windows.Forms.Label
	Public WithEvents LBL_BestCostHeader As System.Windows.Forms.Label
	Public WithEvents FRM_OptIter As CodeBase.AFTPanel
    Public WithEvents TXT_TH_Out_Rel As System.Windows.Forms.TextBox
    Public WithEvents TXT_TH_Out_Abs As System.Windows.Forms.TextBox
    Public WithEvents TXT_TH_Iter As System.Windows.Forms.TextBox
    Public WithEvents LBL_TemperatureEnthalpy As System.Windows.Forms.Label
    Public WithEvents FRM_TemperatureIter As System.Windows.Forms.Panel
    Public WithEvents TXT_Q_Out_Rel As System.Windows.Forms.TextBox
    Public WithEvents TXT_Q_Iter As System.Windows.Forms.TextBox
    Public WithEvents TXT_Q_Out_Abs As System.Windows.Forms.TextBox
    Public WithEvents LBL_Flow As System.Windows.Forms.Label
    Public WithEvents FRM_FlowIter As System.Windows.Forms.Panel
    Public WithEvents TXT_P_Out_Rel As System.Windows.Forms.TextBox
    Public WithEvents TXT_P_Iter As System.Windows.Forms.TextBox
    Public WithEvents TXT_P_Out_Abs As System.Windows.Forms.TextBox
    Public WithEvents LBL_Pressure As System.Windows.Forms.Label
    Public WithEvents FRM_PressureIter As System.Windows.Forms.Panel
    Public WithEvents LST_Message As System.Windows.Forms.ListBox
    Public WithEvents BTN_ViewOutput As System.Windows.Forms.Button
    Public WithEvents BTN_ViewWorkspace As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Pause As System.Windows.Forms.Button
    Public WithEvents LBL_TolAbs As System.Windows.Forms.Label
    Public WithEvents LBL_Iter As System.Windows.Forms.Label
    Public WithEvents LBL_TolRel As System.Windows.Forms.Label
    Public WithEvents FRM_SolverControls As System.Windows.Forms.Panel
    Public WithEvents LBL_Solution As System.Windows.Forms.Label
    Public WithEvents LBL_Solutionheader As System.Windows.Forms.Label
    Public WithEvents LBL_TransientInfoHeader As System.Windows.Forms.Label
    Public WithEvents LBL_TransientInfo As System.Windows.Forms.Label
    Public WithEvents LBL_OptObj As System.Windows.Forms.Label
    Public WithEvents LBL_OptMethodHeader As System.Windows.Forms.Label
    Public WithEvents LBL_OptMethod As System.Windows.Forms.Label
    Public WithEvents LBL_OptObjHeader As System.Windows.Forms.Label
    Public WithEvents IMG_AppIcon As System.Windows.Forms.PictureBox
    Public WithEvents LBL_RelaxationHeader As System.Windows.Forms.Label
    Public WithEvents LBL_Relaxation As System.Windows.Forms.Label
    Public WithEvents LBL_TimeHeader As System.Windows.Forms.Label
    Public WithEvents LBL_MaxIter As System.Windows.Forms.Label
    Public WithEvents LBL_MaxIterHeader As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SolutionProgress_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_SlowRunWarning = New System.Windows.Forms.Button
        Me.TIM_Auto = New System.Windows.Forms.Timer(Me.components)
        Me.TXT_Time = New System.Windows.Forms.TextBox
        Me.FRM_SolverControls = New System.Windows.Forms.Panel
        Me.PNL_ViewResultsButtons = New System.Windows.Forms.Panel
        Me.PIC_ButtonImage = New System.Windows.Forms.PictureBox
        Me.BTN_OtherActions = New System.Windows.Forms.Button
        Me.BTN_Pause = New System.Windows.Forms.Button
        Me.BTN_ViewGraphs = New System.Windows.Forms.Button
        Me.BTN_ViewOutput = New System.Windows.Forms.Button
        Me.BTN_ViewWorkspace = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.FRM_ConcIter = New System.Windows.Forms.Panel
        Me.TXT_Concentration_Iter = New System.Windows.Forms.TextBox
        Me.TXT_Concentration_Out_Rel = New System.Windows.Forms.TextBox
        Me.TXT_Concentration_Out_Abs = New System.Windows.Forms.TextBox
        Me.LBL_Concentration = New System.Windows.Forms.Label
        Me.FRM_Transient = New System.Windows.Forms.GroupBox
        Me.LBL_TransientTimeStep = New System.Windows.Forms.Label
        Me.LBL_SSPulseTol = New System.Windows.Forms.Label
        Me.TXT_SSPulseTolValue = New System.Windows.Forms.TextBox
        Me.TXT_SSPulseRunNumber = New System.Windows.Forms.TextBox
        Me.PRG_Transient = New System.Windows.Forms.ProgressBar
        Me.LBL_PercentComplete = New System.Windows.Forms.Label
        Me.FRM_TemperatureIter = New System.Windows.Forms.Panel
        Me.TXT_TH_Out_Rel = New System.Windows.Forms.TextBox
        Me.TXT_TH_Out_Abs = New System.Windows.Forms.TextBox
        Me.TXT_TH_Iter = New System.Windows.Forms.TextBox
        Me.LBL_TemperatureEnthalpy = New System.Windows.Forms.Label
        Me.FRM_FlowIter = New System.Windows.Forms.Panel
        Me.TXT_Q_Out_Rel = New System.Windows.Forms.TextBox
        Me.TXT_Q_Iter = New System.Windows.Forms.TextBox
        Me.TXT_Q_Out_Abs = New System.Windows.Forms.TextBox
        Me.LBL_Flow = New System.Windows.Forms.Label
        Me.FRM_PressureIter = New System.Windows.Forms.Panel
        Me.TXT_P_Out_Rel = New System.Windows.Forms.TextBox
        Me.TXT_P_Iter = New System.Windows.Forms.TextBox
        Me.TXT_P_Out_Abs = New System.Windows.Forms.TextBox
        Me.LBL_Pressure = New System.Windows.Forms.Label
        Me.LST_Message = New System.Windows.Forms.ListBox
        Me.LBL_TolAbs = New System.Windows.Forms.Label
        Me.LBL_Iter = New System.Windows.Forms.Label
        Me.LBL_TolRel = New System.Windows.Forms.Label
        Me.FRM_OptIter = New CodeBase.AFTPanel
        Me.TXT_Cost = New System.Windows.Forms.TextBox
        Me.TXT_Opt_Iter = New System.Windows.Forms.TextBox
        Me.TXT_BestCost = New System.Windows.Forms.TextBox
        Me.LBL_CostHeader = New System.Windows.Forms.Label
        Me.LBL_Optimization = New System.Windows.Forms.Label
        Me.LBL_BestCostHeader = New System.Windows.Forms.Label
        Me.LBL_Solution = New System.Windows.Forms.Label
        Me.LBL_Solutionheader = New System.Windows.Forms.Label
        Me.LBL_TransientInfoHeader = New System.Windows.Forms.Label
        Me.LBL_TransientInfo = New System.Windows.Forms.Label
        Me.LBL_OptObj = New System.Windows.Forms.Label
        Me.LBL_OptMethodHeader = New System.Windows.Forms.Label
        Me.LBL_OptMethod = New System.Windows.Forms.Label
        Me.LBL_OptObjHeader = New System.Windows.Forms.Label
        Me.IMG_AppIcon = New System.Windows.Forms.PictureBox
        Me.LBL_RelaxationHeader = New System.Windows.Forms.Label
        Me.LBL_Relaxation = New System.Windows.Forms.Label
        Me.LBL_TimeHeader = New System.Windows.Forms.Label
        Me.LBL_MaxIter = New System.Windows.Forms.Label
        Me.LBL_MaxIterHeader = New System.Windows.Forms.Label
        Me.cmOtherActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsCreateCheckpoint = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsSolutionControl = New System.Windows.Forms.ToolStripMenuItem
        Me.tsTransientControl = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsSizingControl = New System.Windows.Forms.ToolStripMenuItem
        Me.tsAcceptSizing = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsHistory = New System.Windows.Forms.ToolStripMenuItem
        Me.tsHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.TXT_EstimatedTimeToDone = New System.Windows.Forms.TextBox
        Me.LBL_EstimatedTimeToDone = New System.Windows.Forms.Label
        Me.IMG_SlowRunWarning = New System.Windows.Forms.PictureBox
        Me.PNL_LongRuntimeFlyoutSpace = New System.Windows.Forms.Panel
        Me.FLY_LongRuntime = New DevExpress.Utils.FlyoutPanel
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl
        Me.PNL_LongRuntimeInfo = New System.Windows.Forms.Panel
        Me.LBL_LongRuntimeReasons = New DevExpress.XtraEditors.LabelControl
        Me.IMG_FlyoutState = New System.Windows.Forms.PictureBox
        Me.FRM_SolverControls.SuspendLayout()
        Me.PNL_ViewResultsButtons.SuspendLayout()
        CType(Me.PIC_ButtonImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_ConcIter.SuspendLayout()
        Me.FRM_Transient.SuspendLayout()
        Me.FRM_TemperatureIter.SuspendLayout()
        Me.FRM_FlowIter.SuspendLayout()
        Me.FRM_PressureIter.SuspendLayout()
        Me.FRM_OptIter.SuspendLayout()
        CType(Me.IMG_AppIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmOtherActions.SuspendLayout()
        CType(Me.IMG_SlowRunWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLY_LongRuntime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_LongRuntime.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        Me.PNL_LongRuntimeInfo.SuspendLayout()
        CType(Me.IMG_FlyoutState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_SlowRunWarning
        '
        Me.BTN_SlowRunWarning.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SlowRunWarning.FlatAppearance.BorderSize = 0
        Me.BTN_SlowRunWarning.Image = My.Resources.Resources.aft16_warning_redTriangle
        Me.BTN_SlowRunWarning.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.BTN_SlowRunWarning.Location = New System.Drawing.Point(600, 40)
        Me.BTN_SlowRunWarning.Name = "BTN_SlowRunWarning"
        Me.BTN_SlowRunWarning.Size = New System.Drawing.Size(45, 23)
        Me.BTN_SlowRunWarning.TabIndex = 61
        Me.BTN_SlowRunWarning.Text = ">>"
        Me.BTN_SlowRunWarning.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.BTN_SlowRunWarning, "The model is estimated to have a long run time. Click here to see potential solut" & _
                "ions.")
        Me.BTN_SlowRunWarning.UseVisualStyleBackColor = False
        '
        'TIM_Auto
        '
        Me.TIM_Auto.Interval = 5000
        '
        'TXT_Time
        '
        Me.TXT_Time.AcceptsReturn = True
        Me.TXT_Time.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Time.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Time.ForeColor = System.Drawing.Color.Black
        Me.TXT_Time.Location = New System.Drawing.Point(520, 8)
        Me.TXT_Time.MaxLength = 0
        Me.TXT_Time.Name = "TXT_Time"
        Me.TXT_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Time.Size = New System.Drawing.Size(75, 20)
        Me.TXT_Time.TabIndex = 4
        Me.TXT_Time.Text = "0"
        Me.TXT_Time.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FRM_SolverControls
        '
        Me.FRM_SolverControls.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SolverControls.Controls.Add(Me.PNL_ViewResultsButtons)
        Me.FRM_SolverControls.Controls.Add(Me.FRM_ConcIter)
        Me.FRM_SolverControls.Controls.Add(Me.FRM_Transient)
        Me.FRM_SolverControls.Controls.Add(Me.FRM_TemperatureIter)
        Me.FRM_SolverControls.Controls.Add(Me.FRM_FlowIter)
        Me.FRM_SolverControls.Controls.Add(Me.FRM_PressureIter)
        Me.FRM_SolverControls.Controls.Add(Me.LST_Message)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_TolAbs)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_Iter)
        Me.FRM_SolverControls.Controls.Add(Me.LBL_TolRel)
        Me.FRM_SolverControls.Controls.Add(Me.FRM_OptIter)
        Me.FRM_SolverControls.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_SolverControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FRM_SolverControls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SolverControls.Location = New System.Drawing.Point(0, 114)
        Me.FRM_SolverControls.Name = "FRM_SolverControls"
        Me.FRM_SolverControls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SolverControls.Size = New System.Drawing.Size(657, 449)
        Me.FRM_SolverControls.TabIndex = 36
        '
        'PNL_ViewResultsButtons
        '
        Me.PNL_ViewResultsButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.PIC_ButtonImage)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_OtherActions)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_Pause)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_ViewGraphs)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_ViewOutput)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_ViewWorkspace)
        Me.PNL_ViewResultsButtons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_ViewResultsButtons.Location = New System.Drawing.Point(20, 392)
        Me.PNL_ViewResultsButtons.Name = "PNL_ViewResultsButtons"
        Me.PNL_ViewResultsButtons.Size = New System.Drawing.Size(619, 54)
        Me.PNL_ViewResultsButtons.TabIndex = 56
        '
        'PIC_ButtonImage
        '
        Me.PIC_ButtonImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PIC_ButtonImage.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_ButtonImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.PIC_ButtonImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PIC_ButtonImage.Image = CType(resources.GetObject("PIC_ButtonImage.Image"), System.Drawing.Image)
        Me.PIC_ButtonImage.Location = New System.Drawing.Point(58, 23)
        Me.PIC_ButtonImage.Name = "PIC_ButtonImage"
        Me.PIC_ButtonImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PIC_ButtonImage.Size = New System.Drawing.Size(14, 9)
        Me.PIC_ButtonImage.TabIndex = 129
        Me.PIC_ButtonImage.TabStop = False
        '
        'BTN_OtherActions
        '
        Me.BTN_OtherActions.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OtherActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OtherActions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OtherActions.Location = New System.Drawing.Point(0, 4)
        Me.BTN_OtherActions.Name = "BTN_OtherActions"
        Me.BTN_OtherActions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OtherActions.Size = New System.Drawing.Size(80, 47)
        Me.BTN_OtherActions.TabIndex = 5
        Me.BTN_OtherActions.Text = "&Other       Actions    "
        Me.BTN_OtherActions.UseVisualStyleBackColor = False
        '
        'BTN_Pause
        '
        Me.BTN_Pause.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Pause.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Pause.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Pause.Image = My.Resources.Resources.Media_Controls_Pause
        Me.BTN_Pause.Location = New System.Drawing.Point(86, 4)
        Me.BTN_Pause.Name = "BTN_Pause"
        Me.BTN_Pause.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Pause.Size = New System.Drawing.Size(80, 47)
        Me.BTN_Pause.TabIndex = 2
        Me.BTN_Pause.Text = "&Pause"
        Me.BTN_Pause.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Pause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_Pause.UseVisualStyleBackColor = False
        '
        'BTN_ViewGraphs
        '
        Me.BTN_ViewGraphs.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ViewGraphs.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ViewGraphs.Enabled = False
        Me.BTN_ViewGraphs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ViewGraphs.Image = My.Resources.Resources.aft16_chart_curve
        Me.BTN_ViewGraphs.Location = New System.Drawing.Point(292, 4)
        Me.BTN_ViewGraphs.Name = "BTN_ViewGraphs"
        Me.BTN_ViewGraphs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ViewGraphs.Size = New System.Drawing.Size(105, 47)
        Me.BTN_ViewGraphs.TabIndex = 4
        Me.BTN_ViewGraphs.Text = "&Graph Results..."
        Me.BTN_ViewGraphs.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_ViewGraphs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_ViewGraphs.UseVisualStyleBackColor = False
        '
        'BTN_ViewOutput
        '
        Me.BTN_ViewOutput.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ViewOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ViewOutput.Enabled = False
        Me.BTN_ViewOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ViewOutput.Image = My.Resources.Resources.aft16_Datasheet_View
        Me.BTN_ViewOutput.Location = New System.Drawing.Point(514, 4)
        Me.BTN_ViewOutput.Name = "BTN_ViewOutput"
        Me.BTN_ViewOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ViewOutput.Size = New System.Drawing.Size(105, 47)
        Me.BTN_ViewOutput.TabIndex = 1
        Me.BTN_ViewOutput.Text = "   &Output..."
        Me.BTN_ViewOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_ViewOutput.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_ViewOutput.UseVisualStyleBackColor = False
        '
        'BTN_ViewWorkspace
        '
        Me.BTN_ViewWorkspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ViewWorkspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ViewWorkspace.Enabled = False
        Me.BTN_ViewWorkspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ViewWorkspace.Image = My.Resources.Resources.aft16_hammer
        Me.BTN_ViewWorkspace.Location = New System.Drawing.Point(403, 4)
        Me.BTN_ViewWorkspace.Name = "BTN_ViewWorkspace"
        Me.BTN_ViewWorkspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ViewWorkspace.Size = New System.Drawing.Size(105, 47)
        Me.BTN_ViewWorkspace.TabIndex = 3
        Me.BTN_ViewWorkspace.Text = "&Workspace..."
        Me.BTN_ViewWorkspace.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_ViewWorkspace.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_ViewWorkspace.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.ti_tb_P_Delete
        Me.BTN_Cancel.Location = New System.Drawing.Point(172, 4)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(80, 47)
        Me.BTN_Cancel.TabIndex = 0
        Me.BTN_Cancel.Text = "&Cancel"
        Me.BTN_Cancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Cancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'FRM_ConcIter
        '
        Me.FRM_ConcIter.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ConcIter.Controls.Add(Me.TXT_Concentration_Iter)
        Me.FRM_ConcIter.Controls.Add(Me.TXT_Concentration_Out_Rel)
        Me.FRM_ConcIter.Controls.Add(Me.TXT_Concentration_Out_Abs)
        Me.FRM_ConcIter.Controls.Add(Me.LBL_Concentration)
        Me.FRM_ConcIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_ConcIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ConcIter.Location = New System.Drawing.Point(20, 141)
        Me.FRM_ConcIter.Name = "FRM_ConcIter"
        Me.FRM_ConcIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ConcIter.Size = New System.Drawing.Size(619, 31)
        Me.FRM_ConcIter.TabIndex = 55
        '
        'TXT_Concentration_Iter
        '
        Me.TXT_Concentration_Iter.AcceptsReturn = True
        Me.TXT_Concentration_Iter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Iter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Iter.ForeColor = System.Drawing.Color.Black
        Me.TXT_Concentration_Iter.Location = New System.Drawing.Point(515, 2)
        Me.TXT_Concentration_Iter.MaxLength = 0
        Me.TXT_Concentration_Iter.Name = "TXT_Concentration_Iter"
        Me.TXT_Concentration_Iter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Iter.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Concentration_Iter.TabIndex = 58
        '
        'TXT_Concentration_Out_Rel
        '
        Me.TXT_Concentration_Out_Rel.AcceptsReturn = True
        Me.TXT_Concentration_Out_Rel.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Out_Rel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Out_Rel.ForeColor = System.Drawing.Color.Black
        Me.TXT_Concentration_Out_Rel.Location = New System.Drawing.Point(406, 2)
        Me.TXT_Concentration_Out_Rel.MaxLength = 0
        Me.TXT_Concentration_Out_Rel.Name = "TXT_Concentration_Out_Rel"
        Me.TXT_Concentration_Out_Rel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Out_Rel.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Concentration_Out_Rel.TabIndex = 57
        '
        'TXT_Concentration_Out_Abs
        '
        Me.TXT_Concentration_Out_Abs.AcceptsReturn = True
        Me.TXT_Concentration_Out_Abs.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Out_Abs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Out_Abs.ForeColor = System.Drawing.Color.Black
        Me.TXT_Concentration_Out_Abs.Location = New System.Drawing.Point(298, 2)
        Me.TXT_Concentration_Out_Abs.MaxLength = 0
        Me.TXT_Concentration_Out_Abs.Name = "TXT_Concentration_Out_Abs"
        Me.TXT_Concentration_Out_Abs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Out_Abs.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Concentration_Out_Abs.TabIndex = 56
        '
        'LBL_Concentration
        '
        Me.LBL_Concentration.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Concentration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Concentration.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Concentration.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Concentration.Location = New System.Drawing.Point(1, 2)
        Me.LBL_Concentration.Name = "LBL_Concentration"
        Me.LBL_Concentration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Concentration.Size = New System.Drawing.Size(290, 29)
        Me.LBL_Concentration.TabIndex = 59
        '
        'FRM_Transient
        '
        Me.FRM_Transient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Transient.Controls.Add(Me.LBL_TransientTimeStep)
        Me.FRM_Transient.Controls.Add(Me.LBL_SSPulseTol)
        Me.FRM_Transient.Controls.Add(Me.TXT_SSPulseTolValue)
        Me.FRM_Transient.Controls.Add(Me.TXT_SSPulseRunNumber)
        Me.FRM_Transient.Controls.Add(Me.PRG_Transient)
        Me.FRM_Transient.Controls.Add(Me.LBL_PercentComplete)
        Me.FRM_Transient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Transient.Location = New System.Drawing.Point(20, 188)
        Me.FRM_Transient.Name = "FRM_Transient"
        Me.FRM_Transient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Transient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Transient.Size = New System.Drawing.Size(616, 54)
        Me.FRM_Transient.TabIndex = 47
        Me.FRM_Transient.TabStop = False
        Me.FRM_Transient.Text = "Transient"
        '
        'LBL_TransientTimeStep
        '
        Me.LBL_TransientTimeStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_TransientTimeStep.Location = New System.Drawing.Point(485, -3)
        Me.LBL_TransientTimeStep.Name = "LBL_TransientTimeStep"
        Me.LBL_TransientTimeStep.Size = New System.Drawing.Size(117, 20)
        Me.LBL_TransientTimeStep.TabIndex = 53
        Me.LBL_TransientTimeStep.Text = "(Time Step: 0)"
        Me.LBL_TransientTimeStep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_SSPulseTol
        '
        Me.LBL_SSPulseTol.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SSPulseTol.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SSPulseTol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SSPulseTol.Location = New System.Drawing.Point(67, 60)
        Me.LBL_SSPulseTol.Name = "LBL_SSPulseTol"
        Me.LBL_SSPulseTol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SSPulseTol.Size = New System.Drawing.Size(331, 20)
        Me.LBL_SSPulseTol.TabIndex = 52
        Me.LBL_SSPulseTol.Text = "Steady-State Pulsation: Tolerance Value Relative Change"
        Me.LBL_SSPulseTol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LBL_SSPulseTol.Visible = False
        '
        'TXT_SSPulseTolValue
        '
        Me.TXT_SSPulseTolValue.AcceptsReturn = True
        Me.TXT_SSPulseTolValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SSPulseTolValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SSPulseTolValue.ForeColor = System.Drawing.Color.Black
        Me.TXT_SSPulseTolValue.Location = New System.Drawing.Point(407, 60)
        Me.TXT_SSPulseTolValue.MaxLength = 0
        Me.TXT_SSPulseTolValue.Name = "TXT_SSPulseTolValue"
        Me.TXT_SSPulseTolValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SSPulseTolValue.Size = New System.Drawing.Size(100, 20)
        Me.TXT_SSPulseTolValue.TabIndex = 50
        Me.TXT_SSPulseTolValue.Visible = False
        '
        'TXT_SSPulseRunNumber
        '
        Me.TXT_SSPulseRunNumber.AcceptsReturn = True
        Me.TXT_SSPulseRunNumber.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SSPulseRunNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SSPulseRunNumber.ForeColor = System.Drawing.Color.Black
        Me.TXT_SSPulseRunNumber.Location = New System.Drawing.Point(516, 60)
        Me.TXT_SSPulseRunNumber.MaxLength = 0
        Me.TXT_SSPulseRunNumber.Name = "TXT_SSPulseRunNumber"
        Me.TXT_SSPulseRunNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SSPulseRunNumber.Size = New System.Drawing.Size(86, 20)
        Me.TXT_SSPulseRunNumber.TabIndex = 51
        Me.TXT_SSPulseRunNumber.Visible = False
        '
        'PRG_Transient
        '
        Me.PRG_Transient.Location = New System.Drawing.Point(15, 23)
        Me.PRG_Transient.Name = "PRG_Transient"
        Me.PRG_Transient.Size = New System.Drawing.Size(556, 19)
        Me.PRG_Transient.TabIndex = 48
        '
        'LBL_PercentComplete
        '
        Me.LBL_PercentComplete.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PercentComplete.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PercentComplete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PercentComplete.Location = New System.Drawing.Point(573, 24)
        Me.LBL_PercentComplete.Name = "LBL_PercentComplete"
        Me.LBL_PercentComplete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PercentComplete.Size = New System.Drawing.Size(39, 17)
        Me.LBL_PercentComplete.TabIndex = 49
        Me.LBL_PercentComplete.Text = "0%"
        Me.LBL_PercentComplete.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FRM_TemperatureIter
        '
        Me.FRM_TemperatureIter.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TemperatureIter.Controls.Add(Me.TXT_TH_Out_Rel)
        Me.FRM_TemperatureIter.Controls.Add(Me.TXT_TH_Out_Abs)
        Me.FRM_TemperatureIter.Controls.Add(Me.TXT_TH_Iter)
        Me.FRM_TemperatureIter.Controls.Add(Me.LBL_TemperatureEnthalpy)
        Me.FRM_TemperatureIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_TemperatureIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TemperatureIter.Location = New System.Drawing.Point(20, 105)
        Me.FRM_TemperatureIter.Name = "FRM_TemperatureIter"
        Me.FRM_TemperatureIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TemperatureIter.Size = New System.Drawing.Size(619, 31)
        Me.FRM_TemperatureIter.TabIndex = 41
        '
        'TXT_TH_Out_Rel
        '
        Me.TXT_TH_Out_Rel.AcceptsReturn = True
        Me.TXT_TH_Out_Rel.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_TH_Out_Rel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_TH_Out_Rel.ForeColor = System.Drawing.Color.Black
        Me.TXT_TH_Out_Rel.Location = New System.Drawing.Point(406, 3)
        Me.TXT_TH_Out_Rel.MaxLength = 0
        Me.TXT_TH_Out_Rel.Name = "TXT_TH_Out_Rel"
        Me.TXT_TH_Out_Rel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_TH_Out_Rel.Size = New System.Drawing.Size(100, 20)
        Me.TXT_TH_Out_Rel.TabIndex = 12
        '
        'TXT_TH_Out_Abs
        '
        Me.TXT_TH_Out_Abs.AcceptsReturn = True
        Me.TXT_TH_Out_Abs.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_TH_Out_Abs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_TH_Out_Abs.ForeColor = System.Drawing.Color.Black
        Me.TXT_TH_Out_Abs.Location = New System.Drawing.Point(298, 3)
        Me.TXT_TH_Out_Abs.MaxLength = 0
        Me.TXT_TH_Out_Abs.Name = "TXT_TH_Out_Abs"
        Me.TXT_TH_Out_Abs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_TH_Out_Abs.Size = New System.Drawing.Size(100, 20)
        Me.TXT_TH_Out_Abs.TabIndex = 11
        '
        'TXT_TH_Iter
        '
        Me.TXT_TH_Iter.AcceptsReturn = True
        Me.TXT_TH_Iter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_TH_Iter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_TH_Iter.ForeColor = System.Drawing.Color.Black
        Me.TXT_TH_Iter.Location = New System.Drawing.Point(515, 3)
        Me.TXT_TH_Iter.MaxLength = 0
        Me.TXT_TH_Iter.Name = "TXT_TH_Iter"
        Me.TXT_TH_Iter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_TH_Iter.Size = New System.Drawing.Size(100, 20)
        Me.TXT_TH_Iter.TabIndex = 13
        '
        'LBL_TemperatureEnthalpy
        '
        Me.LBL_TemperatureEnthalpy.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TemperatureEnthalpy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_TemperatureEnthalpy.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TemperatureEnthalpy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TemperatureEnthalpy.Location = New System.Drawing.Point(1, 2)
        Me.LBL_TemperatureEnthalpy.Name = "LBL_TemperatureEnthalpy"
        Me.LBL_TemperatureEnthalpy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TemperatureEnthalpy.Size = New System.Drawing.Size(289, 29)
        Me.LBL_TemperatureEnthalpy.TabIndex = 42
        '
        'FRM_FlowIter
        '
        Me.FRM_FlowIter.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_FlowIter.Controls.Add(Me.TXT_Q_Out_Rel)
        Me.FRM_FlowIter.Controls.Add(Me.TXT_Q_Iter)
        Me.FRM_FlowIter.Controls.Add(Me.TXT_Q_Out_Abs)
        Me.FRM_FlowIter.Controls.Add(Me.LBL_Flow)
        Me.FRM_FlowIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_FlowIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_FlowIter.Location = New System.Drawing.Point(20, 71)
        Me.FRM_FlowIter.Name = "FRM_FlowIter"
        Me.FRM_FlowIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_FlowIter.Size = New System.Drawing.Size(619, 32)
        Me.FRM_FlowIter.TabIndex = 39
        '
        'TXT_Q_Out_Rel
        '
        Me.TXT_Q_Out_Rel.AcceptsReturn = True
        Me.TXT_Q_Out_Rel.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Q_Out_Rel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Q_Out_Rel.ForeColor = System.Drawing.Color.Black
        Me.TXT_Q_Out_Rel.Location = New System.Drawing.Point(406, 3)
        Me.TXT_Q_Out_Rel.MaxLength = 0
        Me.TXT_Q_Out_Rel.Name = "TXT_Q_Out_Rel"
        Me.TXT_Q_Out_Rel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Q_Out_Rel.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Q_Out_Rel.TabIndex = 9
        '
        'TXT_Q_Iter
        '
        Me.TXT_Q_Iter.AcceptsReturn = True
        Me.TXT_Q_Iter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Q_Iter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Q_Iter.ForeColor = System.Drawing.Color.Black
        Me.TXT_Q_Iter.Location = New System.Drawing.Point(515, 3)
        Me.TXT_Q_Iter.MaxLength = 0
        Me.TXT_Q_Iter.Name = "TXT_Q_Iter"
        Me.TXT_Q_Iter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Q_Iter.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Q_Iter.TabIndex = 10
        '
        'TXT_Q_Out_Abs
        '
        Me.TXT_Q_Out_Abs.AcceptsReturn = True
        Me.TXT_Q_Out_Abs.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Q_Out_Abs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Q_Out_Abs.ForeColor = System.Drawing.Color.Black
        Me.TXT_Q_Out_Abs.Location = New System.Drawing.Point(298, 3)
        Me.TXT_Q_Out_Abs.MaxLength = 0
        Me.TXT_Q_Out_Abs.Name = "TXT_Q_Out_Abs"
        Me.TXT_Q_Out_Abs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Q_Out_Abs.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Q_Out_Abs.TabIndex = 8
        '
        'LBL_Flow
        '
        Me.LBL_Flow.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Flow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Flow.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Flow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Flow.Location = New System.Drawing.Point(1, 2)
        Me.LBL_Flow.Name = "LBL_Flow"
        Me.LBL_Flow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Flow.Size = New System.Drawing.Size(289, 29)
        Me.LBL_Flow.TabIndex = 40
        '
        'FRM_PressureIter
        '
        Me.FRM_PressureIter.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_PressureIter.Controls.Add(Me.TXT_P_Out_Rel)
        Me.FRM_PressureIter.Controls.Add(Me.TXT_P_Iter)
        Me.FRM_PressureIter.Controls.Add(Me.TXT_P_Out_Abs)
        Me.FRM_PressureIter.Controls.Add(Me.LBL_Pressure)
        Me.FRM_PressureIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_PressureIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_PressureIter.Location = New System.Drawing.Point(20, 36)
        Me.FRM_PressureIter.Name = "FRM_PressureIter"
        Me.FRM_PressureIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_PressureIter.Size = New System.Drawing.Size(619, 32)
        Me.FRM_PressureIter.TabIndex = 37
        '
        'TXT_P_Out_Rel
        '
        Me.TXT_P_Out_Rel.AcceptsReturn = True
        Me.TXT_P_Out_Rel.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_P_Out_Rel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_P_Out_Rel.ForeColor = System.Drawing.Color.Black
        Me.TXT_P_Out_Rel.Location = New System.Drawing.Point(406, 3)
        Me.TXT_P_Out_Rel.MaxLength = 0
        Me.TXT_P_Out_Rel.Name = "TXT_P_Out_Rel"
        Me.TXT_P_Out_Rel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_P_Out_Rel.Size = New System.Drawing.Size(100, 20)
        Me.TXT_P_Out_Rel.TabIndex = 6
        '
        'TXT_P_Iter
        '
        Me.TXT_P_Iter.AcceptsReturn = True
        Me.TXT_P_Iter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_P_Iter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_P_Iter.ForeColor = System.Drawing.Color.Black
        Me.TXT_P_Iter.Location = New System.Drawing.Point(515, 3)
        Me.TXT_P_Iter.MaxLength = 0
        Me.TXT_P_Iter.Name = "TXT_P_Iter"
        Me.TXT_P_Iter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_P_Iter.Size = New System.Drawing.Size(100, 20)
        Me.TXT_P_Iter.TabIndex = 7
        '
        'TXT_P_Out_Abs
        '
        Me.TXT_P_Out_Abs.AcceptsReturn = True
        Me.TXT_P_Out_Abs.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_P_Out_Abs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_P_Out_Abs.ForeColor = System.Drawing.Color.Black
        Me.TXT_P_Out_Abs.Location = New System.Drawing.Point(298, 3)
        Me.TXT_P_Out_Abs.MaxLength = 0
        Me.TXT_P_Out_Abs.Name = "TXT_P_Out_Abs"
        Me.TXT_P_Out_Abs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_P_Out_Abs.Size = New System.Drawing.Size(100, 20)
        Me.TXT_P_Out_Abs.TabIndex = 5
        '
        'LBL_Pressure
        '
        Me.LBL_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pressure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure.Location = New System.Drawing.Point(1, 2)
        Me.LBL_Pressure.Name = "LBL_Pressure"
        Me.LBL_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure.Size = New System.Drawing.Size(289, 29)
        Me.LBL_Pressure.TabIndex = 38
        '
        'LST_Message
        '
        Me.LST_Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LST_Message.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Message.ForeColor = System.Drawing.Color.Blue
        Me.LST_Message.Items.AddRange(New Object() {"test"})
        Me.LST_Message.Location = New System.Drawing.Point(20, 257)
        Me.LST_Message.Name = "LST_Message"
        Me.LST_Message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Message.Size = New System.Drawing.Size(616, 134)
        Me.LST_Message.TabIndex = 44
        '
        'LBL_TolAbs
        '
        Me.LBL_TolAbs.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TolAbs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TolAbs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TolAbs.Location = New System.Drawing.Point(317, 7)
        Me.LBL_TolAbs.Name = "LBL_TolAbs"
        Me.LBL_TolAbs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TolAbs.Size = New System.Drawing.Size(105, 27)
        Me.LBL_TolAbs.TabIndex = 33
        Me.LBL_TolAbs.Text = "Absolute Tolerance Max Out of Tol."
        Me.LBL_TolAbs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_Iter
        '
        Me.LBL_Iter.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Iter.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Iter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Iter.Location = New System.Drawing.Point(545, 7)
        Me.LBL_Iter.Name = "LBL_Iter"
        Me.LBL_Iter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Iter.Size = New System.Drawing.Size(77, 27)
        Me.LBL_Iter.TabIndex = 35
        Me.LBL_Iter.Text = "Total Iterations"
        Me.LBL_Iter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_TolRel
        '
        Me.LBL_TolRel.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TolRel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TolRel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TolRel.Location = New System.Drawing.Point(425, 7)
        Me.LBL_TolRel.Name = "LBL_TolRel"
        Me.LBL_TolRel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TolRel.Size = New System.Drawing.Size(106, 27)
        Me.LBL_TolRel.TabIndex = 34
        Me.LBL_TolRel.Text = "Relative Tolerance Max Out of Tol."
        Me.LBL_TolRel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FRM_OptIter
        '
        Me.FRM_OptIter.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_OptIter.BorderColorDark = System.Drawing.SystemColors.ControlDark
        Me.FRM_OptIter.BorderColorLight = System.Drawing.SystemColors.ControlLight
        Me.FRM_OptIter.BorderShowBottom = False
        Me.FRM_OptIter.BorderShowLeft = False
        Me.FRM_OptIter.BorderShowRight = False
        Me.FRM_OptIter.Caption = ""
        Me.FRM_OptIter.Controls.Add(Me.TXT_Cost)
        Me.FRM_OptIter.Controls.Add(Me.TXT_Opt_Iter)
        Me.FRM_OptIter.Controls.Add(Me.TXT_BestCost)
        Me.FRM_OptIter.Controls.Add(Me.LBL_CostHeader)
        Me.FRM_OptIter.Controls.Add(Me.LBL_Optimization)
        Me.FRM_OptIter.Controls.Add(Me.LBL_BestCostHeader)
        Me.FRM_OptIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_OptIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_OptIter.GradientAngle = 90.0!
        Me.FRM_OptIter.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.FRM_OptIter.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.FRM_OptIter.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.FRM_OptIter.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.FRM_OptIter.Location = New System.Drawing.Point(20, 178)
        Me.FRM_OptIter.Name = "FRM_OptIter"
        Me.FRM_OptIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_OptIter.Size = New System.Drawing.Size(625, 44)
        Me.FRM_OptIter.TabIndex = 43
        Me.FRM_OptIter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TXT_Cost
        '
        Me.TXT_Cost.AcceptsReturn = True
        Me.TXT_Cost.BackColor = System.Drawing.SystemColors.Control
        Me.TXT_Cost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Cost.ForeColor = System.Drawing.Color.Black
        Me.TXT_Cost.Location = New System.Drawing.Point(407, 24)
        Me.TXT_Cost.MaxLength = 0
        Me.TXT_Cost.Name = "TXT_Cost"
        Me.TXT_Cost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Cost.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Cost.TabIndex = 15
        '
        'TXT_Opt_Iter
        '
        Me.TXT_Opt_Iter.AcceptsReturn = True
        Me.TXT_Opt_Iter.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Opt_Iter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Opt_Iter.ForeColor = System.Drawing.Color.Black
        Me.TXT_Opt_Iter.Location = New System.Drawing.Point(516, 24)
        Me.TXT_Opt_Iter.MaxLength = 0
        Me.TXT_Opt_Iter.Name = "TXT_Opt_Iter"
        Me.TXT_Opt_Iter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Opt_Iter.Size = New System.Drawing.Size(100, 20)
        Me.TXT_Opt_Iter.TabIndex = 16
        '
        'TXT_BestCost
        '
        Me.TXT_BestCost.AcceptsReturn = True
        Me.TXT_BestCost.BackColor = System.Drawing.SystemColors.Control
        Me.TXT_BestCost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_BestCost.ForeColor = System.Drawing.Color.Black
        Me.TXT_BestCost.Location = New System.Drawing.Point(298, 24)
        Me.TXT_BestCost.MaxLength = 0
        Me.TXT_BestCost.Name = "TXT_BestCost"
        Me.TXT_BestCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_BestCost.Size = New System.Drawing.Size(100, 20)
        Me.TXT_BestCost.TabIndex = 14
        '
        'LBL_CostHeader
        '
        Me.LBL_CostHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_CostHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CostHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CostHeader.Location = New System.Drawing.Point(406, 7)
        Me.LBL_CostHeader.Name = "LBL_CostHeader"
        Me.LBL_CostHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CostHeader.Size = New System.Drawing.Size(101, 14)
        Me.LBL_CostHeader.TabIndex = 52
        Me.LBL_CostHeader.Text = "Current Cost"
        Me.LBL_CostHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_Optimization
        '
        Me.LBL_Optimization.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Optimization.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Optimization.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Optimization.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Optimization.Location = New System.Drawing.Point(1, 13)
        Me.LBL_Optimization.Name = "LBL_Optimization"
        Me.LBL_Optimization.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Optimization.Size = New System.Drawing.Size(289, 29)
        Me.LBL_Optimization.TabIndex = 51
        '
        'LBL_BestCostHeader
        '
        Me.LBL_BestCostHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_BestCostHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BestCostHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BestCostHeader.Location = New System.Drawing.Point(294, 7)
        Me.LBL_BestCostHeader.Name = "LBL_BestCostHeader"
        Me.LBL_BestCostHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BestCostHeader.Size = New System.Drawing.Size(106, 14)
        Me.LBL_BestCostHeader.TabIndex = 50
        Me.LBL_BestCostHeader.Text = "Best Feasible Cost"
        Me.LBL_BestCostHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_Solution
        '
        Me.LBL_Solution.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Solution.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Solution.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Solution.Location = New System.Drawing.Point(134, 31)
        Me.LBL_Solution.Name = "LBL_Solution"
        Me.LBL_Solution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Solution.Size = New System.Drawing.Size(457, 17)
        Me.LBL_Solution.TabIndex = 54
        '
        'LBL_Solutionheader
        '
        Me.LBL_Solutionheader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Solutionheader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Solutionheader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Solutionheader.Location = New System.Drawing.Point(21, 31)
        Me.LBL_Solutionheader.Name = "LBL_Solutionheader"
        Me.LBL_Solutionheader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Solutionheader.Size = New System.Drawing.Size(93, 16)
        Me.LBL_Solutionheader.TabIndex = 53
        Me.LBL_Solutionheader.Text = "Solution Method:"
        '
        'LBL_TransientInfoHeader
        '
        Me.LBL_TransientInfoHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TransientInfoHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TransientInfoHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TransientInfoHeader.Location = New System.Drawing.Point(21, 65)
        Me.LBL_TransientInfoHeader.Name = "LBL_TransientInfoHeader"
        Me.LBL_TransientInfoHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TransientInfoHeader.Size = New System.Drawing.Size(117, 16)
        Me.LBL_TransientInfoHeader.TabIndex = 27
        Me.LBL_TransientInfoHeader.Text = "Transient Parameters:"
        '
        'LBL_TransientInfo
        '
        Me.LBL_TransientInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TransientInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TransientInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TransientInfo.Location = New System.Drawing.Point(134, 64)
        Me.LBL_TransientInfo.Name = "LBL_TransientInfo"
        Me.LBL_TransientInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TransientInfo.Size = New System.Drawing.Size(494, 16)
        Me.LBL_TransientInfo.TabIndex = 32
        '
        'LBL_OptObj
        '
        Me.LBL_OptObj.BackColor = System.Drawing.Color.Transparent
        Me.LBL_OptObj.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptObj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_OptObj.Location = New System.Drawing.Point(134, 82)
        Me.LBL_OptObj.Name = "LBL_OptObj"
        Me.LBL_OptObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptObj.Size = New System.Drawing.Size(494, 16)
        Me.LBL_OptObj.TabIndex = 29
        '
        'LBL_OptMethodHeader
        '
        Me.LBL_OptMethodHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_OptMethodHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptMethodHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_OptMethodHeader.Location = New System.Drawing.Point(21, 65)
        Me.LBL_OptMethodHeader.Name = "LBL_OptMethodHeader"
        Me.LBL_OptMethodHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptMethodHeader.Size = New System.Drawing.Size(113, 16)
        Me.LBL_OptMethodHeader.TabIndex = 30
        Me.LBL_OptMethodHeader.Text = "Sizing Method:"
        '
        'LBL_OptMethod
        '
        Me.LBL_OptMethod.BackColor = System.Drawing.Color.Transparent
        Me.LBL_OptMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_OptMethod.Location = New System.Drawing.Point(134, 64)
        Me.LBL_OptMethod.Name = "LBL_OptMethod"
        Me.LBL_OptMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptMethod.Size = New System.Drawing.Size(494, 16)
        Me.LBL_OptMethod.TabIndex = 46
        '
        'LBL_OptObjHeader
        '
        Me.LBL_OptObjHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_OptObjHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptObjHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_OptObjHeader.Location = New System.Drawing.Point(21, 83)
        Me.LBL_OptObjHeader.Name = "LBL_OptObjHeader"
        Me.LBL_OptObjHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptObjHeader.Size = New System.Drawing.Size(113, 16)
        Me.LBL_OptObjHeader.TabIndex = 28
        Me.LBL_OptObjHeader.Text = "Sizing Goal:"
        '
        'IMG_AppIcon
        '
        Me.IMG_AppIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_AppIcon.Location = New System.Drawing.Point(604, 6)
        Me.IMG_AppIcon.Name = "IMG_AppIcon"
        Me.IMG_AppIcon.Size = New System.Drawing.Size(32, 32)
        Me.IMG_AppIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IMG_AppIcon.TabIndex = 55
        Me.IMG_AppIcon.TabStop = False
        '
        'LBL_RelaxationHeader
        '
        Me.LBL_RelaxationHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_RelaxationHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RelaxationHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RelaxationHeader.Location = New System.Drawing.Point(21, 48)
        Me.LBL_RelaxationHeader.Name = "LBL_RelaxationHeader"
        Me.LBL_RelaxationHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RelaxationHeader.Size = New System.Drawing.Size(113, 16)
        Me.LBL_RelaxationHeader.TabIndex = 25
        Me.LBL_RelaxationHeader.Text = "Relaxation:"
        '
        'LBL_Relaxation
        '
        Me.LBL_Relaxation.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Relaxation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Relaxation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Relaxation.Location = New System.Drawing.Point(134, 48)
        Me.LBL_Relaxation.Name = "LBL_Relaxation"
        Me.LBL_Relaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Relaxation.Size = New System.Drawing.Size(494, 16)
        Me.LBL_Relaxation.TabIndex = 26
        '
        'LBL_TimeHeader
        '
        Me.LBL_TimeHeader.AutoSize = True
        Me.LBL_TimeHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TimeHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_TimeHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeHeader.Location = New System.Drawing.Point(456, 10)
        Me.LBL_TimeHeader.Name = "LBL_TimeHeader"
        Me.LBL_TimeHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeHeader.Size = New System.Drawing.Size(58, 15)
        Me.LBL_TimeHeader.TabIndex = 31
        Me.LBL_TimeHeader.Text = "Run Time:"
        Me.LBL_TimeHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LBL_MaxIter
        '
        Me.LBL_MaxIter.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MaxIter.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxIter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxIter.Location = New System.Drawing.Point(134, 13)
        Me.LBL_MaxIter.Name = "LBL_MaxIter"
        Me.LBL_MaxIter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxIter.Size = New System.Drawing.Size(98, 16)
        Me.LBL_MaxIter.TabIndex = 24
        '
        'LBL_MaxIterHeader
        '
        Me.LBL_MaxIterHeader.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MaxIterHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxIterHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxIterHeader.Location = New System.Drawing.Point(21, 13)
        Me.LBL_MaxIterHeader.Name = "LBL_MaxIterHeader"
        Me.LBL_MaxIterHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxIterHeader.Size = New System.Drawing.Size(113, 16)
        Me.LBL_MaxIterHeader.TabIndex = 23
        Me.LBL_MaxIterHeader.Text = "Maximum Iterations:"
        '
        'cmOtherActions
        '
        Me.cmOtherActions.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmOtherActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCreateCheckpoint, Me.ToolStripSeparator3, Me.tsSolutionControl, Me.tsTransientControl, Me.ToolStripSeparator1, Me.tsSizingControl, Me.tsAcceptSizing, Me.ToolStripSeparator2, Me.tsHistory, Me.tsHelp})
        Me.cmOtherActions.Name = "cmOtherActions"
        Me.cmOtherActions.Size = New System.Drawing.Size(194, 176)
        '
        'tsCreateCheckpoint
        '
        Me.tsCreateCheckpoint.Name = "tsCreateCheckpoint"
        Me.tsCreateCheckpoint.Size = New System.Drawing.Size(193, 22)
        Me.tsCreateCheckpoint.Text = "Create Checkpoint File"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(190, 6)
        '
        'tsSolutionControl
        '
        Me.tsSolutionControl.Name = "tsSolutionControl"
        Me.tsSolutionControl.Size = New System.Drawing.Size(193, 22)
        Me.tsSolutionControl.Text = "Solution Control..."
        '
        'tsTransientControl
        '
        Me.tsTransientControl.Name = "tsTransientControl"
        Me.tsTransientControl.Size = New System.Drawing.Size(193, 22)
        Me.tsTransientControl.Text = "Transient Control..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(190, 6)
        '
        'tsSizingControl
        '
        Me.tsSizingControl.Name = "tsSizingControl"
        Me.tsSizingControl.Size = New System.Drawing.Size(193, 22)
        Me.tsSizingControl.Text = "Sizing Control..."
        '
        'tsAcceptSizing
        '
        Me.tsAcceptSizing.Name = "tsAcceptSizing"
        Me.tsAcceptSizing.Size = New System.Drawing.Size(193, 22)
        Me.tsAcceptSizing.Text = "Accept Sizing..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(190, 6)
        '
        'tsHistory
        '
        Me.tsHistory.Name = "tsHistory"
        Me.tsHistory.Size = New System.Drawing.Size(193, 22)
        Me.tsHistory.Text = "History"
        '
        'tsHelp
        '
        Me.tsHelp.Name = "tsHelp"
        Me.tsHelp.Size = New System.Drawing.Size(193, 22)
        Me.tsHelp.Text = "Help"
        '
        'TXT_EstimatedTimeToDone
        '
        Me.TXT_EstimatedTimeToDone.AcceptsReturn = True
        Me.TXT_EstimatedTimeToDone.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_EstimatedTimeToDone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EstimatedTimeToDone.ForeColor = System.Drawing.Color.Black
        Me.TXT_EstimatedTimeToDone.Location = New System.Drawing.Point(520, 42)
        Me.TXT_EstimatedTimeToDone.MaxLength = 0
        Me.TXT_EstimatedTimeToDone.Name = "TXT_EstimatedTimeToDone"
        Me.TXT_EstimatedTimeToDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EstimatedTimeToDone.Size = New System.Drawing.Size(75, 20)
        Me.TXT_EstimatedTimeToDone.TabIndex = 56
        Me.TXT_EstimatedTimeToDone.Text = "Calculating..."
        Me.TXT_EstimatedTimeToDone.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TXT_EstimatedTimeToDone.Visible = False
        '
        'LBL_EstimatedTimeToDone
        '
        Me.LBL_EstimatedTimeToDone.BackColor = System.Drawing.Color.Transparent
        Me.LBL_EstimatedTimeToDone.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_EstimatedTimeToDone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EstimatedTimeToDone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LBL_EstimatedTimeToDone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EstimatedTimeToDone.Location = New System.Drawing.Point(380, 44)
        Me.LBL_EstimatedTimeToDone.Name = "LBL_EstimatedTimeToDone"
        Me.LBL_EstimatedTimeToDone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EstimatedTimeToDone.Size = New System.Drawing.Size(138, 15)
        Me.LBL_EstimatedTimeToDone.TabIndex = 57
        Me.LBL_EstimatedTimeToDone.Text = "Estimated Time Remaining:"
        Me.LBL_EstimatedTimeToDone.Visible = False
        '
        'IMG_SlowRunWarning
        '
        Me.IMG_SlowRunWarning.Image = My.Resources.Resources.aft16_warning_redTriangle
        Me.IMG_SlowRunWarning.Location = New System.Drawing.Point(604, 43)
        Me.IMG_SlowRunWarning.Name = "IMG_SlowRunWarning"
        Me.IMG_SlowRunWarning.Size = New System.Drawing.Size(21, 20)
        Me.IMG_SlowRunWarning.TabIndex = 58
        Me.IMG_SlowRunWarning.TabStop = False
        Me.IMG_SlowRunWarning.Visible = False
        '
        'PNL_LongRuntimeFlyoutSpace
        '
        Me.PNL_LongRuntimeFlyoutSpace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNL_LongRuntimeFlyoutSpace.BackColor = System.Drawing.SystemColors.Info
        Me.PNL_LongRuntimeFlyoutSpace.Location = New System.Drawing.Point(656, 0)
        Me.PNL_LongRuntimeFlyoutSpace.Name = "PNL_LongRuntimeFlyoutSpace"
        Me.PNL_LongRuntimeFlyoutSpace.Size = New System.Drawing.Size(200, 528)
        Me.PNL_LongRuntimeFlyoutSpace.TabIndex = 59
        '
        'FLY_LongRuntime
        '
        Me.FLY_LongRuntime.Controls.Add(Me.FlyoutPanelControl1)
        Me.FLY_LongRuntime.Location = New System.Drawing.Point(920, 6)
        Me.FLY_LongRuntime.Name = "FLY_LongRuntime"
        Me.FLY_LongRuntime.Options.AnchorType = CType(5, DevExpress.Utils.Win.PopupToolWindowAnchor)
        Me.FLY_LongRuntime.Options.AnimationType = CType(0, DevExpress.Utils.Win.PopupToolWindowAnimation)
        Me.FLY_LongRuntime.OwnerControl = Me.PNL_LongRuntimeFlyoutSpace
        Me.FLY_LongRuntime.Size = New System.Drawing.Size(200, 528)
        Me.FLY_LongRuntime.TabIndex = 60
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.Controls.Add(Me.PNL_LongRuntimeInfo)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.FLY_LongRuntime
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(200, 528)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'PNL_LongRuntimeInfo
        '
        Me.PNL_LongRuntimeInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PNL_LongRuntimeInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_LongRuntimeInfo.Controls.Add(Me.LBL_LongRuntimeReasons)
        Me.PNL_LongRuntimeInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_LongRuntimeInfo.Location = New System.Drawing.Point(2, 2)
        Me.PNL_LongRuntimeInfo.Name = "PNL_LongRuntimeInfo"
        Me.PNL_LongRuntimeInfo.Size = New System.Drawing.Size(196, 524)
        Me.PNL_LongRuntimeInfo.TabIndex = 0
        '
        'LBL_LongRuntimeReasons
        '
        Me.LBL_LongRuntimeReasons.AllowHtmlString = True
        Me.LBL_LongRuntimeReasons.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.LBL_LongRuntimeReasons.Appearance.Options.UseBackColor = True
        Me.LBL_LongRuntimeReasons.Appearance.Options.UseTextOptions = True
        Me.LBL_LongRuntimeReasons.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LBL_LongRuntimeReasons.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LBL_LongRuntimeReasons.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LBL_LongRuntimeReasons.AutoSizeMode = CType(1, DevExpress.XtraEditors.LabelAutoSizeMode)
        Me.LBL_LongRuntimeReasons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LBL_LongRuntimeReasons.Location = New System.Drawing.Point(0, 0)
        Me.LBL_LongRuntimeReasons.Name = "LBL_LongRuntimeReasons"
        Me.LBL_LongRuntimeReasons.Padding = New System.Windows.Forms.Padding(5)
        Me.LBL_LongRuntimeReasons.Size = New System.Drawing.Size(194, 522)
        Me.LBL_LongRuntimeReasons.TabIndex = 0
        Me.LBL_LongRuntimeReasons.Text = "reasons"
        '
        'IMG_FlyoutState
        '
        Me.IMG_FlyoutState.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_FlyoutState.Image = My.Resources.Resources.Media_Controls_Play
        Me.IMG_FlyoutState.Location = New System.Drawing.Point(624, 43)
        Me.IMG_FlyoutState.Name = "IMG_FlyoutState"
        Me.IMG_FlyoutState.Size = New System.Drawing.Size(16, 16)
        Me.IMG_FlyoutState.TabIndex = 62
        Me.IMG_FlyoutState.TabStop = False
        Me.IMG_FlyoutState.Visible = False
        '
        'SolutionProgress_Form
        '
        Me.AcceptButton = Me.BTN_ViewOutput
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(657, 563)
        Me.ControlBox = False
        Me.Controls.Add(Me.IMG_FlyoutState)
        Me.Controls.Add(Me.BTN_SlowRunWarning)
        Me.Controls.Add(Me.FLY_LongRuntime)
        Me.Controls.Add(Me.PNL_LongRuntimeFlyoutSpace)
        Me.Controls.Add(Me.IMG_SlowRunWarning)
        Me.Controls.Add(Me.LBL_EstimatedTimeToDone)
        Me.Controls.Add(Me.TXT_EstimatedTimeToDone)
        Me.Controls.Add(Me.TXT_Time)
        Me.Controls.Add(Me.FRM_SolverControls)
        Me.Controls.Add(Me.LBL_Solution)
        Me.Controls.Add(Me.LBL_Solutionheader)
        Me.Controls.Add(Me.LBL_TransientInfoHeader)
        Me.Controls.Add(Me.LBL_TransientInfo)
        Me.Controls.Add(Me.LBL_OptObj)
        Me.Controls.Add(Me.LBL_OptMethodHeader)
        Me.Controls.Add(Me.LBL_OptMethod)
        Me.Controls.Add(Me.LBL_OptObjHeader)
        Me.Controls.Add(Me.IMG_AppIcon)
        Me.Controls.Add(Me.LBL_RelaxationHeader)
        Me.Controls.Add(Me.LBL_Relaxation)
        Me.Controls.Add(Me.LBL_TimeHeader)
        Me.Controls.Add(Me.LBL_MaxIter)
        Me.Controls.Add(Me.LBL_MaxIterHeader)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(289, 148)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SolutionProgress_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Iterating..."
        Me.FRM_SolverControls.ResumeLayout(False)
        Me.PNL_ViewResultsButtons.ResumeLayout(False)
        CType(Me.PIC_ButtonImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_ConcIter.ResumeLayout(False)
        Me.FRM_ConcIter.PerformLayout()
        Me.FRM_Transient.ResumeLayout(False)
        Me.FRM_Transient.PerformLayout()
        Me.FRM_TemperatureIter.ResumeLayout(False)
        Me.FRM_TemperatureIter.PerformLayout()
        Me.FRM_FlowIter.ResumeLayout(False)
        Me.FRM_FlowIter.PerformLayout()
        Me.FRM_PressureIter.ResumeLayout(False)
        Me.FRM_PressureIter.PerformLayout()
        Me.FRM_OptIter.ResumeLayout(False)
        Me.FRM_OptIter.PerformLayout()
        CType(Me.IMG_AppIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmOtherActions.ResumeLayout(False)
        CType(Me.IMG_SlowRunWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLY_LongRuntime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_LongRuntime.ResumeLayout(False)
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        Me.PNL_LongRuntimeInfo.ResumeLayout(False)
        CType(Me.IMG_FlyoutState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PNL_ViewResultsButtons As System.Windows.Forms.Panel
    Public WithEvents BTN_ViewGraphs As System.Windows.Forms.Button
    Public WithEvents BTN_OtherActions As System.Windows.Forms.Button
    Public WithEvents PIC_ButtonImage As System.Windows.Forms.PictureBox
    Friend WithEvents cmOtherActions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsSolutionControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsTransientControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSizingControl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAcceptSizing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents LBL_SSPulseTol As System.Windows.Forms.Label
    Public WithEvents TXT_SSPulseTolValue As System.Windows.Forms.TextBox
    Public WithEvents TXT_SSPulseRunNumber As System.Windows.Forms.TextBox
    Public WithEvents TXT_EstimatedTimeToDone As System.Windows.Forms.TextBox
    Public WithEvents LBL_EstimatedTimeToDone As System.Windows.Forms.Label
    Friend WithEvents IMG_SlowRunWarning As System.Windows.Forms.PictureBox
    Friend WithEvents PNL_LongRuntimeFlyoutSpace As System.Windows.Forms.Panel
    Friend WithEvents FLY_LongRuntime As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl1 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents PNL_LongRuntimeInfo As System.Windows.Forms.Panel
    Friend WithEvents LBL_LongRuntimeReasons As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_SlowRunWarning As System.Windows.Forms.Button
    Public WithEvents IMG_FlyoutState As System.Windows.Forms.PictureBox
    Friend WithEvents tsCreateCheckpoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LBL_TransientTimeStep As System.Windows.Forms.Label
#End Region
End Class
