<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutputTimeFrame_Form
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
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents OPT_TimeFrame_UserSpecified As System.Windows.Forms.RadioButton
    Public WithEvents OPT_TimeFrame_AllTimes As System.Windows.Forms.RadioButton
    Public WithEvents GRD_TimeData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TimeFrame As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutputTimeFrame_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.OPT_TimeFrame_UserSpecified = New System.Windows.Forms.RadioButton()
        Me.OPT_TimeFrame_AllTimes = New System.Windows.Forms.RadioButton()
        Me.FRM_TimeFrame = New System.Windows.Forms.GroupBox()
        Me.GRD_TimeData = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_TimeFrame.SuspendLayout()
        CType(Me.GRD_TimeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(289, 110)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(86, 27)
        Me.BTN_Help.TabIndex = 4
        Me.BTN_Help.Text = "  &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(289, 71)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(86, 27)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "      Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(289, 42)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(86, 27)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'OPT_TimeFrame_UserSpecified
        '
        Me.OPT_TimeFrame_UserSpecified.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TimeFrame_UserSpecified.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TimeFrame_UserSpecified.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TimeFrame_UserSpecified.Location = New System.Drawing.Point(26, 34)
        Me.OPT_TimeFrame_UserSpecified.Name = "OPT_TimeFrame_UserSpecified"
        Me.OPT_TimeFrame_UserSpecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TimeFrame_UserSpecified.Size = New System.Drawing.Size(96, 20)
        Me.OPT_TimeFrame_UserSpecified.TabIndex = 1
        Me.OPT_TimeFrame_UserSpecified.TabStop = True
        Me.OPT_TimeFrame_UserSpecified.Tag = "1"
        Me.OPT_TimeFrame_UserSpecified.Text = "&User Specified Times"
        Me.OPT_TimeFrame_UserSpecified.UseVisualStyleBackColor = False
        '
        'OPT_TimeFrame_AllTimes
        '
        Me.OPT_TimeFrame_AllTimes.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TimeFrame_AllTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TimeFrame_AllTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TimeFrame_AllTimes.Location = New System.Drawing.Point(26, 17)
        Me.OPT_TimeFrame_AllTimes.Name = "OPT_TimeFrame_AllTimes"
        Me.OPT_TimeFrame_AllTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TimeFrame_AllTimes.Size = New System.Drawing.Size(124, 17)
        Me.OPT_TimeFrame_AllTimes.TabIndex = 0
        Me.OPT_TimeFrame_AllTimes.TabStop = True
        Me.OPT_TimeFrame_AllTimes.Tag = "0"
        Me.OPT_TimeFrame_AllTimes.Text = "&All Times"
        Me.OPT_TimeFrame_AllTimes.UseVisualStyleBackColor = False
        '
        'FRM_TimeFrame
        '
        Me.FRM_TimeFrame.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TimeFrame.Controls.Add(Me.GRD_TimeData)
        Me.FRM_TimeFrame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TimeFrame.Location = New System.Drawing.Point(19, 37)
        Me.FRM_TimeFrame.Name = "FRM_TimeFrame"
        Me.FRM_TimeFrame.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TimeFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TimeFrame.Size = New System.Drawing.Size(256, 248)
        Me.FRM_TimeFrame.TabIndex = 5
        Me.FRM_TimeFrame.TabStop = False
        '
        'GRD_TimeData
        '
        Me.GRD_TimeData.Cols = 3
        Me.GRD_TimeData.ColumnInfo = resources.GetString("GRD_TimeData.ColumnInfo")
        Me.GRD_TimeData.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_TimeData.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSortShow
        Me.GRD_TimeData.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TimeData.Location = New System.Drawing.Point(7, 21)
        Me.GRD_TimeData.Name = "GRD_TimeData"
        Me.GRD_TimeData.NodeClosedPicture = Nothing
        Me.GRD_TimeData.NodeOpenPicture = Nothing
        Me.GRD_TimeData.OutlineCol = -1
        Me.GRD_TimeData.Size = New System.Drawing.Size(246, 224)
        Me.GRD_TimeData.StyleInfo = resources.GetString("GRD_TimeData.StyleInfo")
        Me.GRD_TimeData.TabIndex = 0
        Me.GRD_TimeData.TreeColor = System.Drawing.Color.DarkGray
        '
        'OutputTimeFrame_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(391, 308)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.OPT_TimeFrame_UserSpecified)
        Me.Controls.Add(Me.OPT_TimeFrame_AllTimes)
        Me.Controls.Add(Me.FRM_TimeFrame)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutputFileTimeForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Output File Time Frame"
        Me.FRM_TimeFrame.ResumeLayout(False)
        CType(Me.GRD_TimeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
