<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GuideItem_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.pnlBorder = New System.Windows.Forms.Panel
        Me.pnlContent = New System.Windows.Forms.Panel
        Me.imgLarge = New System.Windows.Forms.PictureBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.pnlCaption = New System.Windows.Forms.Panel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.imgCaption = New System.Windows.Forms.PictureBox
        Me.imgDown = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlBorder.SuspendLayout()
        Me.pnlContent.SuspendLayout()
        CType(Me.imgLarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCaption.SuspendLayout()
        CType(Me.imgCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBorder
        '
        Me.pnlBorder.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pnlBorder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBorder.Controls.Add(Me.pnlContent)
        Me.pnlBorder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBorder.Location = New System.Drawing.Point(4, 8)
        Me.pnlBorder.Name = "pnlBorder"
        Me.pnlBorder.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlBorder.Size = New System.Drawing.Size(287, 254)
        Me.pnlBorder.TabIndex = 0
        '
        'pnlContent
        '
        Me.pnlContent.Controls.Add(Me.imgLarge)
        Me.pnlContent.Controls.Add(Me.lblDescription)
        Me.pnlContent.Controls.Add(Me.pnlCaption)
        Me.pnlContent.Controls.Add(Me.imgDown)
        Me.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContent.Location = New System.Drawing.Point(2, 2)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(281, 248)
        Me.pnlContent.TabIndex = 1
        '
        'imgLarge
        '
        Me.imgLarge.Dock = System.Windows.Forms.DockStyle.Top
        Me.imgLarge.Location = New System.Drawing.Point(0, 91)
        Me.imgLarge.Name = "imgLarge"
        Me.imgLarge.Size = New System.Drawing.Size(281, 128)
        Me.imgLarge.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgLarge.TabIndex = 3
        Me.imgLarge.TabStop = False
        Me.imgLarge.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Black
        Me.lblDescription.Location = New System.Drawing.Point(0, 46)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.Size = New System.Drawing.Size(281, 45)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "This is the Description"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCaption
        '
        Me.pnlCaption.Controls.Add(Me.TextBox1)
        Me.pnlCaption.Controls.Add(Me.lblCaption)
        Me.pnlCaption.Controls.Add(Me.imgCaption)
        Me.pnlCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCaption.Location = New System.Drawing.Point(0, 0)
        Me.pnlCaption.Name = "pnlCaption"
        Me.pnlCaption.Size = New System.Drawing.Size(281, 46)
        Me.pnlCaption.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBox1.Location = New System.Drawing.Point(40, 0)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(241, 20)
        Me.TextBox1.TabIndex = 3
        '
        'lblCaption
        '
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCaption.Font = New System.Drawing.Font("Tahoma", 15.75!)
        Me.lblCaption.Location = New System.Drawing.Point(40, 0)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.lblCaption.Size = New System.Drawing.Size(241, 46)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Guide Item"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imgCaption
        '
        Me.imgCaption.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgCaption.Location = New System.Drawing.Point(0, 0)
        Me.imgCaption.Name = "imgCaption"
        Me.imgCaption.Padding = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.imgCaption.Size = New System.Drawing.Size(40, 46)
        Me.imgCaption.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgCaption.TabIndex = 2
        Me.imgCaption.TabStop = False
        Me.imgCaption.Visible = False
        '
        'imgDown
        '
        Me.imgDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.imgDown.Image = My.Resources.Resources.Guidedownarrow
        Me.imgDown.Location = New System.Drawing.Point(0, 218)
        Me.imgDown.Name = "imgDown"
        Me.imgDown.Size = New System.Drawing.Size(281, 30)
        Me.imgDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgDown.TabIndex = 1
        Me.imgDown.TabStop = False
        '
        'GuideItem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlBorder)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "GuideItem"
        Me.Padding = New System.Windows.Forms.Padding(4, 8, 4, 0)
        Me.Size = New System.Drawing.Size(295, 262)
        Me.pnlBorder.ResumeLayout(False)
        Me.pnlContent.ResumeLayout(False)
        CType(Me.imgLarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCaption.ResumeLayout(False)
        Me.pnlCaption.PerformLayout()
        CType(Me.imgCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBorder As System.Windows.Forms.Panel
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents pnlContent As System.Windows.Forms.Panel
    Friend WithEvents imgDown As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCaption As System.Windows.Forms.Panel
    Friend WithEvents imgCaption As System.Windows.Forms.PictureBox
    Friend WithEvents imgLarge As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
