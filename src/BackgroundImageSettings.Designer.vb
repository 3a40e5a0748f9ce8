<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackgroundImageSettings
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Width = New System.Windows.Forms.TextBox()
        Me.txt_Height = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chk_Aspect = New System.Windows.Forms.CheckBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_Default = New System.Windows.Forms.Button()
        Me.tb_height = New CodeBase.AFTTrackBar()
        Me.tb_Width = New CodeBase.AFTTrackBar()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Width:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Width
        '
        Me.txt_Width.Location = New System.Drawing.Point(64, 18)
        Me.txt_Width.Name = "txt_Width"
        Me.txt_Width.Size = New System.Drawing.Size(63, 20)
        Me.txt_Width.TabIndex = 1
        '
        'txt_Height
        '
        Me.txt_Height.Location = New System.Drawing.Point(64, 44)
        Me.txt_Height.Name = "txt_Height"
        Me.txt_Height.Size = New System.Drawing.Size(63, 20)
        Me.txt_Height.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Height:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_Aspect
        '
        Me.chk_Aspect.AutoSize = True
        Me.chk_Aspect.Location = New System.Drawing.Point(64, 77)
        Me.chk_Aspect.Name = "chk_Aspect"
        Me.chk_Aspect.Size = New System.Drawing.Size(115, 17)
        Me.chk_Aspect.TabIndex = 5
        Me.chk_Aspect.Text = "Keep Aspect Ratio"
        Me.chk_Aspect.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(344, 73)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(63, 23)
        Me.btn_OK.TabIndex = 6
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(413, 73)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(63, 23)
        Me.btn_Cancel.TabIndex = 7
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_Default
        '
        Me.btn_Default.Location = New System.Drawing.Point(204, 73)
        Me.btn_Default.Name = "btn_Default"
        Me.btn_Default.Size = New System.Drawing.Size(63, 23)
        Me.btn_Default.TabIndex = 8
        Me.btn_Default.Text = "Default"
        Me.btn_Default.UseVisualStyleBackColor = True
        '
        'tb_height
        '
        Me.tb_height.BackColor = System.Drawing.Color.Transparent
        Me.tb_height.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.tb_height.ColorBarInner = System.Drawing.SystemColors.Control
        Me.tb_height.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.tb_height.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.tb_height.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.tb_height.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.tb_height.ColorScheme = CodeBase.AFTTrackBar.ColorSchemes.AFTGreen
        Me.tb_height.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.tb_height.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.tb_height.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.tb_height.LargeChange = CType(1000, UInteger)
        Me.tb_height.Location = New System.Drawing.Point(142, 41)
        Me.tb_height.Maximum = 10000
        Me.tb_height.Minimum = 100
        Me.tb_height.Name = "tb_height"
        Me.tb_height.Size = New System.Drawing.Size(341, 23)
        Me.tb_height.SmallChange = CType(1, UInteger)
        Me.tb_height.TabIndex = 10
        Me.tb_height.Text = "AftTrackBar2"
        Me.tb_height.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
        Me.tb_height.Value = 100
        '
        'tb_Width
        '
        Me.tb_Width.BackColor = System.Drawing.Color.Transparent
        Me.tb_Width.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.tb_Width.ColorBarInner = System.Drawing.SystemColors.Control
        Me.tb_Width.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.tb_Width.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.tb_Width.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.tb_Width.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.tb_Width.ColorScheme = CodeBase.AFTTrackBar.ColorSchemes.AFTGreen
        Me.tb_Width.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.tb_Width.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.tb_Width.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.tb_Width.LargeChange = CType(5, UInteger)
        Me.tb_Width.Location = New System.Drawing.Point(142, 15)
        Me.tb_Width.Maximum = 10000
        Me.tb_Width.Minimum = 100
        Me.tb_Width.Name = "tb_Width"
        Me.tb_Width.Size = New System.Drawing.Size(341, 23)
        Me.tb_Width.SmallChange = CType(1, UInteger)
        Me.tb_Width.TabIndex = 9
        Me.tb_Width.Text = "AftTrackBar1"
        Me.tb_Width.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
        Me.tb_Width.Value = 100
        '
        'BackgroundImageSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 111)
        Me.ControlBox = False
        Me.Controls.Add(Me.tb_height)
        Me.Controls.Add(Me.tb_Width)
        Me.Controls.Add(Me.btn_Default)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.chk_Aspect)
        Me.Controls.Add(Me.txt_Height)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Width)
        Me.Controls.Add(Me.Label1)
        Me.Name = "BackgroundImageSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Picture Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Width As System.Windows.Forms.TextBox
    Friend WithEvents txt_Height As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chk_Aspect As System.Windows.Forms.CheckBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_Default As System.Windows.Forms.Button
    Friend WithEvents tb_Width As CodeBase.AFTTrackBar
    Friend WithEvents tb_height As CodeBase.AFTTrackBar
End Class
