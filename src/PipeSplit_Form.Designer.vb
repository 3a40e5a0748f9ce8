<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PipeSplit_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TXT_PercentageA = New System.Windows.Forms.TextBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.OPT_PipeA = New System.Windows.Forms.RadioButton()
        Me.OPT_PipeB = New System.Windows.Forms.RadioButton()
        Me.LBL_SplitInfo = New System.Windows.Forms.Label()
        Me.LBL_Percentage_Info = New System.Windows.Forms.Label()
        Me.LBL_pipeA = New System.Windows.Forms.Label()
        Me.LBL_pipeB = New System.Windows.Forms.Label()
        Me.TXT_PercentageB = New System.Windows.Forms.TextBox()
        Me.LBL_0 = New System.Windows.Forms.Label()
        Me.LBL_PipeEnd = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TRB_PipePercentage = New CodeBase.AFTTrackBar()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TXT_PercentageA
        '
        Me.TXT_PercentageA.Location = New System.Drawing.Point(12, 93)
        Me.TXT_PercentageA.Name = "TXT_PercentageA"
        Me.TXT_PercentageA.Size = New System.Drawing.Size(44, 20)
        Me.TXT_PercentageA.TabIndex = 0
        Me.TXT_PercentageA.Text = "50"
        Me.TXT_PercentageA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(30, 185)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(75, 27)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(125, 185)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 27)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'OPT_PipeA
        '
        Me.OPT_PipeA.AutoSize = True
        Me.OPT_PipeA.Location = New System.Drawing.Point(25, 153)
        Me.OPT_PipeA.Name = "OPT_PipeA"
        Me.OPT_PipeA.Size = New System.Drawing.Size(56, 17)
        Me.OPT_PipeA.TabIndex = 4
        Me.OPT_PipeA.TabStop = True
        Me.OPT_PipeA.Text = "Pipe A"
        Me.OPT_PipeA.UseVisualStyleBackColor = True
        '
        'OPT_PipeB
        '
        Me.OPT_PipeB.AutoSize = True
        Me.OPT_PipeB.Location = New System.Drawing.Point(156, 153)
        Me.OPT_PipeB.Name = "OPT_PipeB"
        Me.OPT_PipeB.Size = New System.Drawing.Size(56, 17)
        Me.OPT_PipeB.TabIndex = 5
        Me.OPT_PipeB.TabStop = True
        Me.OPT_PipeB.Text = "Pipe B"
        Me.OPT_PipeB.UseVisualStyleBackColor = True
        '
        'LBL_SplitInfo
        '
        Me.LBL_SplitInfo.AutoSize = True
        Me.LBL_SplitInfo.Location = New System.Drawing.Point(45, 137)
        Me.LBL_SplitInfo.Name = "LBL_SplitInfo"
        Me.LBL_SplitInfo.Size = New System.Drawing.Size(130, 13)
        Me.LBL_SplitInfo.TabIndex = 6
        Me.LBL_SplitInfo.Text = "Move Fittings && Losses to:"
        '
        'LBL_Percentage_Info
        '
        Me.LBL_Percentage_Info.AutoSize = True
        Me.LBL_Percentage_Info.Location = New System.Drawing.Point(26, 16)
        Me.LBL_Percentage_Info.Name = "LBL_Percentage_Info"
        Me.LBL_Percentage_Info.Size = New System.Drawing.Size(158, 13)
        Me.LBL_Percentage_Info.TabIndex = 7
        Me.LBL_Percentage_Info.Text = "Select junction location on pipe:"
        '
        'LBL_pipeA
        '
        Me.LBL_pipeA.AutoSize = True
        Me.LBL_pipeA.Location = New System.Drawing.Point(15, 77)
        Me.LBL_pipeA.Name = "LBL_pipeA"
        Me.LBL_pipeA.Size = New System.Drawing.Size(38, 13)
        Me.LBL_pipeA.TabIndex = 8
        Me.LBL_pipeA.Text = "Pipe A"
        '
        'LBL_pipeB
        '
        Me.LBL_pipeB.AutoSize = True
        Me.LBL_pipeB.Location = New System.Drawing.Point(147, 77)
        Me.LBL_pipeB.Name = "LBL_pipeB"
        Me.LBL_pipeB.Size = New System.Drawing.Size(38, 13)
        Me.LBL_pipeB.TabIndex = 9
        Me.LBL_pipeB.Text = "Pipe B"
        '
        'TXT_PercentageB
        '
        Me.TXT_PercentageB.Location = New System.Drawing.Point(143, 93)
        Me.TXT_PercentageB.Name = "TXT_PercentageB"
        Me.TXT_PercentageB.ReadOnly = True
        Me.TXT_PercentageB.Size = New System.Drawing.Size(46, 20)
        Me.TXT_PercentageB.TabIndex = 10
        Me.TXT_PercentageB.Text = "50"
        Me.TXT_PercentageB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LBL_0
        '
        Me.LBL_0.AutoSize = True
        Me.LBL_0.Location = New System.Drawing.Point(12, 53)
        Me.LBL_0.Name = "LBL_0"
        Me.LBL_0.Size = New System.Drawing.Size(13, 13)
        Me.LBL_0.TabIndex = 12
        Me.LBL_0.Text = "0"
        '
        'LBL_PipeEnd
        '
        Me.LBL_PipeEnd.AutoSize = True
        Me.LBL_PipeEnd.Location = New System.Drawing.Point(164, 53)
        Me.LBL_PipeEnd.Name = "LBL_PipeEnd"
        Me.LBL_PipeEnd.Size = New System.Drawing.Size(25, 13)
        Me.LBL_PipeEnd.TabIndex = 13
        Me.LBL_PipeEnd.Text = "100"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LBL_Percentage_Info)
        Me.GroupBox1.Controls.Add(Me.LBL_pipeB)
        Me.GroupBox1.Controls.Add(Me.LBL_PipeEnd)
        Me.GroupBox1.Controls.Add(Me.TXT_PercentageB)
        Me.GroupBox1.Controls.Add(Me.TXT_PercentageA)
        Me.GroupBox1.Controls.Add(Me.LBL_pipeA)
        Me.GroupBox1.Controls.Add(Me.TRB_PipePercentage)
        Me.GroupBox1.Controls.Add(Me.LBL_0)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(207, 122)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'TRB_PipePercentage
        '
        Me.TRB_PipePercentage.BackColor = System.Drawing.Color.Transparent
        Me.TRB_PipePercentage.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.TRB_PipePercentage.ColorBarInner = System.Drawing.SystemColors.Control
        Me.TRB_PipePercentage.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.TRB_PipePercentage.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.TRB_PipePercentage.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.TRB_PipePercentage.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.TRB_PipePercentage.ColorScheme = CodeBase.AFTTrackBar.ColorSchemes.AFTGreen
        Me.TRB_PipePercentage.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.TRB_PipePercentage.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.TRB_PipePercentage.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.TRB_PipePercentage.LargeChange = CType(5UI, UInteger)
        Me.TRB_PipePercentage.Location = New System.Drawing.Point(12, 32)
        Me.TRB_PipePercentage.Name = "TRB_PipePercentage"
        Me.TRB_PipePercentage.Size = New System.Drawing.Size(177, 23)
        Me.TRB_PipePercentage.SmallChange = CType(1UI, UInteger)
        Me.TRB_PipePercentage.TabIndex = 11
        Me.TRB_PipePercentage.Text = "RenveviaTrackBar1"
        Me.TRB_PipePercentage.ThumbRoundRectSize = New System.Drawing.Size(4, 3)
        Me.TRB_PipePercentage.ThumbSize = 9
        '
        'PipeSplit_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(232, 217)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.OPT_PipeB)
        Me.Controls.Add(Me.OPT_PipeA)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.LBL_SplitInfo)
        Me.Controls.Add(Me.BTN_OK)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PipeSplit_Form"
        Me.Padding = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Place Junction on Pipe"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ImageSlider1 As DevExpress.XtraEditors.Controls.ImageSlider
    Friend WithEvents TXT_PercentageA As System.Windows.Forms.TextBox
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents OPT_PipeA As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_PipeB As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_SplitInfo As System.Windows.Forms.Label
    Friend WithEvents LBL_Percentage_Info As System.Windows.Forms.Label
    Friend WithEvents LBL_pipeA As System.Windows.Forms.Label
    Friend WithEvents LBL_pipeB As System.Windows.Forms.Label
    Friend WithEvents TXT_PercentageB As System.Windows.Forms.TextBox
    Friend WithEvents TRB_PipePercentage As CodeBase.AFTTrackBar
    Friend WithEvents LBL_0 As System.Windows.Forms.Label
    Friend WithEvents LBL_PipeEnd As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
