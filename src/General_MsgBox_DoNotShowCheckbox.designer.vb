<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class General_MsgBox_DoNotShowCheckbox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(General_MsgBox_DoNotShowCheckbox))
        Me.FRM_QuestionControls = New System.Windows.Forms.Panel()
        Me.IMG_Msgbox = New System.Windows.Forms.PictureBox()
        Me.LBL_Question = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHK_DoNotShowAgain = New System.Windows.Forms.CheckBox()
        Me.PNL_YesNoOkCancel = New CodeBase.AFTPanel()
        Me.BTN_Yes = New System.Windows.Forms.Button()
        Me.BTN_No = New System.Windows.Forms.Button()
        Me.FRM_QuestionControls.SuspendLayout()
        CType(Me.IMG_Msgbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_YesNoOkCancel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_QuestionControls
        '
        Me.FRM_QuestionControls.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_QuestionControls.Controls.Add(Me.IMG_Msgbox)
        Me.FRM_QuestionControls.Controls.Add(Me.LBL_Question)
        Me.FRM_QuestionControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_QuestionControls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_QuestionControls.Location = New System.Drawing.Point(0, 0)
        Me.FRM_QuestionControls.Name = "FRM_QuestionControls"
        Me.FRM_QuestionControls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_QuestionControls.Size = New System.Drawing.Size(476, 144)
        Me.FRM_QuestionControls.TabIndex = 2
        '
        'IMG_Msgbox
        '
        Me.IMG_Msgbox.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Msgbox.Image = CType(resources.GetObject("IMG_Msgbox.Image"), System.Drawing.Image)
        Me.IMG_Msgbox.Location = New System.Drawing.Point(16, 9)
        Me.IMG_Msgbox.Name = "IMG_Msgbox"
        Me.IMG_Msgbox.Size = New System.Drawing.Size(32, 30)
        Me.IMG_Msgbox.TabIndex = 13
        Me.IMG_Msgbox.TabStop = False
        '
        'LBL_Question
        '
        Me.LBL_Question.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Question.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Question.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Question.Location = New System.Drawing.Point(64, 9)
        Me.LBL_Question.Name = "LBL_Question"
        Me.LBL_Question.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Question.Size = New System.Drawing.Size(409, 79)
        Me.LBL_Question.TabIndex = 0
        Me.LBL_Question.Text = "Question"
        '
        'CHK_DoNotShowAgain
        '
        Me.CHK_DoNotShowAgain.AutoSize = True
        Me.CHK_DoNotShowAgain.Location = New System.Drawing.Point(16, 20)
        Me.CHK_DoNotShowAgain.Name = "CHK_DoNotShowAgain"
        Me.CHK_DoNotShowAgain.Size = New System.Drawing.Size(120, 17)
        Me.CHK_DoNotShowAgain.TabIndex = 3
        Me.CHK_DoNotShowAgain.Text = "Do Not Show Again"
        Me.ToolTip1.SetToolTip(Me.CHK_DoNotShowAgain, "Save my choice and do not show this dialog again. This choice will be remembered " &
        "while the application is running.")
        Me.CHK_DoNotShowAgain.UseVisualStyleBackColor = True
        '
        'PNL_YesNoOkCancel
        '
        Me.PNL_YesNoOkCancel.BorderColorDark = System.Drawing.Color.Empty
        Me.PNL_YesNoOkCancel.BorderColorLight = System.Drawing.SystemColors.Window
        Me.PNL_YesNoOkCancel.BorderShowBottom = False
        Me.PNL_YesNoOkCancel.BorderShowLeft = False
        Me.PNL_YesNoOkCancel.BorderShowRight = False
        Me.PNL_YesNoOkCancel.Caption = ""
        Me.PNL_YesNoOkCancel.Controls.Add(Me.CHK_DoNotShowAgain)
        Me.PNL_YesNoOkCancel.Controls.Add(Me.BTN_Yes)
        Me.PNL_YesNoOkCancel.Controls.Add(Me.BTN_No)
        Me.PNL_YesNoOkCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_YesNoOkCancel.GradientAngle = 90.0!
        Me.PNL_YesNoOkCancel.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.Location = New System.Drawing.Point(0, 91)
        Me.PNL_YesNoOkCancel.Name = "PNL_YesNoOkCancel"
        Me.PNL_YesNoOkCancel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.PNL_YesNoOkCancel.Size = New System.Drawing.Size(476, 53)
        Me.PNL_YesNoOkCancel.TabIndex = 3
        Me.PNL_YesNoOkCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_Yes
        '
        Me.BTN_Yes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Yes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Yes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Yes.Image = My.Resources.Resources.aft16_check
        Me.BTN_Yes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Yes.Location = New System.Drawing.Point(268, 14)
        Me.BTN_Yes.Name = "BTN_Yes"
        Me.BTN_Yes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Yes.Size = New System.Drawing.Size(93, 27)
        Me.BTN_Yes.TabIndex = 0
        Me.BTN_Yes.Text = "&Yes"
        Me.BTN_Yes.UseVisualStyleBackColor = False
        '
        'BTN_No
        '
        Me.BTN_No.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_No.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_No.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_No.Image = My.Resources.Resources.aft16_cancel
        Me.BTN_No.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_No.Location = New System.Drawing.Point(371, 14)
        Me.BTN_No.Name = "BTN_No"
        Me.BTN_No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_No.Size = New System.Drawing.Size(93, 27)
        Me.BTN_No.TabIndex = 2
        Me.BTN_No.Text = "&No"
        Me.BTN_No.UseVisualStyleBackColor = False
        '
        'General_MsgBox_DoNotShowCheckbox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(476, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.PNL_YesNoOkCancel)
        Me.Controls.Add(Me.FRM_QuestionControls)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "General_MsgBox_DoNotShowCheckbox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Question"
        Me.TopMost = True
        Me.FRM_QuestionControls.ResumeLayout(False)
        CType(Me.IMG_Msgbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_YesNoOkCancel.ResumeLayout(False)
        Me.PNL_YesNoOkCancel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PNL_YesNoOkCancel As CodeBase.AFTPanel
    Public WithEvents BTN_Yes As System.Windows.Forms.Button
    Public WithEvents BTN_No As System.Windows.Forms.Button


    Public WithEvents FRM_QuestionControls As System.Windows.Forms.Panel
    Public WithEvents IMG_Msgbox As System.Windows.Forms.PictureBox
    Public WithEvents LBL_Question As System.Windows.Forms.Label
    Friend WithEvents CHK_DoNotShowAgain As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
