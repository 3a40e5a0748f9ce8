<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphAnnotation_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphAnnotation_Form))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.BTN_AppDefaults = New System.Windows.Forms.Button()
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button()
        Me.BTN_UserDefaults = New System.Windows.Forms.Button()
        Me.RenveviaPanel1 = New CodeBase.AFTPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbConnectorStyle = New CodeBase.RENVEVIAComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdTextColor = New System.Windows.Forms.Button()
        Me.cmdAlignCenter = New System.Windows.Forms.Button()
        Me.cmdAlignRight = New System.Windows.Forms.Button()
        Me.txtLabel = New System.Windows.Forms.TextBox()
        Me.cmdFont = New System.Windows.Forms.Button()
        Me.cmdAlignLeft = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdBorderColor = New System.Windows.Forms.Button()
        Me.cmdBackColor = New System.Windows.Forms.Button()
        Me.tbBorderThick = New System.Windows.Forms.TrackBar()
        Me.cmbBorderStyle = New CodeBase.RENVEVIAComboBox()
        Me.RenveviaPanel1.SuspendLayout()
        CType(Me.tbBorderThick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.cmdOK.Image = My.Resources.aft16_check
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(279, 228)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 27)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.Image = My.Resources.aft16_db_cancel_2
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(385, 228)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(105, 27)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "  Cancel"
        Me.cmdDelete.Image = My.Resources.aft16_Delete
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(385, 199)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(105, 27)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "  Delete Annotation"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Reset")
        Me.BTN_AppDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AppDefaults.Location = New System.Drawing.Point(122, 199)
        Me.BTN_AppDefaults.Name = "BTN_AppDefaults"
        Me.BTN_AppDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AppDefaults.Size = New System.Drawing.Size(105, 23)
        Me.BTN_AppDefaults.TabIndex = 2
        Me.BTN_AppDefaults.Text = "Fathom &Default"
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(12, 228)
        Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
        Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetAsDefault.Size = New System.Drawing.Size(104, 23)
        Me.BTN_SetAsDefault.TabIndex = 3
        Me.BTN_SetAsDefault.Text = "&Set as Default"
        Me.BTN_UserDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefaults.Location = New System.Drawing.Point(12, 199)
        Me.BTN_UserDefaults.Name = "BTN_UserDefaults"
        Me.BTN_UserDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefaults.Size = New System.Drawing.Size(104, 23)
        Me.BTN_UserDefaults.TabIndex = 1
        Me.BTN_UserDefaults.Text = "&User Default"
        Me.RenveviaPanel1.BorderColorDark = System.Drawing.Color.Empty
        Me.RenveviaPanel1.BorderColorLight = System.Drawing.SystemColors.Window
        Me.RenveviaPanel1.Caption = ""
        Me.RenveviaPanel1.Controls.Add(Me.Label1)
        Me.RenveviaPanel1.Controls.Add(Me.Label6)
        Me.RenveviaPanel1.Controls.Add(Me.cmbConnectorStyle)
        Me.RenveviaPanel1.Controls.Add(Me.Label4)
        Me.RenveviaPanel1.Controls.Add(Me.Label2)
        Me.RenveviaPanel1.Controls.Add(Me.cmdTextColor)
        Me.RenveviaPanel1.Controls.Add(Me.cmdAlignCenter)
        Me.RenveviaPanel1.Controls.Add(Me.cmdAlignRight)
        Me.RenveviaPanel1.Controls.Add(Me.txtLabel)
        Me.RenveviaPanel1.Controls.Add(Me.cmdFont)
        Me.RenveviaPanel1.Controls.Add(Me.cmdAlignLeft)
        Me.RenveviaPanel1.Controls.Add(Me.Label3)
        Me.RenveviaPanel1.Controls.Add(Me.Label5)
        Me.RenveviaPanel1.Controls.Add(Me.cmdBorderColor)
        Me.RenveviaPanel1.Controls.Add(Me.cmdBackColor)
        Me.RenveviaPanel1.Controls.Add(Me.tbBorderThick)
        Me.RenveviaPanel1.Controls.Add(Me.cmbBorderStyle)
        Me.RenveviaPanel1.GradientAngle = 90.0!
        Me.RenveviaPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.RenveviaPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.RenveviaPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.RenveviaPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.RenveviaPanel1.Location = New System.Drawing.Point(12, 7)
        Me.RenveviaPanel1.Name = "RenveviaPanel1"
        Me.RenveviaPanel1.Size = New System.Drawing.Size(478, 182)
        Me.RenveviaPanel1.TabIndex = 0
        Me.RenveviaPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Connector:"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(278, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Border Color:"
        Me.cmbConnectorStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConnectorStyle.FormattingEnabled = True
        Me.cmbConnectorStyle.Location = New System.Drawing.Point(89, 148)
        Me.cmbConnectorStyle.Name = "cmbConnectorStyle"
        Me.cmbConnectorStyle.Size = New System.Drawing.Size(126, 21)
        Me.cmbConnectorStyle.TabIndex = 14
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(129, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Back Color:"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(133, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Text Color:"
        Me.cmdTextColor.Location = New System.Drawing.Point(191, 88)
        Me.cmdTextColor.Name = "cmdTextColor"
        Me.cmdTextColor.Size = New System.Drawing.Size(24, 23)
        Me.cmdTextColor.TabIndex = 3
        Me.cmdTextColor.Text = " "
        Me.cmdTextColor.UseVisualStyleBackColor = True
        Me.cmdAlignCenter.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.cmdAlignCenter.Image = CType(resources.GetObject("cmdAlignCenter.Image"), System.Drawing.Image)
        Me.cmdAlignCenter.Location = New System.Drawing.Point(51, 114)
        Me.cmdAlignCenter.Name = "cmdAlignCenter"
        Me.cmdAlignCenter.Size = New System.Drawing.Size(32, 23)
        Me.cmdAlignCenter.TabIndex = 7
        Me.cmdAlignCenter.UseVisualStyleBackColor = False
        Me.cmdAlignRight.Image = CType(resources.GetObject("cmdAlignRight.Image"), System.Drawing.Image)
        Me.cmdAlignRight.Location = New System.Drawing.Point(87, 114)
        Me.cmdAlignRight.Name = "cmdAlignRight"
        Me.cmdAlignRight.Size = New System.Drawing.Size(32, 23)
        Me.cmdAlignRight.TabIndex = 8
        Me.cmdAlignRight.UseVisualStyleBackColor = True
        Me.txtLabel.AcceptsReturn = True
        Me.txtLabel.Location = New System.Drawing.Point(15, 11)
        Me.txtLabel.Multiline = True
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.Size = New System.Drawing.Size(447, 69)
        Me.txtLabel.TabIndex = 0
        Me.cmdFont.Location = New System.Drawing.Point(15, 86)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(105, 23)
        Me.cmdFont.TabIndex = 1
        Me.cmdFont.Text = "Font"
        Me.cmdFont.UseVisualStyleBackColor = True
        Me.cmdAlignLeft.Image = CType(resources.GetObject("cmdAlignLeft.Image"), System.Drawing.Image)
        Me.cmdAlignLeft.Location = New System.Drawing.Point(15, 114)
        Me.cmdAlignLeft.Name = "cmdAlignLeft"
        Me.cmdAlignLeft.Size = New System.Drawing.Size(32, 23)
        Me.cmdAlignLeft.TabIndex = 6
        Me.cmdAlignLeft.UseVisualStyleBackColor = True
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(278, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Border Style:"
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(253, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Border Thickness:"
        Me.cmdBorderColor.Location = New System.Drawing.Point(351, 146)
        Me.cmdBorderColor.Name = "cmdBorderColor"
        Me.cmdBorderColor.Size = New System.Drawing.Size(24, 23)
        Me.cmdBorderColor.TabIndex = 16
        Me.cmdBorderColor.Text = " "
        Me.cmdBorderColor.UseVisualStyleBackColor = True
        Me.cmdBackColor.Location = New System.Drawing.Point(191, 114)
        Me.cmdBackColor.Name = "cmdBackColor"
        Me.cmdBackColor.Size = New System.Drawing.Size(24, 23)
        Me.cmdBackColor.TabIndex = 10
        Me.cmdBackColor.Text = " "
        Me.cmdBackColor.UseVisualStyleBackColor = True
        Me.tbBorderThick.AutoSize = False
        Me.tbBorderThick.Location = New System.Drawing.Point(345, 114)
        Me.tbBorderThick.Minimum = 1
        Me.tbBorderThick.Name = "tbBorderThick"
        Me.tbBorderThick.Size = New System.Drawing.Size(117, 30)
        Me.tbBorderThick.TabIndex = 12
        Me.tbBorderThick.Value = 1
        Me.cmbBorderStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBorderStyle.FormattingEnabled = True
        Me.cmbBorderStyle.Location = New System.Drawing.Point(351, 88)
        Me.cmbBorderStyle.Name = "cmbBorderStyle"
        Me.cmbBorderStyle.Size = New System.Drawing.Size(111, 21)
        Me.cmbBorderStyle.TabIndex = 5
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(502, 261)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_AppDefaults)
        Me.Controls.Add(Me.BTN_SetAsDefault)
        Me.Controls.Add(Me.BTN_UserDefaults)
        Me.Controls.Add(Me.RenveviaPanel1)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "GraphAnnotation_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Annotation"
        Me.RenveviaPanel1.ResumeLayout(False)
        Me.RenveviaPanel1.PerformLayout()
        CType(Me.tbBorderThick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtLabel As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdFont As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdBorderColor As System.Windows.Forms.Button
    Friend WithEvents tbBorderThick As System.Windows.Forms.TrackBar
    Friend WithEvents cmbBorderStyle As CodeBase.RENVEVIAComboBox
    Friend WithEvents cmdBackColor As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdAlignLeft As System.Windows.Forms.Button
    Friend WithEvents cmdAlignCenter As System.Windows.Forms.Button
    Friend WithEvents cmdAlignRight As System.Windows.Forms.Button
    Friend WithEvents RenveviaPanel1 As CodeBase.AFTPanel
    Friend WithEvents cmdTextColor As System.Windows.Forms.Button
    Public WithEvents BTN_AppDefaults As System.Windows.Forms.Button
    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents BTN_UserDefaults As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbConnectorStyle As CodeBase.RENVEVIAComboBox
End Class
