<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValveXtGuide_Form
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
	Public WithEvents GRD_Table2 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Public WithEvents BTN_Transfer As System.Windows.Forms.Button
	Public WithEvents BTN_Close As System.Windows.Forms.Button
	Public WithEvents LBL_Asterisk3 As System.Windows.Forms.Label
	Public WithEvents LBL_Asterisk2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValveXtGuide_Form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.GRD_Table2 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
		Me.BTN_Transfer = New System.Windows.Forms.Button()
		Me.BTN_Close = New System.Windows.Forms.Button()
		Me.LBL_Asterisk3 = New System.Windows.Forms.Label()
		Me.LBL_Asterisk2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		CType(Me.GRD_Table2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'GRD_Table2
		'
		Me.GRD_Table2.ColumnInfo = "10,1,0,0,0,95,Columns:"
		Me.GRD_Table2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GRD_Table2.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_Table2.Location = New System.Drawing.Point(18, 56)
		Me.GRD_Table2.Name = "GRD_Table2"
		Me.GRD_Table2.NodeClosedPicture = Nothing
		Me.GRD_Table2.NodeOpenPicture = Nothing
		Me.GRD_Table2.OutlineCol = -1
		Me.GRD_Table2.Size = New System.Drawing.Size(755, 337)
		Me.GRD_Table2.TabIndex = 1
		Me.GRD_Table2.TreeColor = System.Drawing.Color.DarkGray
		'
		'BTN_Transfer
		'
		Me.BTN_Transfer.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Transfer.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Transfer.Enabled = False
		Me.BTN_Transfer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Transfer.Location = New System.Drawing.Point(647, 447)
		Me.BTN_Transfer.Name = "BTN_Transfer"
		Me.BTN_Transfer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Transfer.Size = New System.Drawing.Size(124, 27)
		Me.BTN_Transfer.TabIndex = 5
		Me.BTN_Transfer.Text = "Use &Selected Values"
		Me.BTN_Transfer.UseVisualStyleBackColor = False
		'
		'BTN_Close
		'
		Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Close.Image = My.Resources.Resources.aft16_close
		Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Close.Location = New System.Drawing.Point(542, 447)
		Me.BTN_Close.Name = "BTN_Close"
		Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Close.Size = New System.Drawing.Size(95, 27)
		Me.BTN_Close.TabIndex = 4
		Me.BTN_Close.Text = "&Close"
		Me.BTN_Close.UseVisualStyleBackColor = False
		'
		'LBL_Asterisk3
		'
		Me.LBL_Asterisk3.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Asterisk3.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Asterisk3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Asterisk3.Location = New System.Drawing.Point(21, 421)
		Me.LBL_Asterisk3.Name = "LBL_Asterisk3"
		Me.LBL_Asterisk3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Asterisk3.Size = New System.Drawing.Size(724, 21)
		Me.LBL_Asterisk3.TabIndex = 3
		Me.LBL_Asterisk3.Text = "3) Outwards means flow from center of cage to outside, and inwards means flow fro" &
	"m outside of cage to center."
		'
		'LBL_Asterisk2
		'
		Me.LBL_Asterisk2.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Asterisk2.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Asterisk2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Asterisk2.Location = New System.Drawing.Point(21, 402)
		Me.LBL_Asterisk2.Name = "LBL_Asterisk2"
		Me.LBL_Asterisk2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Asterisk2.Size = New System.Drawing.Size(724, 21)
		Me.LBL_Asterisk2.TabIndex = 2
		Me.LBL_Asterisk2.Text = "2) Flow tends to open or close the valve, i.e. push the closure device (plug, bal" &
	"l or disc) away from or towards the seat."
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(20, 14)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(760, 39)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = resources.GetString("Label1.Text")
		'
		'ValveXtGuide_Form
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(789, 484)
		Me.Controls.Add(Me.GRD_Table2)
		Me.Controls.Add(Me.BTN_Transfer)
		Me.Controls.Add(Me.BTN_Close)
		Me.Controls.Add(Me.LBL_Asterisk3)
		Me.Controls.Add(Me.LBL_Asterisk2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ValveXtGuide_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Valve Cv Data "
		CType(Me.GRD_Table2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
