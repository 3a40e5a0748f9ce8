<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IterationHistory_Form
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
    Public WithEvents BTN_Close As System.Windows.Forms.Button
    Public WithEvents BTN_Copy As System.Windows.Forms.Button
    Public WithEvents BTN_File As System.Windows.Forms.Button
    Public WithEvents GRD_History As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IterationHistory_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Close = New System.Windows.Forms.Button
        Me.BTN_Copy = New System.Windows.Forms.Button
        Me.BTN_File = New System.Windows.Forms.Button
        Me.GRD_History = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        CType(Me.GRD_History, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'BTN_Close
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.aft16_close
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(458, 537)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(100, 25)
        Me.BTN_Close.TabIndex = 2
        Me.BTN_Close.Text = "&Close"
        Me.BTN_Close.UseVisualStyleBackColor = False
        'BTN_Copy
        Me.BTN_Copy.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Copy.Location = New System.Drawing.Point(234, 537)
        Me.BTN_Copy.Name = "BTN_Copy"
        Me.BTN_Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Copy.Size = New System.Drawing.Size(100, 25)
        Me.BTN_Copy.TabIndex = 0
        Me.BTN_Copy.Text = "Copy &All"
        Me.BTN_Copy.UseVisualStyleBackColor = False
        'BTN_File
        Me.BTN_File.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_File.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_File.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_File.Location = New System.Drawing.Point(346, 537)
        Me.BTN_File.Name = "BTN_File"
        Me.BTN_File.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_File.Size = New System.Drawing.Size(100, 25)
        Me.BTN_File.TabIndex = 1
        Me.BTN_File.Text = "&Send To File"
        Me.BTN_File.UseVisualStyleBackColor = False
        'GRD_History
        Me.GRD_History.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.GRD_History.FixedCols = 0
        Me.GRD_History.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_History.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_History.Location = New System.Drawing.Point(0, -1)
        Me.GRD_History.Name = "GRD_History"
        Me.GRD_History.NodeClosedPicture = Nothing
        Me.GRD_History.NodeOpenPicture = Nothing
        Me.GRD_History.OutlineCol = -1
        Me.GRD_History.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_History.Size = New System.Drawing.Size(794, 530)
        Me.GRD_History.StyleInfo = resources.GetString("GRD_History.StyleInfo")
        Me.GRD_History.TabIndex = 3
        Me.GRD_History.TreeColor = System.Drawing.Color.DarkGray
        'HistoryForm
        Me.AcceptButton = Me.BTN_Close
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Close
        Me.ClientSize = New System.Drawing.Size(792, 569)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.BTN_Copy)
        Me.Controls.Add(Me.BTN_File)
        Me.Controls.Add(Me.GRD_History)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(32, 98)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HistoryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Iteration History"
        CType(Me.GRD_History, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
