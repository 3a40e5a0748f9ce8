<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SortOutput_Form
	Inherits System.Windows.Forms.Form

    Public WithEvents CHK_JctAbsolute As System.Windows.Forms.CheckBox
    Public WithEvents LST_JctSort As CodeBase.RENVEVIAListBox
    Public WithEvents OPT_JctSort_DoNotSort As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctSort_Ascending As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctSort_Descending As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Jct As System.Windows.Forms.Label
    Public WithEvents FRA_Jct As System.Windows.Forms.GroupBox
    Public WithEvents CHK_PipeAbsolute As System.Windows.Forms.CheckBox
    Public WithEvents LST_PipeSort As CodeBase.RENVEVIAListBox
    Public WithEvents OPT_PipeSort_Ascending As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PipeSort_DoNotSort As System.Windows.Forms.RadioButton
    Public WithEvents OPT_PipeSort_Descending As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Pipe As System.Windows.Forms.Label
    Public WithEvents FRA_Pipe As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Close As System.Windows.Forms.Button
    Public WithEvents BTN_Sort As System.Windows.Forms.Button
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FRA_Jct = New System.Windows.Forms.GroupBox()
        Me.CHK_JctAbsolute = New System.Windows.Forms.CheckBox()
        Me.LST_JctSort = New RENVEVIAListBox()
        Me.OPT_JctSort_DoNotSort = New System.Windows.Forms.RadioButton()
        Me.OPT_JctSort_Ascending = New System.Windows.Forms.RadioButton()
        Me.OPT_JctSort_Descending = New System.Windows.Forms.RadioButton()
        Me.LBL_Jct = New System.Windows.Forms.Label()
        Me.FRA_Pipe = New System.Windows.Forms.GroupBox()
        Me.CHK_PipeAbsolute = New System.Windows.Forms.CheckBox()
        Me.LST_PipeSort = New RENVEVIAListBox()
        Me.OPT_PipeSort_Ascending = New System.Windows.Forms.RadioButton()
        Me.OPT_PipeSort_DoNotSort = New System.Windows.Forms.RadioButton()
        Me.OPT_PipeSort_Descending = New System.Windows.Forms.RadioButton()
        Me.LBL_Pipe = New System.Windows.Forms.Label()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.BTN_Sort = New System.Windows.Forms.Button()
        Me.FRA_Jct.SuspendLayout()
        Me.FRA_Pipe.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRA_Jct
        '
        Me.FRA_Jct.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_Jct.Controls.Add(Me.CHK_JctAbsolute)
        Me.FRA_Jct.Controls.Add(Me.LST_JctSort)
        Me.FRA_Jct.Controls.Add(Me.OPT_JctSort_DoNotSort)
        Me.FRA_Jct.Controls.Add(Me.OPT_JctSort_Ascending)
        Me.FRA_Jct.Controls.Add(Me.OPT_JctSort_Descending)
        Me.FRA_Jct.Controls.Add(Me.LBL_Jct)
        Me.FRA_Jct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_Jct.Location = New System.Drawing.Point(12, 137)
        Me.FRA_Jct.Name = "FRA_Jct"
        Me.FRA_Jct.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_Jct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_Jct.Size = New System.Drawing.Size(351, 125)
        Me.FRA_Jct.TabIndex = 1
        Me.FRA_Jct.TabStop = False
        Me.FRA_Jct.Text = "&Junction Results"
        '
        'CHK_JctAbsolute
        '
        Me.CHK_JctAbsolute.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_JctAbsolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_JctAbsolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_JctAbsolute.Location = New System.Drawing.Point(16, 103)
        Me.CHK_JctAbsolute.Name = "CHK_JctAbsolute"
        Me.CHK_JctAbsolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_JctAbsolute.Size = New System.Drawing.Size(163, 18)
        Me.CHK_JctAbsolute.TabIndex = 4
        Me.CHK_JctAbsolute.Text = "Sort by Absolute &Value"
        Me.CHK_JctAbsolute.UseVisualStyleBackColor = False
        '
        'LST_JctSort
        '
        Me.LST_JctSort.BackColor = System.Drawing.SystemColors.Window
        Me.LST_JctSort.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_JctSort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_JctSort.Location = New System.Drawing.Point(132, 13)
        Me.LST_JctSort.Name = "LST_JctSort"
        Me.LST_JctSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_JctSort.SelectedIndexLast = 0
        Me.LST_JctSort.Size = New System.Drawing.Size(211, 82)
        Me.LST_JctSort.TabIndex = 5
        '
        'OPT_JctSort_DoNotSort
        '
        Me.OPT_JctSort_DoNotSort.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctSort_DoNotSort.Checked = True
        Me.OPT_JctSort_DoNotSort.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctSort_DoNotSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctSort_DoNotSort.Location = New System.Drawing.Point(16, 19)
        Me.OPT_JctSort_DoNotSort.Name = "OPT_JctSort_DoNotSort"
        Me.OPT_JctSort_DoNotSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctSort_DoNotSort.Size = New System.Drawing.Size(93, 18)
        Me.OPT_JctSort_DoNotSort.TabIndex = 0
        Me.OPT_JctSort_DoNotSort.TabStop = True
        Me.OPT_JctSort_DoNotSort.Tag = "2"
        Me.OPT_JctSort_DoNotSort.Text = "Do Not So&rt"
        Me.OPT_JctSort_DoNotSort.UseVisualStyleBackColor = False
        '
        'OPT_JctSort_Ascending
        '
        Me.OPT_JctSort_Ascending.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctSort_Ascending.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctSort_Ascending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctSort_Ascending.Location = New System.Drawing.Point(16, 38)
        Me.OPT_JctSort_Ascending.Name = "OPT_JctSort_Ascending"
        Me.OPT_JctSort_Ascending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctSort_Ascending.Size = New System.Drawing.Size(110, 18)
        Me.OPT_JctSort_Ascending.TabIndex = 1
        Me.OPT_JctSort_Ascending.TabStop = True
        Me.OPT_JctSort_Ascending.Tag = "1"
        Me.OPT_JctSort_Ascending.Text = "Asc&ending"
        Me.OPT_JctSort_Ascending.UseVisualStyleBackColor = False
        '
        'OPT_JctSort_Descending
        '
        Me.OPT_JctSort_Descending.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctSort_Descending.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctSort_Descending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctSort_Descending.Location = New System.Drawing.Point(16, 58)
        Me.OPT_JctSort_Descending.Name = "OPT_JctSort_Descending"
        Me.OPT_JctSort_Descending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctSort_Descending.Size = New System.Drawing.Size(110, 18)
        Me.OPT_JctSort_Descending.TabIndex = 2
        Me.OPT_JctSort_Descending.TabStop = True
        Me.OPT_JctSort_Descending.Tag = "0"
        Me.OPT_JctSort_Descending.Text = "Desce&nding"
        Me.OPT_JctSort_Descending.UseVisualStyleBackColor = False
        '
        'LBL_Jct
        '
        Me.LBL_Jct.AutoSize = True
        Me.LBL_Jct.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Jct.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Jct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Jct.Location = New System.Drawing.Point(20, 80)
        Me.LBL_Jct.Name = "LBL_Jct"
        Me.LBL_Jct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Jct.Size = New System.Drawing.Size(0, 13)
        Me.LBL_Jct.TabIndex = 3
        '
        'FRA_Pipe
        '
        Me.FRA_Pipe.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_Pipe.Controls.Add(Me.CHK_PipeAbsolute)
        Me.FRA_Pipe.Controls.Add(Me.LST_PipeSort)
        Me.FRA_Pipe.Controls.Add(Me.OPT_PipeSort_Ascending)
        Me.FRA_Pipe.Controls.Add(Me.OPT_PipeSort_DoNotSort)
        Me.FRA_Pipe.Controls.Add(Me.OPT_PipeSort_Descending)
        Me.FRA_Pipe.Controls.Add(Me.LBL_Pipe)
        Me.FRA_Pipe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_Pipe.Location = New System.Drawing.Point(12, 7)
        Me.FRA_Pipe.Name = "FRA_Pipe"
        Me.FRA_Pipe.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_Pipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_Pipe.Size = New System.Drawing.Size(351, 125)
        Me.FRA_Pipe.TabIndex = 0
        Me.FRA_Pipe.TabStop = False
        Me.FRA_Pipe.Text = "&Pipe Results"
        '
        'CHK_PipeAbsolute
        '
        Me.CHK_PipeAbsolute.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_PipeAbsolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_PipeAbsolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_PipeAbsolute.Location = New System.Drawing.Point(16, 103)
        Me.CHK_PipeAbsolute.Name = "CHK_PipeAbsolute"
        Me.CHK_PipeAbsolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_PipeAbsolute.Size = New System.Drawing.Size(163, 18)
        Me.CHK_PipeAbsolute.TabIndex = 4
        Me.CHK_PipeAbsolute.Text = "Sort &by Absolute Value"
        Me.CHK_PipeAbsolute.UseVisualStyleBackColor = False
        '
        'LST_PipeSort
        '
        Me.LST_PipeSort.BackColor = System.Drawing.SystemColors.Window
        Me.LST_PipeSort.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_PipeSort.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_PipeSort.Location = New System.Drawing.Point(132, 13)
        Me.LST_PipeSort.Name = "LST_PipeSort"
        Me.LST_PipeSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_PipeSort.SelectedIndexLast = 0
        Me.LST_PipeSort.Size = New System.Drawing.Size(211, 82)
        Me.LST_PipeSort.TabIndex = 5
        '
        'OPT_PipeSort_Ascending
        '
        Me.OPT_PipeSort_Ascending.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PipeSort_Ascending.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PipeSort_Ascending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PipeSort_Ascending.Location = New System.Drawing.Point(16, 38)
        Me.OPT_PipeSort_Ascending.Name = "OPT_PipeSort_Ascending"
        Me.OPT_PipeSort_Ascending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PipeSort_Ascending.Size = New System.Drawing.Size(110, 18)
        Me.OPT_PipeSort_Ascending.TabIndex = 1
        Me.OPT_PipeSort_Ascending.TabStop = True
        Me.OPT_PipeSort_Ascending.Tag = "1"
        Me.OPT_PipeSort_Ascending.Text = "&Ascending"
        Me.OPT_PipeSort_Ascending.UseVisualStyleBackColor = False
        '
        'OPT_PipeSort_DoNotSort
        '
        Me.OPT_PipeSort_DoNotSort.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PipeSort_DoNotSort.Checked = True
        Me.OPT_PipeSort_DoNotSort.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PipeSort_DoNotSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PipeSort_DoNotSort.Location = New System.Drawing.Point(16, 19)
        Me.OPT_PipeSort_DoNotSort.Name = "OPT_PipeSort_DoNotSort"
        Me.OPT_PipeSort_DoNotSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PipeSort_DoNotSort.Size = New System.Drawing.Size(95, 18)
        Me.OPT_PipeSort_DoNotSort.TabIndex = 0
        Me.OPT_PipeSort_DoNotSort.TabStop = True
        Me.OPT_PipeSort_DoNotSort.Tag = "2"
        Me.OPT_PipeSort_DoNotSort.Text = "Do No&t Sort"
        Me.OPT_PipeSort_DoNotSort.UseVisualStyleBackColor = False
        '
        'OPT_PipeSort_Descending
        '
        Me.OPT_PipeSort_Descending.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PipeSort_Descending.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PipeSort_Descending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PipeSort_Descending.Location = New System.Drawing.Point(16, 58)
        Me.OPT_PipeSort_Descending.Name = "OPT_PipeSort_Descending"
        Me.OPT_PipeSort_Descending.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PipeSort_Descending.Size = New System.Drawing.Size(110, 18)
        Me.OPT_PipeSort_Descending.TabIndex = 2
        Me.OPT_PipeSort_Descending.TabStop = True
        Me.OPT_PipeSort_Descending.Tag = "0"
        Me.OPT_PipeSort_Descending.Text = "&Descending"
        Me.OPT_PipeSort_Descending.UseVisualStyleBackColor = False
        '
        'LBL_Pipe
        '
        Me.LBL_Pipe.AutoSize = True
        Me.LBL_Pipe.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pipe.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pipe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pipe.Location = New System.Drawing.Point(20, 80)
        Me.LBL_Pipe.Name = "LBL_Pipe"
        Me.LBL_Pipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pipe.Size = New System.Drawing.Size(0, 13)
        Me.LBL_Pipe.TabIndex = 3
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(374, 74)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 4
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Close
        '
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(374, 42)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Close.TabIndex = 3
        Me.BTN_Close.Text = "    &Cancel"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'BTN_Sort
        '
        Me.BTN_Sort.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Sort.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Sort.Enabled = False
        Me.BTN_Sort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Sort.Location = New System.Drawing.Point(374, 13)
        Me.BTN_Sort.Name = "BTN_Sort"
        Me.BTN_Sort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Sort.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Sort.TabIndex = 2
        Me.BTN_Sort.Text = "&Sort"
        Me.BTN_Sort.UseVisualStyleBackColor = False
        '
        'SortOutputForm
        '
        Me.AcceptButton = Me.BTN_Close
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New System.Drawing.Size(473, 268)
        Me.Controls.Add(Me.FRA_Jct)
        Me.Controls.Add(Me.FRA_Pipe)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.BTN_Sort)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(128, 147)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SortOutputForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sort Tables By"
        Me.FRA_Jct.ResumeLayout(False)
        Me.FRA_Jct.PerformLayout()
        Me.FRA_Pipe.ResumeLayout(False)
        Me.FRA_Pipe.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
