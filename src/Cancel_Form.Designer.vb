<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Cancel_Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents LBL_Info As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.LBL_Info = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(122, 88)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(79, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     &Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        Me.LBL_Info.AutoSize = True
        Me.LBL_Info.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Info.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Info.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Info.Location = New System.Drawing.Point(12, 8)
        Me.LBL_Info.MaximumSize = New System.Drawing.Size(310, 0)
        Me.LBL_Info.Name = "LBL_Info"
        Me.LBL_Info.Padding = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.LBL_Info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Info.Size = New System.Drawing.Size(45, 31)
        Me.LBL_Info.TabIndex = 0
        Me.LBL_Info.Text = "Info"
        Me.AcceptButton = Me.BTN_Cancel
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(322, 122)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.LBL_Info)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(200, 210)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CancelForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sorting..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
