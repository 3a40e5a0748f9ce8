<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsGenShow_UC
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
        Me.CHK_ShowStartup = New System.Windows.Forms.CheckBox()
        Me.CHK_OrthogonalDrawingTips = New System.Windows.Forms.CheckBox()
        Me.FRM_Show = New System.Windows.Forms.GroupBox()
        Me.CHK_ShowWelcomeScreen = New System.Windows.Forms.CheckBox()
        Me.FRM_Confirm = New System.Windows.Forms.GroupBox()
        Me.CHK_Confirm = New System.Windows.Forms.CheckBox()
        Me.FRM_SaveScenario = New System.Windows.Forms.GroupBox()
        Me.CHK_ShowOpenPrompt = New System.Windows.Forms.CheckBox()
        Me.CHK_SaveLastScenario = New System.Windows.Forms.CheckBox()
        Me.FRM_Highlight = New System.Windows.Forms.GroupBox()
        Me.BTN_SetHighlightColor = New System.Windows.Forms.Button()
        Me.LBL_HighlightColor = New System.Windows.Forms.Label()
        Me.TXT_HighlightColor = New System.Windows.Forms.TextBox()
        Me.CHK_Highlight = New System.Windows.Forms.CheckBox()
        Me.FRM_ActionMsgs = New System.Windows.Forms.GroupBox()
        Me.CHK_ActionForceSet = New System.Windows.Forms.CheckBox()
        Me.FRM_Show.SuspendLayout()
        Me.FRM_Confirm.SuspendLayout()
        Me.FRM_SaveScenario.SuspendLayout()
        Me.FRM_Highlight.SuspendLayout()
        Me.FRM_ActionMsgs.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHK_ShowStartup
        '
        Me.CHK_ShowStartup.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowStartup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowStartup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowStartup.Location = New System.Drawing.Point(19, 24)
        Me.CHK_ShowStartup.Name = "CHK_ShowStartup"
        Me.CHK_ShowStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowStartup.Size = New System.Drawing.Size(209, 20)
        Me.CHK_ShowStartup.TabIndex = 0
        Me.CHK_ShowStartup.Text = "Startup Options Window"
        Me.CHK_ShowStartup.UseVisualStyleBackColor = False
        '
        'CHK_OrthogonalDrawingTips
        '
        Me.CHK_OrthogonalDrawingTips.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_OrthogonalDrawingTips.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_OrthogonalDrawingTips.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_OrthogonalDrawingTips.Location = New System.Drawing.Point(19, 76)
        Me.CHK_OrthogonalDrawingTips.Name = "CHK_OrthogonalDrawingTips"
        Me.CHK_OrthogonalDrawingTips.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_OrthogonalDrawingTips.Size = New System.Drawing.Size(285, 20)
        Me.CHK_OrthogonalDrawingTips.TabIndex = 2
        Me.CHK_OrthogonalDrawingTips.Text = "Orthogonal Drawing Tips When Toggling On"
        Me.CHK_OrthogonalDrawingTips.UseVisualStyleBackColor = False
        '
        'FRM_Show
        '
        Me.FRM_Show.Controls.Add(Me.CHK_ShowWelcomeScreen)
        Me.FRM_Show.Controls.Add(Me.CHK_OrthogonalDrawingTips)
        Me.FRM_Show.Controls.Add(Me.CHK_ShowStartup)
        Me.FRM_Show.Location = New System.Drawing.Point(20, 20)
        Me.FRM_Show.Name = "FRM_Show"
        Me.FRM_Show.Size = New System.Drawing.Size(348, 102)
        Me.FRM_Show.TabIndex = 0
        Me.FRM_Show.TabStop = False
        Me.FRM_Show.Text = "Show Options"
        '
        'CHK_ShowWelcomeScreen
        '
        Me.CHK_ShowWelcomeScreen.Location = New System.Drawing.Point(19, 48)
        Me.CHK_ShowWelcomeScreen.Name = "CHK_ShowWelcomeScreen"
        Me.CHK_ShowWelcomeScreen.Size = New System.Drawing.Size(192, 24)
        Me.CHK_ShowWelcomeScreen.TabIndex = 3
        Me.CHK_ShowWelcomeScreen.Text = "New Version Welcome at Startup"
        Me.CHK_ShowWelcomeScreen.UseVisualStyleBackColor = True
        '
        'FRM_Confirm
        '
        Me.FRM_Confirm.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Confirm.Controls.Add(Me.CHK_Confirm)
        Me.FRM_Confirm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Confirm.Location = New System.Drawing.Point(20, 128)
        Me.FRM_Confirm.Name = "FRM_Confirm"
        Me.FRM_Confirm.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Confirm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Confirm.Size = New System.Drawing.Size(348, 64)
        Me.FRM_Confirm.TabIndex = 1
        Me.FRM_Confirm.TabStop = False
        Me.FRM_Confirm.Text = "Confirmations"
        '
        'CHK_Confirm
        '
        Me.CHK_Confirm.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Confirm.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_Confirm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_Confirm.Location = New System.Drawing.Point(19, 24)
        Me.CHK_Confirm.Name = "CHK_Confirm"
        Me.CHK_Confirm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_Confirm.Size = New System.Drawing.Size(218, 20)
        Me.CHK_Confirm.TabIndex = 0
        Me.CHK_Confirm.Text = "Confirm Before Clearing Results"
        Me.CHK_Confirm.UseVisualStyleBackColor = False
        '
        'FRM_SaveScenario
        '
        Me.FRM_SaveScenario.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SaveScenario.Controls.Add(Me.CHK_ShowOpenPrompt)
        Me.FRM_SaveScenario.Controls.Add(Me.CHK_SaveLastScenario)
        Me.FRM_SaveScenario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SaveScenario.Location = New System.Drawing.Point(20, 286)
        Me.FRM_SaveScenario.Name = "FRM_SaveScenario"
        Me.FRM_SaveScenario.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SaveScenario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SaveScenario.Size = New System.Drawing.Size(348, 83)
        Me.FRM_SaveScenario.TabIndex = 3
        Me.FRM_SaveScenario.TabStop = False
        Me.FRM_SaveScenario.Text = "Opening Models With Scenarios"
        '
        'CHK_ShowOpenPrompt
        '
        Me.CHK_ShowOpenPrompt.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowOpenPrompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowOpenPrompt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowOpenPrompt.Location = New System.Drawing.Point(36, 45)
        Me.CHK_ShowOpenPrompt.Name = "CHK_ShowOpenPrompt"
        Me.CHK_ShowOpenPrompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowOpenPrompt.Size = New System.Drawing.Size(260, 20)
        Me.CHK_ShowOpenPrompt.TabIndex = 1
        Me.CHK_ShowOpenPrompt.Text = "Prompt Before Loading Most Recent Scenario"
        Me.CHK_ShowOpenPrompt.UseVisualStyleBackColor = False
        '
        'CHK_SaveLastScenario
        '
        Me.CHK_SaveLastScenario.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_SaveLastScenario.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_SaveLastScenario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_SaveLastScenario.Location = New System.Drawing.Point(19, 24)
        Me.CHK_SaveLastScenario.Name = "CHK_SaveLastScenario"
        Me.CHK_SaveLastScenario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_SaveLastScenario.Size = New System.Drawing.Size(311, 20)
        Me.CHK_SaveLastScenario.TabIndex = 0
        Me.CHK_SaveLastScenario.Text = "Load Most Recent Scenario When Opening Model"
        Me.CHK_SaveLastScenario.UseVisualStyleBackColor = False
        '
        'FRM_Highlight
        '
        Me.FRM_Highlight.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Highlight.Controls.Add(Me.BTN_SetHighlightColor)
        Me.FRM_Highlight.Controls.Add(Me.LBL_HighlightColor)
        Me.FRM_Highlight.Controls.Add(Me.TXT_HighlightColor)
        Me.FRM_Highlight.Controls.Add(Me.CHK_Highlight)
        Me.FRM_Highlight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Highlight.Location = New System.Drawing.Point(20, 198)
        Me.FRM_Highlight.Name = "FRM_Highlight"
        Me.FRM_Highlight.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Highlight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Highlight.Size = New System.Drawing.Size(348, 82)
        Me.FRM_Highlight.TabIndex = 2
        Me.FRM_Highlight.TabStop = False
        Me.FRM_Highlight.Text = "Highlight"
        '
        'BTN_SetHighlightColor
        '
        Me.BTN_SetHighlightColor.Image = My.Resources.Resources.aft16_Color_Mode_Spot_Color
        Me.BTN_SetHighlightColor.Location = New System.Drawing.Point(158, 44)
        Me.BTN_SetHighlightColor.Name = "BTN_SetHighlightColor"
        Me.BTN_SetHighlightColor.Size = New System.Drawing.Size(21, 21)
        Me.BTN_SetHighlightColor.TabIndex = 6
        Me.BTN_SetHighlightColor.UseVisualStyleBackColor = True
        '
        'LBL_HighlightColor
        '
        Me.LBL_HighlightColor.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_HighlightColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_HighlightColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_HighlightColor.Location = New System.Drawing.Point(36, 47)
        Me.LBL_HighlightColor.Name = "LBL_HighlightColor"
        Me.LBL_HighlightColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_HighlightColor.Size = New System.Drawing.Size(35, 18)
        Me.LBL_HighlightColor.TabIndex = 3
        Me.LBL_HighlightColor.Text = "Color:"
        '
        'TXT_HighlightColor
        '
        Me.TXT_HighlightColor.BackColor = System.Drawing.SystemColors.Control
        Me.TXT_HighlightColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_HighlightColor.Location = New System.Drawing.Point(76, 45)
        Me.TXT_HighlightColor.Name = "TXT_HighlightColor"
        Me.TXT_HighlightColor.ReadOnly = True
        Me.TXT_HighlightColor.Size = New System.Drawing.Size(76, 20)
        Me.TXT_HighlightColor.TabIndex = 5
        '
        'CHK_Highlight
        '
        Me.CHK_Highlight.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Highlight.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_Highlight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_Highlight.Location = New System.Drawing.Point(19, 24)
        Me.CHK_Highlight.Name = "CHK_Highlight"
        Me.CHK_Highlight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_Highlight.Size = New System.Drawing.Size(311, 20)
        Me.CHK_Highlight.TabIndex = 0
        Me.CHK_Highlight.Text = "Highlight Required Data on Property Pages"
        Me.CHK_Highlight.UseVisualStyleBackColor = False
        '
        'FRM_ActionMsgs
        '
        Me.FRM_ActionMsgs.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ActionMsgs.Controls.Add(Me.CHK_ActionForceSet)
        Me.FRM_ActionMsgs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ActionMsgs.Location = New System.Drawing.Point(20, 375)
        Me.FRM_ActionMsgs.Name = "FRM_ActionMsgs"
        Me.FRM_ActionMsgs.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ActionMsgs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ActionMsgs.Size = New System.Drawing.Size(348, 64)
        Me.FRM_ActionMsgs.TabIndex = 4
        Me.FRM_ActionMsgs.TabStop = False
        Me.FRM_ActionMsgs.Text = "Action Messages"
        '
        'CHK_ActionForceSet
        '
        Me.CHK_ActionForceSet.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ActionForceSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ActionForceSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ActionForceSet.Location = New System.Drawing.Point(19, 24)
        Me.CHK_ActionForceSet.Name = "CHK_ActionForceSet"
        Me.CHK_ActionForceSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ActionForceSet.Size = New System.Drawing.Size(218, 20)
        Me.CHK_ActionForceSet.TabIndex = 0
        Me.CHK_ActionForceSet.Text = "Force Set Calculation Time"
        Me.CHK_ActionForceSet.UseVisualStyleBackColor = False
        '
        'OptionsGenShow_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FRM_ActionMsgs)
        Me.Controls.Add(Me.FRM_Highlight)
        Me.Controls.Add(Me.FRM_SaveScenario)
        Me.Controls.Add(Me.FRM_Confirm)
        Me.Controls.Add(Me.FRM_Show)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsGenShow_UC"
        Me.Size = New System.Drawing.Size(383, 470)
        Me.FRM_Show.ResumeLayout(False)
        Me.FRM_Confirm.ResumeLayout(False)
        Me.FRM_SaveScenario.ResumeLayout(False)
        Me.FRM_Highlight.ResumeLayout(False)
        Me.FRM_Highlight.PerformLayout()
        Me.FRM_ActionMsgs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CHK_ShowStartup As CheckBox
    Public WithEvents CHK_OrthogonalDrawingTips As CheckBox
    Friend WithEvents FRM_Show As GroupBox
    Public WithEvents FRM_Confirm As GroupBox
    Public WithEvents CHK_Confirm As CheckBox
    Public WithEvents FRM_SaveScenario As GroupBox
    Public WithEvents CHK_ShowOpenPrompt As CheckBox
    Public WithEvents CHK_SaveLastScenario As CheckBox
    Public WithEvents FRM_Highlight As GroupBox
    Public WithEvents CHK_Highlight As CheckBox
    Public WithEvents FRM_ActionMsgs As GroupBox
    Public WithEvents CHK_ActionForceSet As CheckBox
    Friend WithEvents BTN_SetHighlightColor As Button
    Friend WithEvents TXT_HighlightColor As TextBox
    Public WithEvents LBL_HighlightColor As Label
    Friend WithEvents CHK_ShowWelcomeScreen As CheckBox
End Class
