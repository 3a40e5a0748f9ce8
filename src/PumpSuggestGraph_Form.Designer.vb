<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PumpSuggestGraph_Form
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
    Public WithEvents BTN_CustomGraph As System.Windows.Forms.Button
    Public WithEvents BTN_PrintGraph As System.Windows.Forms.Button
    Public WithEvents BTN_Copy As System.Windows.Forms.Button
    Public WithEvents BTN_Close As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PumpSuggestGraph_Form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.BTN_CustomGraph = New System.Windows.Forms.Button()
		Me.BTN_PrintGraph = New System.Windows.Forms.Button()
		Me.BTN_Copy = New System.Windows.Forms.Button()
		Me.BTN_Close = New System.Windows.Forms.Button()
		Me.GRA_Curve = New RENVEVIAGraph()
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'BTN_CustomGraph
		'
		Me.BTN_CustomGraph.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_CustomGraph.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_CustomGraph.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_CustomGraph.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_CustomGraph.Location = New System.Drawing.Point(359, 12)
		Me.BTN_CustomGraph.Name = "BTN_CustomGraph"
		Me.BTN_CustomGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_CustomGraph.Size = New System.Drawing.Size(109, 27)
		Me.BTN_CustomGraph.TabIndex = 1
		Me.BTN_CustomGraph.Text = "Customize Graph..."
		Me.BTN_CustomGraph.UseVisualStyleBackColor = False
		'
		'BTN_PrintGraph
		'
		Me.BTN_PrintGraph.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_PrintGraph.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_PrintGraph.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_PrintGraph.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_PrintGraph.Location = New System.Drawing.Point(477, 12)
		Me.BTN_PrintGraph.Name = "BTN_PrintGraph"
		Me.BTN_PrintGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_PrintGraph.Size = New System.Drawing.Size(90, 27)
		Me.BTN_PrintGraph.TabIndex = 2
		Me.BTN_PrintGraph.Text = "&Print"
		Me.BTN_PrintGraph.UseVisualStyleBackColor = False
		'
		'BTN_Copy
		'
		Me.BTN_Copy.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Copy.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Copy.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Copy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Copy.Location = New System.Drawing.Point(575, 12)
		Me.BTN_Copy.Name = "BTN_Copy"
		Me.BTN_Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Copy.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Copy.TabIndex = 3
		Me.BTN_Copy.Text = "Cop&y"
		Me.BTN_Copy.UseVisualStyleBackColor = False
		'
		'BTN_Close
		'
		Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Close.Image = My.Resources.Resources.aft16_check
		Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Close.Location = New System.Drawing.Point(689, 12)
		Me.BTN_Close.Name = "BTN_Close"
		Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Close.Size = New System.Drawing.Size(90, 27)
		Me.BTN_Close.TabIndex = 4
		Me.BTN_Close.Text = "&Close"
		Me.BTN_Close.UseVisualStyleBackColor = False
		'
		'GRA_Curve
		'
		Me.GRA_Curve.BackColor = System.Drawing.SystemColors.Window
		Me.GRA_Curve.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.GRA_Curve.Font = New System.Drawing.Font("Arial", 8.0!)
		Me.GRA_Curve.Location = New System.Drawing.Point(12, 50)
		Me.GRA_Curve.Name = "GRA_Curve"
		Me.GRA_Curve.Size = New System.Drawing.Size(767, 484)
		Me.GRA_Curve.TabIndex = 0
		'
		'PumpGraphForm
		'
		Me.AcceptButton = Me.BTN_Close
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Close
		Me.ClientSize = New System.Drawing.Size(791, 547)
		Me.Controls.Add(Me.GRA_Curve)
		Me.Controls.Add(Me.BTN_CustomGraph)
		Me.Controls.Add(Me.BTN_PrintGraph)
		Me.Controls.Add(Me.BTN_Copy)
		Me.Controls.Add(Me.BTN_Close)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PumpGraphForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Pump Curve"
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents GRA_Curve As RENVEVIAGraph
#End Region
End Class
