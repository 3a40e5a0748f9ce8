<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AFTComboBoxSearch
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
    Me.ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'ComboBox1
    '
    Me.ComboBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ComboBox1.FormattingEnabled = True
    Me.ComboBox1.Location = New System.Drawing.Point(0, 0)
    Me.ComboBox1.Name = "ComboBox1"
    Me.ComboBox1.Size = New System.Drawing.Size(291, 21)
    Me.ComboBox1.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.DimGray
    Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Label1.Location = New System.Drawing.Point(0, 21)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(291, 1)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "Label1"
    '
    'AFTComboBoxSearch
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.ComboBox1)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Name = "AFTComboBoxSearch"
    Me.Size = New System.Drawing.Size(291, 22)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
