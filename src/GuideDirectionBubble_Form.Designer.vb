<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GuideDirectionBubble_Form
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
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.pbRight = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbLeft = New System.Windows.Forms.PictureBox()
        CType(Me.pbRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDesc
        '
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.Location = New System.Drawing.Point(30, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Padding = New System.Windows.Forms.Padding(0, 12, 0, 0)
        Me.lblDesc.Size = New System.Drawing.Size(158, 60)
        Me.lblDesc.TabIndex = 1
        Me.lblDesc.Text = "Label2"
        '
        'label3
        '
        Me.label3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(18, 2)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(12, 12)
        Me.label3.TabIndex = 0
        Me.label3.Text = "X"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbRight
        '
        Me.pbRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbRight.Location = New System.Drawing.Point(8, 12)
        Me.pbRight.MaximumSize = New System.Drawing.Size(16, 16)
        Me.pbRight.MinimumSize = New System.Drawing.Size(16, 16)
        Me.pbRight.Name = "pbRight"
        Me.pbRight.Size = New System.Drawing.Size(16, 16)
        Me.pbRight.TabIndex = 3
        Me.pbRight.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.pbRight)
        Me.Panel1.Controls.Add(Me.label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(188, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(8, 12, 8, 8)
        Me.Panel1.Size = New System.Drawing.Size(32, 60)
        Me.Panel1.TabIndex = 2
        '
        'Timer1
        '
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.pbLeft)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5, 0, 8, 8)
        Me.Panel2.Size = New System.Drawing.Size(30, 60)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 9, 5, 5)
        Me.Label1.Size = New System.Drawing.Size(29, 34)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "1."
        '
        'pbLeft
        '
        Me.pbLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbLeft.Location = New System.Drawing.Point(5, 36)
        Me.pbLeft.MaximumSize = New System.Drawing.Size(16, 16)
        Me.pbLeft.MinimumSize = New System.Drawing.Size(16, 16)
        Me.pbLeft.Name = "pbLeft"
        Me.pbLeft.Size = New System.Drawing.Size(16, 16)
        Me.pbLeft.TabIndex = 3
        Me.pbLeft.TabStop = False
        '
        'GuideDirectionBubble_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LavenderBlush
        Me.ClientSize = New System.Drawing.Size(220, 60)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "GuideDirectionBubble"
        Me.ShowInTaskbar = False
        Me.Text = "GuideDirectionBubble"
        Me.TransparencyKey = System.Drawing.Color.LavenderBlush
        CType(Me.pbRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pbLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDesc As Label
    Friend WithEvents label3 As Label
    Friend WithEvents pbRight As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents pbLeft As PictureBox
End Class
