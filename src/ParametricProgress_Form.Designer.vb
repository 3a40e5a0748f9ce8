<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParametricProgress_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.PRG_OverallProgress = New System.Windows.Forms.ProgressBar()
        Me.LBL_TimeElapsed = New System.Windows.Forms.Label()
        Me.LBL_EstimatedTimeRemaining = New System.Windows.Forms.Label()
        Me.LBL_RunsRequired = New System.Windows.Forms.Label()
        Me.LBL_CurrentRunElapsedTime = New System.Windows.Forms.Label()
        Me.GRP_Progress = New System.Windows.Forms.GroupBox()
        Me.LBL_RunTimeLimit = New System.Windows.Forms.Label()
        Me.LBL_PercentDone = New System.Windows.Forms.Label()
        Me.LBL_RunsCompleted = New System.Windows.Forms.Label()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.BTN_OpenResults = New System.Windows.Forms.Button()
        Me.TIM_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.RTB_Log = New System.Windows.Forms.RichTextBox()
        Me.GRP_Progress.SuspendLayout()
        Me.SuspendLayout()
        '
        'PRG_OverallProgress
        '
        Me.PRG_OverallProgress.Location = New System.Drawing.Point(10, 20)
        Me.PRG_OverallProgress.Name = "PRG_OverallProgress"
        Me.PRG_OverallProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PRG_OverallProgress.Size = New System.Drawing.Size(738, 23)
        Me.PRG_OverallProgress.TabIndex = 0
        Me.PRG_OverallProgress.Value = 50
        '
        'LBL_TimeElapsed
        '
        Me.LBL_TimeElapsed.AutoSize = True
        Me.LBL_TimeElapsed.Location = New System.Drawing.Point(400, 75)
        Me.LBL_TimeElapsed.Name = "LBL_TimeElapsed"
        Me.LBL_TimeElapsed.Size = New System.Drawing.Size(101, 13)
        Me.LBL_TimeElapsed.TabIndex = 2
        Me.LBL_TimeElapsed.Text = "Total Elapsed Time:"
        '
        'LBL_EstimatedTimeRemaining
        '
        Me.LBL_EstimatedTimeRemaining.AutoSize = True
        Me.LBL_EstimatedTimeRemaining.Location = New System.Drawing.Point(400, 100)
        Me.LBL_EstimatedTimeRemaining.Name = "LBL_EstimatedTimeRemaining"
        Me.LBL_EstimatedTimeRemaining.Size = New System.Drawing.Size(135, 13)
        Me.LBL_EstimatedTimeRemaining.TabIndex = 4
        Me.LBL_EstimatedTimeRemaining.Text = "Estimated Time Remaining:"
        '
        'LBL_RunsRequired
        '
        Me.LBL_RunsRequired.AutoSize = True
        Me.LBL_RunsRequired.Location = New System.Drawing.Point(10, 50)
        Me.LBL_RunsRequired.Name = "LBL_RunsRequired"
        Me.LBL_RunsRequired.Size = New System.Drawing.Size(91, 13)
        Me.LBL_RunsRequired.TabIndex = 5
        Me.LBL_RunsRequired.Text = "Runs required: 93"
        '
        'LBL_CurrentRunElapsedTime
        '
        Me.LBL_CurrentRunElapsedTime.AutoSize = True
        Me.LBL_CurrentRunElapsedTime.Location = New System.Drawing.Point(400, 50)
        Me.LBL_CurrentRunElapsedTime.Name = "LBL_CurrentRunElapsedTime"
        Me.LBL_CurrentRunElapsedTime.Size = New System.Drawing.Size(74, 13)
        Me.LBL_CurrentRunElapsedTime.TabIndex = 6
        Me.LBL_CurrentRunElapsedTime.Text = "Elapsed Time:"
        '
        'GRP_Progress
        '
        Me.GRP_Progress.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GRP_Progress.Controls.Add(Me.LBL_RunTimeLimit)
        Me.GRP_Progress.Controls.Add(Me.LBL_PercentDone)
        Me.GRP_Progress.Controls.Add(Me.LBL_CurrentRunElapsedTime)
        Me.GRP_Progress.Controls.Add(Me.LBL_RunsCompleted)
        Me.GRP_Progress.Controls.Add(Me.PRG_OverallProgress)
        Me.GRP_Progress.Controls.Add(Me.LBL_EstimatedTimeRemaining)
        Me.GRP_Progress.Controls.Add(Me.LBL_TimeElapsed)
        Me.GRP_Progress.Controls.Add(Me.LBL_RunsRequired)
        Me.GRP_Progress.Location = New System.Drawing.Point(10, 10)
        Me.GRP_Progress.Name = "GRP_Progress"
        Me.GRP_Progress.Size = New System.Drawing.Size(800, 125)
        Me.GRP_Progress.TabIndex = 7
        Me.GRP_Progress.TabStop = False
        Me.GRP_Progress.Text = "Parametric Run Progress"
        '
        'LBL_RunTimeLimit
        '
        Me.LBL_RunTimeLimit.AutoSize = True
        Me.LBL_RunTimeLimit.Location = New System.Drawing.Point(10, 100)
        Me.LBL_RunTimeLimit.Name = "LBL_RunTimeLimit"
        Me.LBL_RunTimeLimit.Size = New System.Drawing.Size(80, 13)
        Me.LBL_RunTimeLimit.TabIndex = 7
        Me.LBL_RunTimeLimit.Text = "Run Time Limit:"
        '
        'LBL_PercentDone
        '
        Me.LBL_PercentDone.AutoSize = True
        Me.LBL_PercentDone.Location = New System.Drawing.Point(754, 25)
        Me.LBL_PercentDone.Name = "LBL_PercentDone"
        Me.LBL_PercentDone.Size = New System.Drawing.Size(33, 13)
        Me.LBL_PercentDone.TabIndex = 7
        Me.LBL_PercentDone.Text = "100%"
        '
        'LBL_RunsCompleted
        '
        Me.LBL_RunsCompleted.AutoSize = True
        Me.LBL_RunsCompleted.Location = New System.Drawing.Point(10, 75)
        Me.LBL_RunsCompleted.Name = "LBL_RunsCompleted"
        Me.LBL_RunsCompleted.Size = New System.Drawing.Size(102, 13)
        Me.LBL_RunsCompleted.TabIndex = 6
        Me.LBL_RunsCompleted.Text = "Runs completed: 11"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(10, 624)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 27)
        Me.BTN_Cancel.TabIndex = 7
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.aft16_close
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(719, 624)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Close.TabIndex = 156
        Me.BTN_Close.Text = "Cl&ose"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'BTN_OpenResults
        '
        Me.BTN_OpenResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OpenResults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OpenResults.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.BTN_OpenResults.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OpenResults.Location = New System.Drawing.Point(541, 624)
        Me.BTN_OpenResults.Name = "BTN_OpenResults"
        Me.BTN_OpenResults.Size = New System.Drawing.Size(172, 27)
        Me.BTN_OpenResults.TabIndex = 157
        Me.BTN_OpenResults.Text = "Open Parametric Data Viewer"
        Me.BTN_OpenResults.UseVisualStyleBackColor = False
        '
        'TIM_Timer
        '
        '
        'RTB_Log
        '
        Me.RTB_Log.Location = New System.Drawing.Point(10, 141)
        Me.RTB_Log.Name = "RTB_Log"
        Me.RTB_Log.ReadOnly = True
        Me.RTB_Log.Size = New System.Drawing.Size(800, 477)
        Me.RTB_Log.TabIndex = 159
        Me.RTB_Log.Text = ""
        '
        'ParametricProgress_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 661)
        Me.ControlBox = False
        Me.Controls.Add(Me.RTB_Log)
        Me.Controls.Add(Me.BTN_OpenResults)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.GRP_Progress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "ParametricProgress_Form"
        Me.Padding = New System.Windows.Forms.Padding(7)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Parametric Study"
        Me.GRP_Progress.ResumeLayout(False)
        Me.GRP_Progress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PRG_OverallProgress As Windows.Forms.ProgressBar
    Friend WithEvents LBL_TimeElapsed As Windows.Forms.Label
    Friend WithEvents LBL_EstimatedTimeRemaining As Windows.Forms.Label
    Friend WithEvents LBL_RunsRequired As Windows.Forms.Label
    Friend WithEvents LBL_CurrentRunElapsedTime As Windows.Forms.Label
    Friend WithEvents GRP_Progress As Windows.Forms.GroupBox
    Friend WithEvents LBL_RunsCompleted As Windows.Forms.Label
    Friend WithEvents LBL_RunTimeLimit As Windows.Forms.Label
    Friend WithEvents BTN_Cancel As Windows.Forms.Button
    Public WithEvents BTN_Close As Windows.Forms.Button
    Friend WithEvents BTN_OpenResults As Windows.Forms.Button
    Friend WithEvents TIM_Timer As Windows.Forms.Timer
    Friend WithEvents LBL_PercentDone As Windows.Forms.Label
    Friend WithEvents RTB_Log As Windows.Forms.RichTextBox
End Class
