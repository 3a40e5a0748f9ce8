<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsGenOther_UC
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
        Me.FRM_MaxNumPoints = New System.Windows.Forms.GroupBox()
        Me.TXT_MaxGraphPoints = New System.Windows.Forms.TextBox()
        Me.LBL_MaxGraphPoints = New System.Windows.Forms.Label()
        Me.TXT_MaxTablePoints = New System.Windows.Forms.TextBox()
        Me.LBL_MaxTablePoints = New System.Windows.Forms.Label()
        Me.CHK_EnterToCloseForm = New System.Windows.Forms.CheckBox()
        Me.FRM_Flash = New CodeBase.AFTCheckedGroupBox()
        Me.TXT_Flash = New System.Windows.Forms.TextBox()
        Me.LBL_Flash = New System.Windows.Forms.Label()
        Me.FRM_MaxNumPoints.SuspendLayout()
        Me.FRM_Flash.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_MaxNumPoints
        '
        Me.FRM_MaxNumPoints.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_MaxNumPoints.Controls.Add(Me.TXT_MaxGraphPoints)
        Me.FRM_MaxNumPoints.Controls.Add(Me.LBL_MaxGraphPoints)
        Me.FRM_MaxNumPoints.Controls.Add(Me.TXT_MaxTablePoints)
        Me.FRM_MaxNumPoints.Controls.Add(Me.LBL_MaxTablePoints)
        Me.FRM_MaxNumPoints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_MaxNumPoints.Location = New System.Drawing.Point(20, 24)
        Me.FRM_MaxNumPoints.Name = "FRM_MaxNumPoints"
        Me.FRM_MaxNumPoints.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_MaxNumPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_MaxNumPoints.Size = New System.Drawing.Size(206, 79)
        Me.FRM_MaxNumPoints.TabIndex = 0
        Me.FRM_MaxNumPoints.TabStop = False
        Me.FRM_MaxNumPoints.Text = "Maximun Number Of"
        '
        'TXT_MaxGraphPoints
        '
        Me.TXT_MaxGraphPoints.AcceptsReturn = True
        Me.TXT_MaxGraphPoints.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxGraphPoints.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxGraphPoints.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxGraphPoints.Location = New System.Drawing.Point(134, 46)
        Me.TXT_MaxGraphPoints.MaxLength = 0
        Me.TXT_MaxGraphPoints.Name = "TXT_MaxGraphPoints"
        Me.TXT_MaxGraphPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxGraphPoints.Size = New System.Drawing.Size(56, 20)
        Me.TXT_MaxGraphPoints.TabIndex = 1
        '
        'LBL_MaxGraphPoints
        '
        Me.LBL_MaxGraphPoints.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MaxGraphPoints.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxGraphPoints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxGraphPoints.Location = New System.Drawing.Point(15, 49)
        Me.LBL_MaxGraphPoints.Name = "LBL_MaxGraphPoints"
        Me.LBL_MaxGraphPoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxGraphPoints.Size = New System.Drawing.Size(117, 19)
        Me.LBL_MaxGraphPoints.TabIndex = 0
        Me.LBL_MaxGraphPoints.Text = "Data Points per Graph:"
        '
        'TXT_MaxTablePoints
        '
        Me.TXT_MaxTablePoints.AcceptsReturn = True
        Me.TXT_MaxTablePoints.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxTablePoints.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxTablePoints.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxTablePoints.Location = New System.Drawing.Point(134, 20)
        Me.TXT_MaxTablePoints.MaxLength = 0
        Me.TXT_MaxTablePoints.Name = "TXT_MaxTablePoints"
        Me.TXT_MaxTablePoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxTablePoints.Size = New System.Drawing.Size(56, 20)
        Me.TXT_MaxTablePoints.TabIndex = 1
        '
        'LBL_MaxTablePoints
        '
        Me.LBL_MaxTablePoints.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MaxTablePoints.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxTablePoints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxTablePoints.Location = New System.Drawing.Point(15, 23)
        Me.LBL_MaxTablePoints.Name = "LBL_MaxTablePoints"
        Me.LBL_MaxTablePoints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxTablePoints.Size = New System.Drawing.Size(109, 19)
        Me.LBL_MaxTablePoints.TabIndex = 0
        Me.LBL_MaxTablePoints.Text = "Rows in Tables:"
        '
        'CHK_EnterToCloseForm
        '
        Me.CHK_EnterToCloseForm.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_EnterToCloseForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_EnterToCloseForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_EnterToCloseForm.Location = New System.Drawing.Point(20, 177)
        Me.CHK_EnterToCloseForm.Name = "CHK_EnterToCloseForm"
        Me.CHK_EnterToCloseForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_EnterToCloseForm.Size = New System.Drawing.Size(265, 20)
        Me.CHK_EnterToCloseForm.TabIndex = 4
        Me.CHK_EnterToCloseForm.Text = "Pressing Enter Accepts Changes and Closes Form"
        Me.CHK_EnterToCloseForm.UseVisualStyleBackColor = False
        '
        'FRM_Flash
        '
        Me.FRM_Flash.AFTLineColor = System.Drawing.Color.LightGray
        Me.FRM_Flash.AFTText = "Flash Curve Fit"
        Me.FRM_Flash.Controls.Add(Me.TXT_Flash)
        Me.FRM_Flash.Controls.Add(Me.LBL_Flash)
        Me.FRM_Flash.Location = New System.Drawing.Point(20, 109)
        Me.FRM_Flash.Name = "FRM_Flash"
        Me.FRM_Flash.Size = New System.Drawing.Size(206, 62)
        Me.FRM_Flash.TabIndex = 3
        '
        'TXT_Flash
        '
        Me.TXT_Flash.AcceptsReturn = True
        Me.TXT_Flash.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Flash.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Flash.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Flash.Location = New System.Drawing.Point(134, 28)
        Me.TXT_Flash.MaxLength = 0
        Me.TXT_Flash.Name = "TXT_Flash"
        Me.TXT_Flash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Flash.Size = New System.Drawing.Size(56, 20)
        Me.TXT_Flash.TabIndex = 1
        '
        'LBL_Flash
        '
        Me.LBL_Flash.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Flash.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Flash.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Flash.Location = New System.Drawing.Point(15, 31)
        Me.LBL_Flash.Name = "LBL_Flash"
        Me.LBL_Flash.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Flash.Size = New System.Drawing.Size(109, 19)
        Me.LBL_Flash.TabIndex = 0
        Me.LBL_Flash.Text = "Number of Fl&ashes:"
        '
        'OptionsGenOther_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.CHK_EnterToCloseForm)
        Me.Controls.Add(Me.FRM_Flash)
        Me.Controls.Add(Me.FRM_MaxNumPoints)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsGenOther_UC"
        Me.Size = New System.Drawing.Size(383, 439)
        Me.FRM_MaxNumPoints.ResumeLayout(False)
        Me.FRM_MaxNumPoints.PerformLayout()
        Me.FRM_Flash.ResumeLayout(False)
        Me.FRM_Flash.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents TXT_Flash As TextBox
    Public WithEvents LBL_Flash As Label
    Public WithEvents FRM_MaxNumPoints As GroupBox
    Public WithEvents TXT_MaxTablePoints As TextBox
    Public WithEvents LBL_MaxTablePoints As Label
    Public WithEvents TXT_MaxGraphPoints As TextBox
    Public WithEvents LBL_MaxGraphPoints As Label
    Friend WithEvents FRM_Flash As AFTCheckedGroupBox
    Public WithEvents CHK_EnterToCloseForm As CheckBox
End Class
