<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBVerify_Form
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
	Public WithEvents CMB_SetAllChanged As RENVEVIAComboBox
	Public WithEvents BTN_SetAllChanged As System.Windows.Forms.Button
	Public WithEvents LBL_SetAllChanged As System.Windows.Forms.Label
	Public WithEvents FRM_SetAllChanged As System.Windows.Forms.GroupBox
	Public WithEvents BTN_SetAllNotFound As System.Windows.Forms.Button
	Public WithEvents CMB_SetAllNotFound As RENVEVIAComboBox
	Public WithEvents LBL_SetAllNotFound As System.Windows.Forms.Label
	Public WithEvents FRM_SetAllNoFound As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Public WithEvents BTN_OK As System.Windows.Forms.Button
	Public WithEvents BTN_Cancel As System.Windows.Forms.Button
	Public WithEvents BTN_Help As System.Windows.Forms.Button
	Public WithEvents GRD_Objects As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Public WithEvents LBL_Header As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.FRM_SetAllChanged = New System.Windows.Forms.GroupBox
		Me.CMB_SetAllChanged = New RENVEVIAComboBox
		Me.BTN_SetAllChanged = New System.Windows.Forms.Button
		Me.LBL_SetAllChanged = New System.Windows.Forms.Label
		Me.FRM_SetAllNoFound = New System.Windows.Forms.GroupBox
		Me.BTN_SetAllNotFound = New System.Windows.Forms.Button
		Me.CMB_SetAllNotFound = New RENVEVIAComboBox
		Me.LBL_SetAllNotFound = New System.Windows.Forms.Label
		Me.BTN_OK = New System.Windows.Forms.Button
		Me.BTN_Cancel = New System.Windows.Forms.Button
		Me.BTN_Help = New System.Windows.Forms.Button
		Me.GRD_Objects = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.LBL_Header = New System.Windows.Forms.Label
		Me.FRM_SetAllChanged.SuspendLayout()
		Me.FRM_SetAllNoFound.SuspendLayout()
		CType(Me.GRD_Objects, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.FRM_SetAllChanged.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_SetAllChanged.Controls.Add(Me.CMB_SetAllChanged)
		Me.FRM_SetAllChanged.Controls.Add(Me.BTN_SetAllChanged)
		Me.FRM_SetAllChanged.Controls.Add(Me.LBL_SetAllChanged)
		Me.FRM_SetAllChanged.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_SetAllChanged.Location = New System.Drawing.Point(20, 478)
		Me.FRM_SetAllChanged.Name = "FRM_SetAllChanged"
		Me.FRM_SetAllChanged.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_SetAllChanged.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_SetAllChanged.Size = New System.Drawing.Size(329, 51)
		Me.FRM_SetAllChanged.TabIndex = 1
		Me.FRM_SetAllChanged.TabStop = False
		Me.FRM_SetAllChanged.Text = "Items Different Than Library"
		Me.CMB_SetAllChanged.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SetAllChanged.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SetAllChanged.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SetAllChanged.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SetAllChanged.Location = New System.Drawing.Point(98, 20)
		Me.CMB_SetAllChanged.Name = "CMB_SetAllChanged"
		Me.CMB_SetAllChanged.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SetAllChanged.Size = New System.Drawing.Size(139, 21)
		Me.CMB_SetAllChanged.TabIndex = 1
		Me.BTN_SetAllChanged.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetAllChanged.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetAllChanged.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetAllChanged.Location = New System.Drawing.Point(248, 20)
		Me.BTN_SetAllChanged.Name = "BTN_SetAllChanged"
		Me.BTN_SetAllChanged.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetAllChanged.Size = New System.Drawing.Size(65, 23)
		Me.BTN_SetAllChanged.TabIndex = 2
		Me.BTN_SetAllChanged.Text = "Apply"
		Me.BTN_SetAllChanged.UseVisualStyleBackColor = False
		Me.LBL_SetAllChanged.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_SetAllChanged.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SetAllChanged.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SetAllChanged.Location = New System.Drawing.Point(12, 22)
		Me.LBL_SetAllChanged.Name = "LBL_SetAllChanged"
		Me.LBL_SetAllChanged.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SetAllChanged.Size = New System.Drawing.Size(91, 19)
		Me.LBL_SetAllChanged.TabIndex = 0
		Me.LBL_SetAllChanged.Text = "Set All Items To:"
		Me.FRM_SetAllNoFound.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_SetAllNoFound.Controls.Add(Me.BTN_SetAllNotFound)
		Me.FRM_SetAllNoFound.Controls.Add(Me.CMB_SetAllNotFound)
		Me.FRM_SetAllNoFound.Controls.Add(Me.LBL_SetAllNotFound)
		Me.FRM_SetAllNoFound.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_SetAllNoFound.Location = New System.Drawing.Point(20, 418)
		Me.FRM_SetAllNoFound.Name = "FRM_SetAllNoFound"
		Me.FRM_SetAllNoFound.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_SetAllNoFound.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_SetAllNoFound.Size = New System.Drawing.Size(329, 51)
		Me.FRM_SetAllNoFound.TabIndex = 0
		Me.FRM_SetAllNoFound.TabStop = False
		Me.FRM_SetAllNoFound.Text = "Items Not Found In Library"
		Me.BTN_SetAllNotFound.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetAllNotFound.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetAllNotFound.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetAllNotFound.Location = New System.Drawing.Point(248, 20)
		Me.BTN_SetAllNotFound.Name = "BTN_SetAllNotFound"
		Me.BTN_SetAllNotFound.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetAllNotFound.Size = New System.Drawing.Size(65, 23)
		Me.BTN_SetAllNotFound.TabIndex = 2
		Me.BTN_SetAllNotFound.Text = "Apply"
		Me.BTN_SetAllNotFound.UseVisualStyleBackColor = False
		Me.CMB_SetAllNotFound.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SetAllNotFound.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SetAllNotFound.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SetAllNotFound.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SetAllNotFound.Location = New System.Drawing.Point(98, 20)
		Me.CMB_SetAllNotFound.Name = "CMB_SetAllNotFound"
		Me.CMB_SetAllNotFound.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SetAllNotFound.Size = New System.Drawing.Size(139, 21)
		Me.CMB_SetAllNotFound.TabIndex = 1
		Me.LBL_SetAllNotFound.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_SetAllNotFound.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SetAllNotFound.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SetAllNotFound.Location = New System.Drawing.Point(12, 22)
		Me.LBL_SetAllNotFound.Name = "LBL_SetAllNotFound"
		Me.LBL_SetAllNotFound.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SetAllNotFound.Size = New System.Drawing.Size(91, 19)
		Me.LBL_SetAllNotFound.TabIndex = 0
		Me.LBL_SetAllNotFound.Text = "Set All Items To:"
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(447, 509)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(105, 27)
		Me.BTN_OK.TabIndex = 2
		Me.BTN_OK.Text = "     Perform Action"
		Me.BTN_OK.UseVisualStyleBackColor = False
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(565, 509)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(100, 27)
		Me.BTN_Cancel.TabIndex = 3
		Me.BTN_Cancel.Text = "     Cancel Load"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(676, 509)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(100, 27)
		Me.BTN_Help.TabIndex = 4
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
		Me.GRD_Objects.Cols = 6
		Me.GRD_Objects.ColumnInfo = "6,0,0,0,0,95,Columns:"
		Me.GRD_Objects.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_Objects.FixedCols = 0
		Me.GRD_Objects.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_Objects.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_Objects.Location = New System.Drawing.Point(22, 38)
		Me.GRD_Objects.Name = "GRD_Objects"
		Me.GRD_Objects.NodeClosedPicture = Nothing
		Me.GRD_Objects.NodeOpenPicture = Nothing
		Me.GRD_Objects.OutlineCol = -1
		Me.GRD_Objects.Rows = 2
		Me.GRD_Objects.Size = New System.Drawing.Size(755, 368)
		Me.GRD_Objects.TabIndex = 6
		Me.GRD_Objects.TreeColor = System.Drawing.Color.DarkGray
		Me.LBL_Header.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Header.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Header.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Header.Location = New System.Drawing.Point(20, 18)
		Me.LBL_Header.Name = "LBL_Header"
		Me.LBL_Header.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Header.Size = New System.Drawing.Size(539, 15)
		Me.LBL_Header.TabIndex = 5
		Me.LBL_Header.Text = "The Following Items Were Not Found In or Were Different Than the Library:"
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(789, 544)
		Me.Controls.Add(Me.FRM_SetAllChanged)
		Me.Controls.Add(Me.FRM_SetAllNoFound)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.GRD_Objects)
		Me.Controls.Add(Me.LBL_Header)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DatabaseVerificationForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Library Verification"
		Me.FRM_SetAllChanged.ResumeLayout(False)
		Me.FRM_SetAllNoFound.ResumeLayout(False)
		CType(Me.GRD_Objects, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
