<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkspaceLayers_ScenarioComparison_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkspaceLayers_ScenarioComparison_UC))
        Me.CHK_ShowDifferencesInLabels = New System.Windows.Forms.CheckBox()
        Me.GRP_ScenarioTree = New System.Windows.Forms.GroupBox()
        Me.GRD_SelectScenarios = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_SelectionInfo = New System.Windows.Forms.Label()
        Me.BTN_ScenarioComnpareTool = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OPT_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_Explicit = New System.Windows.Forms.RadioButton()
        Me.GRP_Differences = New System.Windows.Forms.GroupBox()
        Me.GRD_Differences = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.CHK_ShowDeletionsInLegend = New System.Windows.Forms.CheckBox()
        Me.FRM_ShowPipeResults = New System.Windows.Forms.Panel()
        Me.OPT_CollapsePipeResults = New System.Windows.Forms.RadioButton()
        Me.OPT_ShowAllPipeResults = New System.Windows.Forms.RadioButton()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.LBL_ChangesApplied = New System.Windows.Forms.Label()
        Me.FLY_Help = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl2 = New DevExpress.Utils.FlyoutPanelControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PNL_GIF = New System.Windows.Forms.Panel()
        Me.PIC_GridInfo = New System.Windows.Forms.PictureBox()
        Me.PIC_HelpDifferences = New System.Windows.Forms.PictureBox()
        Me.PIC_HelpCompareMode = New System.Windows.Forms.PictureBox()
        Me.PIC_Undefined = New System.Windows.Forms.PictureBox()
        Me.LBL_Processing = New System.Windows.Forms.Label()
        Me.CHK_ShowFullScenario = New System.Windows.Forms.CheckBox()
        Me.GRP_ScenarioTree.SuspendLayout()
        CType(Me.GRD_SelectScenarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GRP_Differences.SuspendLayout()
        CType(Me.GRD_Differences, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_ShowPipeResults.SuspendLayout()
        CType(Me.FLY_Help, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Help.SuspendLayout()
        CType(Me.FlyoutPanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PIC_GridInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_HelpDifferences, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_HelpCompareMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CHK_ShowDifferencesInLabels
        '
        Me.CHK_ShowDifferencesInLabels.AutoSize = True
        Me.CHK_ShowDifferencesInLabels.Checked = True
        Me.CHK_ShowDifferencesInLabels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowDifferencesInLabels.Location = New System.Drawing.Point(21, 82)
        Me.CHK_ShowDifferencesInLabels.Name = "CHK_ShowDifferencesInLabels"
        Me.CHK_ShowDifferencesInLabels.Size = New System.Drawing.Size(231, 17)
        Me.CHK_ShowDifferencesInLabels.TabIndex = 1
        Me.CHK_ShowDifferencesInLabels.Text = "Show Detailed Differences in Object Labels"
        Me.CHK_ShowDifferencesInLabels.UseVisualStyleBackColor = True
        '
        'GRP_ScenarioTree
        '
        Me.GRP_ScenarioTree.Controls.Add(Me.GRD_SelectScenarios)
        Me.GRP_ScenarioTree.Location = New System.Drawing.Point(13, 131)
        Me.GRP_ScenarioTree.Name = "GRP_ScenarioTree"
        Me.GRP_ScenarioTree.Size = New System.Drawing.Size(504, 371)
        Me.GRP_ScenarioTree.TabIndex = 3
        Me.GRP_ScenarioTree.TabStop = False
        Me.GRP_ScenarioTree.Text = "Select a Scenario to Compare:"
        '
        'GRD_SelectScenarios
        '
        Me.GRD_SelectScenarios.Cols = 2
        Me.GRD_SelectScenarios.ColumnInfo = resources.GetString("GRD_SelectScenarios.ColumnInfo")
        Me.GRD_SelectScenarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_SelectScenarios.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_SelectScenarios.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_SelectScenarios.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_SelectScenarios.ExtendLastCol = True
        Me.GRD_SelectScenarios.FixedCols = 0
        Me.GRD_SelectScenarios.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_SelectScenarios.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_SelectScenarios.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_SelectScenarios.Location = New System.Drawing.Point(3, 16)
        Me.GRD_SelectScenarios.Name = "GRD_SelectScenarios"
        Me.GRD_SelectScenarios.NodeClosedPicture = Nothing
        Me.GRD_SelectScenarios.NodeOpenPicture = Nothing
        Me.GRD_SelectScenarios.OutlineCol = 1
        Me.GRD_SelectScenarios.Rows = 1
        Me.GRD_SelectScenarios.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_SelectScenarios.Size = New System.Drawing.Size(498, 352)
        Me.GRD_SelectScenarios.TabIndex = 2
        Me.GRD_SelectScenarios.Tree.Column = 1
        Me.GRD_SelectScenarios.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_SelectionInfo
        '
        Me.LBL_SelectionInfo.AutoSize = True
        Me.LBL_SelectionInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SelectionInfo.Location = New System.Drawing.Point(13, 535)
        Me.LBL_SelectionInfo.Name = "LBL_SelectionInfo"
        Me.LBL_SelectionInfo.Size = New System.Drawing.Size(532, 39)
        Me.LBL_SelectionInfo.TabIndex = 157
        Me.LBL_SelectionInfo.Text = resources.GetString("LBL_SelectionInfo.Text")
        '
        'BTN_ScenarioComnpareTool
        '
        Me.BTN_ScenarioComnpareTool.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ScenarioComnpareTool.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ScenarioComnpareTool.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ScenarioComnpareTool.Location = New System.Drawing.Point(313, 62)
        Me.BTN_ScenarioComnpareTool.Name = "BTN_ScenarioComnpareTool"
        Me.BTN_ScenarioComnpareTool.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ScenarioComnpareTool.Size = New System.Drawing.Size(204, 27)
        Me.BTN_ScenarioComnpareTool.TabIndex = 159
        Me.BTN_ScenarioComnpareTool.Text = "View in Scenario Comparison Tool..."
        Me.TT.SetToolTip(Me.BTN_ScenarioComnpareTool, "View the current selection in Scenario Comparison Tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To access Scenario Comparison Tool normally, u" & _
        "se Tools->Scenario Comparison Tool...")
        Me.BTN_ScenarioComnpareTool.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OPT_Relative)
        Me.GroupBox1.Controls.Add(Me.OPT_Explicit)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(143, 46)
        Me.GroupBox1.TabIndex = 164
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Comparison Mode"
        '
        'OPT_Relative
        '
        Me.OPT_Relative.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_Relative.ForeColor = System.Drawing.Color.Black
        Me.OPT_Relative.Location = New System.Drawing.Point(73, 16)
        Me.OPT_Relative.Name = "OPT_Relative"
        Me.OPT_Relative.Size = New System.Drawing.Size(64, 23)
        Me.OPT_Relative.TabIndex = 161
        Me.OPT_Relative.Text = "Relative"
        Me.OPT_Relative.UseVisualStyleBackColor = False
        '
        'OPT_Explicit
        '
        Me.OPT_Explicit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_Explicit.Checked = True
        Me.OPT_Explicit.ForeColor = System.Drawing.Color.Black
        Me.OPT_Explicit.Location = New System.Drawing.Point(8, 16)
        Me.OPT_Explicit.Name = "OPT_Explicit"
        Me.OPT_Explicit.Size = New System.Drawing.Size(64, 23)
        Me.OPT_Explicit.TabIndex = 160
        Me.OPT_Explicit.TabStop = True
        Me.OPT_Explicit.Text = "Specific"
        Me.OPT_Explicit.UseVisualStyleBackColor = False
        '
        'GRP_Differences
        '
        Me.GRP_Differences.Controls.Add(Me.GRD_Differences)
        Me.GRP_Differences.Location = New System.Drawing.Point(546, 131)
        Me.GRP_Differences.Name = "GRP_Differences"
        Me.GRP_Differences.Size = New System.Drawing.Size(242, 368)
        Me.GRP_Differences.TabIndex = 166
        Me.GRP_Differences.TabStop = False
        Me.GRP_Differences.Text = "Objects With Differences"
        '
        'GRD_Differences
        '
        Me.GRD_Differences.AllowBigSelection = False
        Me.GRD_Differences.Cols = 2
        Me.GRD_Differences.ColumnInfo = resources.GetString("GRD_Differences.ColumnInfo")
        Me.GRD_Differences.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_Differences.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_Differences.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Differences.ExtendLastCol = True
        Me.GRD_Differences.FixedCols = 0
        Me.GRD_Differences.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_Differences.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Differences.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Differences.Location = New System.Drawing.Point(3, 16)
        Me.GRD_Differences.Name = "GRD_Differences"
        Me.GRD_Differences.NodeClosedPicture = Nothing
        Me.GRD_Differences.NodeOpenPicture = Nothing
        Me.GRD_Differences.OutlineCol = 1
        Me.GRD_Differences.Rows = 1
        Me.GRD_Differences.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Differences.Size = New System.Drawing.Size(236, 349)
        Me.GRD_Differences.TabIndex = 3
        Me.GRD_Differences.Tree.Column = 1
        Me.GRD_Differences.TreeColor = System.Drawing.Color.DarkGray
        '
        'CHK_ShowDeletionsInLegend
        '
        Me.CHK_ShowDeletionsInLegend.AutoSize = True
        Me.CHK_ShowDeletionsInLegend.Checked = True
        Me.CHK_ShowDeletionsInLegend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowDeletionsInLegend.Location = New System.Drawing.Point(21, 105)
        Me.CHK_ShowDeletionsInLegend.Name = "CHK_ShowDeletionsInLegend"
        Me.CHK_ShowDeletionsInLegend.Size = New System.Drawing.Size(182, 17)
        Me.CHK_ShowDeletionsInLegend.TabIndex = 167
        Me.CHK_ShowDeletionsInLegend.Text = "Show Deleted Objects in Legend"
        Me.CHK_ShowDeletionsInLegend.UseVisualStyleBackColor = True
        '
        'FRM_ShowPipeResults
        '
        Me.FRM_ShowPipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShowPipeResults.Controls.Add(Me.OPT_CollapsePipeResults)
        Me.FRM_ShowPipeResults.Controls.Add(Me.OPT_ShowAllPipeResults)
        Me.FRM_ShowPipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_ShowPipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShowPipeResults.Location = New System.Drawing.Point(13, 505)
        Me.FRM_ShowPipeResults.Name = "FRM_ShowPipeResults"
        Me.FRM_ShowPipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShowPipeResults.Size = New System.Drawing.Size(57, 26)
        Me.FRM_ShowPipeResults.TabIndex = 168
        '
        'OPT_CollapsePipeResults
        '
        Me.OPT_CollapsePipeResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapsePipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapsePipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapsePipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapsePipeResults.Image = CType(resources.GetObject("OPT_CollapsePipeResults.Image"), System.Drawing.Image)
        Me.OPT_CollapsePipeResults.Location = New System.Drawing.Point(29, 2)
        Me.OPT_CollapsePipeResults.Name = "OPT_CollapsePipeResults"
        Me.OPT_CollapsePipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapsePipeResults.Size = New System.Drawing.Size(25, 22)
        Me.OPT_CollapsePipeResults.TabIndex = 2
        Me.OPT_CollapsePipeResults.Tag = "2"
        Me.OPT_CollapsePipeResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.OPT_CollapsePipeResults, "Collapse Scenario Tree")
        Me.OPT_CollapsePipeResults.UseVisualStyleBackColor = False
        '
        'OPT_ShowAllPipeResults
        '
        Me.OPT_ShowAllPipeResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowAllPipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowAllPipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowAllPipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowAllPipeResults.Image = CType(resources.GetObject("OPT_ShowAllPipeResults.Image"), System.Drawing.Image)
        Me.OPT_ShowAllPipeResults.Location = New System.Drawing.Point(3, 2)
        Me.OPT_ShowAllPipeResults.Name = "OPT_ShowAllPipeResults"
        Me.OPT_ShowAllPipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowAllPipeResults.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowAllPipeResults.TabIndex = 0
        Me.OPT_ShowAllPipeResults.Tag = "0"
        Me.OPT_ShowAllPipeResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.OPT_ShowAllPipeResults, "Expand Scenario Tree")
        Me.OPT_ShowAllPipeResults.UseVisualStyleBackColor = False
        '
        'LBL_ChangesApplied
        '
        Me.LBL_ChangesApplied.BackColor = System.Drawing.Color.White
        Me.LBL_ChangesApplied.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBL_ChangesApplied.Location = New System.Drawing.Point(15, 27)
        Me.LBL_ChangesApplied.Name = "LBL_ChangesApplied"
        Me.LBL_ChangesApplied.Size = New System.Drawing.Size(447, 95)
        Me.LBL_ChangesApplied.TabIndex = 170
        Me.LBL_ChangesApplied.Text = resources.GetString("LBL_ChangesApplied.Text")
        '
        'FLY_Help
        '
        Me.FLY_Help.Appearance.BackColor = System.Drawing.Color.LightSteelBlue
        Me.FLY_Help.Appearance.Options.UseBackColor = True
        Me.FLY_Help.Controls.Add(Me.FlyoutPanelControl2)
        Me.FLY_Help.Location = New System.Drawing.Point(663, 595)
        Me.FLY_Help.Name = "FLY_Help"
        Me.FLY_Help.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.Bottom
        Me.FLY_Help.Options.CloseOnOuterClick = True
        Me.FLY_Help.OptionsBeakPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.FLY_Help.OptionsBeakPanel.BeakLocation = DevExpress.Utils.BeakPanelBeakLocation.Auto
        Me.FLY_Help.OwnerControl = Me.PIC_GridInfo
        Me.FLY_Help.Size = New System.Drawing.Size(479, 287)
        Me.FLY_Help.TabIndex = 171
        '
        'FlyoutPanelControl2
        '
        Me.FlyoutPanelControl2.Controls.Add(Me.Panel3)
        Me.FlyoutPanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl2.FlyoutPanel = Me.FLY_Help
        Me.FlyoutPanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl2.Name = "FlyoutPanelControl2"
        Me.FlyoutPanelControl2.Size = New System.Drawing.Size(479, 287)
        Me.FlyoutPanelControl2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.PNL_GIF)
        Me.Panel3.Controls.Add(Me.LBL_ChangesApplied)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(2, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(475, 283)
        Me.Panel3.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(5, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 15)
        Me.Label1.TabIndex = 172
        Me.Label1.Text = "Viewing Specific Differences"
        '
        'PNL_GIF
        '
        Me.PNL_GIF.Location = New System.Drawing.Point(4, 125)
        Me.PNL_GIF.Name = "PNL_GIF"
        Me.PNL_GIF.Size = New System.Drawing.Size(468, 154)
        Me.PNL_GIF.TabIndex = 171
        '
        'PIC_GridInfo
        '
        Me.PIC_GridInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_GridInfo.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_GridInfo.Location = New System.Drawing.Point(258, 82)
        Me.PIC_GridInfo.Name = "PIC_GridInfo"
        Me.PIC_GridInfo.Size = New System.Drawing.Size(21, 16)
        Me.PIC_GridInfo.TabIndex = 158
        Me.PIC_GridInfo.TabStop = False
        '
        'PIC_HelpDifferences
        '
        Me.PIC_HelpDifferences.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_HelpDifferences.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_HelpDifferences.Location = New System.Drawing.Point(780, 129)
        Me.PIC_HelpDifferences.Name = "PIC_HelpDifferences"
        Me.PIC_HelpDifferences.Size = New System.Drawing.Size(21, 16)
        Me.PIC_HelpDifferences.TabIndex = 169
        Me.PIC_HelpDifferences.TabStop = False
        '
        'PIC_HelpCompareMode
        '
        Me.PIC_HelpCompareMode.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_HelpCompareMode.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_HelpCompareMode.Location = New System.Drawing.Point(148, 9)
        Me.PIC_HelpCompareMode.Name = "PIC_HelpCompareMode"
        Me.PIC_HelpCompareMode.Size = New System.Drawing.Size(21, 16)
        Me.PIC_HelpCompareMode.TabIndex = 165
        Me.PIC_HelpCompareMode.TabStop = False
        '
        'PIC_Undefined
        '
        Me.PIC_Undefined.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_Undefined.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_Undefined.Location = New System.Drawing.Point(524, 137)
        Me.PIC_Undefined.Name = "PIC_Undefined"
        Me.PIC_Undefined.Size = New System.Drawing.Size(16, 16)
        Me.PIC_Undefined.TabIndex = 156
        Me.PIC_Undefined.TabStop = False
        Me.PIC_Undefined.Visible = False
        '
        'LBL_Processing
        '
        Me.LBL_Processing.AutoSize = True
        Me.LBL_Processing.Location = New System.Drawing.Point(217, 25)
        Me.LBL_Processing.Name = "LBL_Processing"
        Me.LBL_Processing.Size = New System.Drawing.Size(125, 13)
        Me.LBL_Processing.TabIndex = 172
        Me.LBL_Processing.Text = "Processing Differences..."
        Me.LBL_Processing.Visible = False
        '
        'CHK_ShowFullScenario
        '
        Me.CHK_ShowFullScenario.AutoSize = True
        Me.CHK_ShowFullScenario.Location = New System.Drawing.Point(21, 59)
        Me.CHK_ShowFullScenario.Name = "CHK_ShowFullScenario"
        Me.CHK_ShowFullScenario.Size = New System.Drawing.Size(147, 17)
        Me.CHK_ShowFullScenario.TabIndex = 173
        Me.CHK_ShowFullScenario.Text = "Show Full Scenario Paths"
        Me.CHK_ShowFullScenario.UseVisualStyleBackColor = True
        '
        'WorkspaceLayers_ScenarioComparison_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CHK_ShowFullScenario)
        Me.Controls.Add(Me.LBL_Processing)
        Me.Controls.Add(Me.FLY_Help)
        Me.Controls.Add(Me.PIC_HelpDifferences)
        Me.Controls.Add(Me.FRM_ShowPipeResults)
        Me.Controls.Add(Me.CHK_ShowDeletionsInLegend)
        Me.Controls.Add(Me.GRP_Differences)
        Me.Controls.Add(Me.PIC_HelpCompareMode)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BTN_ScenarioComnpareTool)
        Me.Controls.Add(Me.PIC_GridInfo)
        Me.Controls.Add(Me.LBL_SelectionInfo)
        Me.Controls.Add(Me.PIC_Undefined)
        Me.Controls.Add(Me.GRP_ScenarioTree)
        Me.Controls.Add(Me.CHK_ShowDifferencesInLabels)
        Me.MinimumSize = New System.Drawing.Size(744, 624)
        Me.Name = "WorkspaceLayers_ScenarioComparison_UC"
        Me.Size = New System.Drawing.Size(802, 624)
        Me.GRP_ScenarioTree.ResumeLayout(False)
        CType(Me.GRD_SelectScenarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GRP_Differences.ResumeLayout(False)
        CType(Me.GRD_Differences, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_ShowPipeResults.ResumeLayout(False)
        CType(Me.FLY_Help, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Help.ResumeLayout(False)
        CType(Me.FlyoutPanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.PIC_GridInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_HelpDifferences, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_HelpCompareMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CHK_ShowDifferencesInLabels As System.Windows.Forms.CheckBox
    Friend WithEvents GRP_ScenarioTree As System.Windows.Forms.GroupBox
    Public WithEvents GRD_SelectScenarios As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents PIC_Undefined As System.Windows.Forms.PictureBox
    Friend WithEvents LBL_SelectionInfo As System.Windows.Forms.Label
    Friend WithEvents PIC_GridInfo As System.Windows.Forms.PictureBox
    Public WithEvents BTN_ScenarioComnpareTool As System.Windows.Forms.Button
    Friend WithEvents OPT_Relative As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Explicit As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PIC_HelpCompareMode As System.Windows.Forms.PictureBox
    Friend WithEvents GRP_Differences As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_ShowDeletionsInLegend As CheckBox
    Public WithEvents GRD_Differences As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_ShowPipeResults As System.Windows.Forms.Panel
    Public WithEvents OPT_CollapsePipeResults As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ShowAllPipeResults As System.Windows.Forms.RadioButton
    Friend WithEvents TT As ToolTip
    Friend WithEvents PIC_HelpDifferences As PictureBox
    Friend WithEvents LBL_ChangesApplied As Label
    Friend WithEvents FLY_Help As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl2 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents Panel3 As Panel
    Friend WithEvents PNL_GIF As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents LBL_Processing As Label
    Friend WithEvents CHK_ShowFullScenario As CheckBox
End Class
