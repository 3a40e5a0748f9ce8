<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ApplyUnits_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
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
    Public WithEvents BTN_Select_Inverse As System.Windows.Forms.Button
    Public WithEvents BTN_Select_All As System.Windows.Forms.Button
    Public WithEvents BTN_Select_None As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents LST_Units As RENVEVIACheckedListBox
    Public WithEvents LBL_Header As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BTN_Select_Inverse = New System.Windows.Forms.Button
        Me.BTN_Select_All = New System.Windows.Forms.Button
        Me.BTN_Select_None = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.LST_Units = New RENVEVIACheckedListBox
        Me.LBL_Header = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BTN_Select_Inverse
        '
        Me.BTN_Select_Inverse.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Inverse.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Inverse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Inverse.Location = New System.Drawing.Point(103, 273)
        Me.BTN_Select_Inverse.Name = "BTN_Select_Inverse"
        Me.BTN_Select_Inverse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Inverse.Size = New System.Drawing.Size(42, 21)
        Me.BTN_Select_Inverse.TabIndex = 4
        Me.BTN_Select_Inverse.Text = "&Invert"
        Me.BTN_Select_Inverse.UseVisualStyleBackColor = False
        '
        'BTN_Select_All
        '
        Me.BTN_Select_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_All.Location = New System.Drawing.Point(19, 273)
        Me.BTN_Select_All.Name = "BTN_Select_All"
        Me.BTN_Select_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_All.Size = New System.Drawing.Size(42, 21)
        Me.BTN_Select_All.TabIndex = 2
        Me.BTN_Select_All.Text = "&All"
        Me.BTN_Select_All.UseVisualStyleBackColor = False
        '
        'BTN_Select_None
        '
        Me.BTN_Select_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_None.Location = New System.Drawing.Point(61, 273)
        Me.BTN_Select_None.Name = "BTN_Select_None"
        Me.BTN_Select_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_None.Size = New System.Drawing.Size(42, 21)
        Me.BTN_Select_None.TabIndex = 3
        Me.BTN_Select_None.Text = "&None"
        Me.BTN_Select_None.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(324, 57)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 6
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(324, 26)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 5
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'LST_Units
        '
        Me.LST_Units.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Units.CheckOnClick = True
        Me.LST_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Units.Location = New System.Drawing.Point(19, 26)
        Me.LST_Units.Name = "LST_Units"
        Me.LST_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Units.SelectedIndexLast = 0
        Me.LST_Units.Size = New System.Drawing.Size(297, 244)
        Me.LST_Units.Sorted = True
        Me.LST_Units.TabIndex = 1
        '
        'LBL_Header
        '
        Me.LBL_Header.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Header.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Header.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Header.Location = New System.Drawing.Point(19, 10)
        Me.LBL_Header.Name = "LBL_Header"
        Me.LBL_Header.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Header.Size = New System.Drawing.Size(154, 13)
        Me.LBL_Header.TabIndex = 0
        Me.LBL_Header.Text = "&Units to Apply:"
        '
        'ApplyUnitsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(426, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_Select_Inverse)
        Me.Controls.Add(Me.BTN_Select_All)
        Me.Controls.Add(Me.BTN_Select_None)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.LST_Units)
        Me.Controls.Add(Me.LBL_Header)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ApplyUnitsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Use Preferred Units"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
