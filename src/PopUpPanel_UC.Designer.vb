<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PopUpPanel_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.PIC_PictureBox = New System.Windows.Forms.PictureBox()
        Me.LBL_Message = New System.Windows.Forms.Label()
        CType(Me.PIC_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.FlatAppearance.BorderColor = System.Drawing.SystemColors.Info
        Me.BTN_Close.FlatAppearance.BorderSize = 0
        Me.BTN_Close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Close.Location = New System.Drawing.Point(358, 0)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New System.Drawing.Size(23, 23)
        Me.BTN_Close.TabIndex = 2
        Me.BTN_Close.TabStop = False
        Me.BTN_Close.Text = "X"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'PIC_PictureBox
        '
        Me.PIC_PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PIC_PictureBox.Name = "PIC_PictureBox"
        Me.PIC_PictureBox.Size = New System.Drawing.Size(100, 50)
        Me.PIC_PictureBox.TabIndex = 3
        Me.PIC_PictureBox.TabStop = False
        Me.PIC_PictureBox.Visible = False
        '
        'LBL_Message
        '
        Me.LBL_Message.AutoSize = True
        Me.LBL_Message.Location = New System.Drawing.Point(-3, 0)
        Me.LBL_Message.Name = "LBL_Message"
        Me.LBL_Message.Size = New System.Drawing.Size(39, 13)
        Me.LBL_Message.TabIndex = 4
        Me.LBL_Message.Text = "Label1"
        Me.LBL_Message.Visible = False
        '
        'PopUpPanel_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LBL_Message)
        Me.Controls.Add(Me.PIC_PictureBox)
        Me.Controls.Add(Me.BTN_Close)
        Me.Name = "PopUpPanel_UC"
        Me.Size = New System.Drawing.Size(381, 205)
        CType(Me.PIC_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BTN_Close As Button
    Friend WithEvents PIC_PictureBox As PictureBox
    Friend WithEvents LBL_Message As Label
End Class
