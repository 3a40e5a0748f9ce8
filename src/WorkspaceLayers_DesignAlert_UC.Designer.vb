<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkspaceLayers_DesignAlert_UC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkspaceLayers_DesignAlert_UC))
        Me.GRP_ScenarioTree = New System.Windows.Forms.GroupBox()
        Me.GRD_SelectDAs = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.GRP_Differences = New System.Windows.Forms.GroupBox()
        Me.GRD_DAViolations = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.PIC_Undefined = New System.Windows.Forms.PictureBox()
        Me.BTN_DesignAlertMgr = New System.Windows.Forms.Button()
        Me.PIC_HelpDifferences = New System.Windows.Forms.PictureBox()
        Me.CHK_ShowNumbersInLabels = New System.Windows.Forms.CheckBox()
        Me.PIC_GridInfo = New System.Windows.Forms.PictureBox()
        Me.CHK_ShowConditionsInLabels = New System.Windows.Forms.CheckBox()
        Me.CHK_ShowApplied = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TIM_Tooltip = New System.Windows.Forms.Timer(Me.components)
        Me.GRP_ScenarioTree.SuspendLayout()
        CType(Me.GRD_SelectDAs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_Differences.SuspendLayout()
        CType(Me.GRD_DAViolations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_HelpDifferences, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_GridInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GRP_ScenarioTree
        '
        Me.GRP_ScenarioTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GRP_ScenarioTree.Controls.Add(Me.GRD_SelectDAs)
        Me.GRP_ScenarioTree.Location = New System.Drawing.Point(11, 103)
        Me.GRP_ScenarioTree.Name = "GRP_ScenarioTree"
        Me.GRP_ScenarioTree.Size = New System.Drawing.Size(400, 392)
        Me.GRP_ScenarioTree.TabIndex = 4
        Me.GRP_ScenarioTree.TabStop = False
        Me.GRP_ScenarioTree.Text = "Select Design Alerts:"
        '
        'GRD_SelectDAs
        '
        Me.GRD_SelectDAs.Cols = 3
        Me.GRD_SelectDAs.ColumnInfo = resources.GetString("GRD_SelectDAs.ColumnInfo")
        Me.GRD_SelectDAs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_SelectDAs.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_SelectDAs.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_SelectDAs.ExtendLastCol = True
        Me.GRD_SelectDAs.FixedCols = 0
        Me.GRD_SelectDAs.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_SelectDAs.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_SelectDAs.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_SelectDAs.Location = New System.Drawing.Point(3, 16)
        Me.GRD_SelectDAs.Name = "GRD_SelectDAs"
        Me.GRD_SelectDAs.NodeClosedPicture = Nothing
        Me.GRD_SelectDAs.NodeOpenPicture = Nothing
        Me.GRD_SelectDAs.OutlineCol = 1
        Me.GRD_SelectDAs.Rows = 1
        Me.GRD_SelectDAs.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_SelectDAs.Size = New System.Drawing.Size(394, 373)
        Me.GRD_SelectDAs.TabIndex = 2
        Me.GRD_SelectDAs.Tree.Column = 1
        Me.GRD_SelectDAs.TreeColor = System.Drawing.Color.DarkGray
        '
        'GRP_Differences
        '
        Me.GRP_Differences.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRP_Differences.Controls.Add(Me.GRD_DAViolations)
        Me.GRP_Differences.Location = New System.Drawing.Point(440, 102)
        Me.GRP_Differences.Name = "GRP_Differences"
        Me.GRP_Differences.Size = New System.Drawing.Size(242, 393)
        Me.GRP_Differences.TabIndex = 168
        Me.GRP_Differences.TabStop = False
        Me.GRP_Differences.Text = "Objects With Violated Design Alerts"
        '
        'GRD_DAViolations
        '
        Me.GRD_DAViolations.AllowBigSelection = False
        Me.GRD_DAViolations.Cols = 2
        Me.GRD_DAViolations.ColumnInfo = resources.GetString("GRD_DAViolations.ColumnInfo")
        Me.GRD_DAViolations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_DAViolations.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_DAViolations.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_DAViolations.ExtendLastCol = True
        Me.GRD_DAViolations.FixedCols = 0
        Me.GRD_DAViolations.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_DAViolations.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_DAViolations.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_DAViolations.Location = New System.Drawing.Point(3, 16)
        Me.GRD_DAViolations.Name = "GRD_DAViolations"
        Me.GRD_DAViolations.NodeClosedPicture = Nothing
        Me.GRD_DAViolations.NodeOpenPicture = Nothing
        Me.GRD_DAViolations.OutlineCol = 1
        Me.GRD_DAViolations.Rows = 1
        Me.GRD_DAViolations.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_DAViolations.Size = New System.Drawing.Size(236, 374)
        Me.GRD_DAViolations.TabIndex = 4
        Me.GRD_DAViolations.Tree.Column = 1
        Me.GRD_DAViolations.TreeColor = System.Drawing.Color.DarkGray
        '
        'PIC_Undefined
        '
        Me.PIC_Undefined.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_Undefined.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_Undefined.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_Undefined.Location = New System.Drawing.Point(417, 110)
        Me.PIC_Undefined.Name = "PIC_Undefined"
        Me.PIC_Undefined.Size = New System.Drawing.Size(16, 16)
        Me.PIC_Undefined.TabIndex = 167
        Me.PIC_Undefined.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_Undefined, "No Design Alerts have been selected to evaluate.")
        Me.PIC_Undefined.Visible = False
        '
        'BTN_DesignAlertMgr
        '
        Me.BTN_DesignAlertMgr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_DesignAlertMgr.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DesignAlertMgr.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DesignAlertMgr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DesignAlertMgr.Location = New System.Drawing.Point(439, 69)
        Me.BTN_DesignAlertMgr.Name = "BTN_DesignAlertMgr"
        Me.BTN_DesignAlertMgr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DesignAlertMgr.Size = New System.Drawing.Size(204, 27)
        Me.BTN_DesignAlertMgr.TabIndex = 169
        Me.BTN_DesignAlertMgr.Text = "Open Design Alert Manager..."
        Me.ToolTip1.SetToolTip(Me.BTN_DesignAlertMgr, "The Design Alert Manager can be reached normally from the Tools menu. It can also" &
        " be accessed from any Junction Property Form on the Design Alert Tab.")
        Me.BTN_DesignAlertMgr.UseVisualStyleBackColor = False
        '
        'PIC_HelpDifferences
        '
        Me.PIC_HelpDifferences.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_HelpDifferences.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_HelpDifferences.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_HelpDifferences.Location = New System.Drawing.Point(674, 100)
        Me.PIC_HelpDifferences.Name = "PIC_HelpDifferences"
        Me.PIC_HelpDifferences.Size = New System.Drawing.Size(21, 16)
        Me.PIC_HelpDifferences.TabIndex = 171
        Me.PIC_HelpDifferences.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_HelpDifferences, "Click on an object below to select and focus the object on the Workspace.")
        '
        'CHK_ShowNumbersInLabels
        '
        Me.CHK_ShowNumbersInLabels.AutoSize = True
        Me.CHK_ShowNumbersInLabels.Checked = True
        Me.CHK_ShowNumbersInLabels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowNumbersInLabels.Location = New System.Drawing.Point(10, 44)
        Me.CHK_ShowNumbersInLabels.Name = "CHK_ShowNumbersInLabels"
        Me.CHK_ShowNumbersInLabels.Size = New System.Drawing.Size(268, 17)
        Me.CHK_ShowNumbersInLabels.TabIndex = 174
        Me.CHK_ShowNumbersInLabels.Text = "Show Object Numbers and Names in Object Labels"
        Me.CHK_ShowNumbersInLabels.UseVisualStyleBackColor = True
        '
        'PIC_GridInfo
        '
        Me.PIC_GridInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_GridInfo.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_GridInfo.Location = New System.Drawing.Point(221, 68)
        Me.PIC_GridInfo.Name = "PIC_GridInfo"
        Me.PIC_GridInfo.Size = New System.Drawing.Size(21, 16)
        Me.PIC_GridInfo.TabIndex = 173
        Me.PIC_GridInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_GridInfo, resources.GetString("PIC_GridInfo.ToolTip"))
        '
        'CHK_ShowConditionsInLabels
        '
        Me.CHK_ShowConditionsInLabels.AutoSize = True
        Me.CHK_ShowConditionsInLabels.Checked = True
        Me.CHK_ShowConditionsInLabels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowConditionsInLabels.Location = New System.Drawing.Point(10, 20)
        Me.CHK_ShowConditionsInLabels.Name = "CHK_ShowConditionsInLabels"
        Me.CHK_ShowConditionsInLabels.Size = New System.Drawing.Size(239, 17)
        Me.CHK_ShowConditionsInLabels.TabIndex = 172
        Me.CHK_ShowConditionsInLabels.Text = "Show Design Alert Condition in Object Labels"
        Me.CHK_ShowConditionsInLabels.UseVisualStyleBackColor = True
        '
        'CHK_ShowApplied
        '
        Me.CHK_ShowApplied.AutoSize = True
        Me.CHK_ShowApplied.Checked = True
        Me.CHK_ShowApplied.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowApplied.Location = New System.Drawing.Point(10, 68)
        Me.CHK_ShowApplied.Name = "CHK_ShowApplied"
        Me.CHK_ShowApplied.Size = New System.Drawing.Size(214, 17)
        Me.CHK_ShowApplied.TabIndex = 175
        Me.CHK_ShowApplied.Text = "Color Objects with Applied Design Alerts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CHK_ShowApplied.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PIC_GridInfo)
        Me.GroupBox1.Controls.Add(Me.CHK_ShowConditionsInLabels)
        Me.GroupBox1.Controls.Add(Me.CHK_ShowApplied)
        Me.GroupBox1.Controls.Add(Me.CHK_ShowNumbersInLabels)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 90)
        Me.GroupBox1.TabIndex = 176
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Label/Legend Options"
        '
        'TIM_Tooltip
        '
        Me.TIM_Tooltip.Interval = 500
        '
        'WorkspaceLayers_DesignAlert_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PIC_HelpDifferences)
        Me.Controls.Add(Me.BTN_DesignAlertMgr)
        Me.Controls.Add(Me.GRP_Differences)
        Me.Controls.Add(Me.PIC_Undefined)
        Me.Controls.Add(Me.GRP_ScenarioTree)
        Me.Name = "WorkspaceLayers_DesignAlert_UC"
        Me.Size = New System.Drawing.Size(710, 511)
        Me.GRP_ScenarioTree.ResumeLayout(False)
        CType(Me.GRD_SelectDAs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_Differences.ResumeLayout(False)
        CType(Me.GRD_DAViolations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_HelpDifferences, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_GridInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GRP_ScenarioTree As System.Windows.Forms.GroupBox
    Public WithEvents GRD_SelectDAs As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents GRP_Differences As System.Windows.Forms.GroupBox
    Friend WithEvents PIC_Undefined As System.Windows.Forms.PictureBox
    Public WithEvents BTN_DesignAlertMgr As System.Windows.Forms.Button
    Friend WithEvents PIC_HelpDifferences As System.Windows.Forms.PictureBox
    Friend WithEvents CHK_ShowNumbersInLabels As System.Windows.Forms.CheckBox
    Friend WithEvents PIC_GridInfo As System.Windows.Forms.PictureBox
    Friend WithEvents CHK_ShowConditionsInLabels As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowApplied As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents GRD_DAViolations As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents TIM_Tooltip As System.Windows.Forms.Timer
End Class
