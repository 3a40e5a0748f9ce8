<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class GuideConfig_Form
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_AppDefaults = New System.Windows.Forms.Button()
        Me.BTN_SaveAsDefaults = New System.Windows.Forms.Button()
        Me.BTN_UserDefault = New System.Windows.Forms.Button()
        Me.FRM_DirectionColors = New System.Windows.Forms.GroupBox()
        Me.LBL_DirBubArrowColor = New System.Windows.Forms.Label()
        Me.BTN_DirBubArrowColor = New System.Windows.Forms.Button()
        Me.TXT_DirBubArrowColor = New System.Windows.Forms.TextBox()
        Me.LBL_DirBubTextColor = New System.Windows.Forms.Label()
        Me.BTN_DirBubTextColor = New System.Windows.Forms.Button()
        Me.TXT_DirBubTextColor = New System.Windows.Forms.TextBox()
        Me.LBL_DirBubBackColor = New System.Windows.Forms.Label()
        Me.BTN_SetDirBubBackColor = New System.Windows.Forms.Button()
        Me.TXT_DirBubBackColor = New System.Windows.Forms.TextBox()
        Me.FRM_DirectionColors.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(258, 154)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(110, 27)
        Me.BTN_OK.TabIndex = 3
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(128, 154)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(110, 27)
        Me.BTN_Help.TabIndex = 5
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(258, 184)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(110, 27)
        Me.BTN_Cancel.TabIndex = 6
        Me.BTN_Cancel.Text = "       Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_AppDefaults
        '
        Me.BTN_AppDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_AppDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AppDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AppDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AppDefaults.Location = New System.Drawing.Point(128, 184)
        Me.BTN_AppDefaults.Name = "BTN_AppDefaults"
        Me.BTN_AppDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AppDefaults.Size = New System.Drawing.Size(110, 27)
        Me.BTN_AppDefaults.TabIndex = 2
        Me.BTN_AppDefaults.Text = "Fathom &Default"
        Me.BTN_AppDefaults.UseVisualStyleBackColor = False
        '
        'BTN_SaveAsDefaults
        '
        Me.BTN_SaveAsDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_SaveAsDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SaveAsDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SaveAsDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SaveAsDefaults.Location = New System.Drawing.Point(12, 184)
        Me.BTN_SaveAsDefaults.Name = "BTN_SaveAsDefaults"
        Me.BTN_SaveAsDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SaveAsDefaults.Size = New System.Drawing.Size(110, 27)
        Me.BTN_SaveAsDefaults.TabIndex = 4
        Me.BTN_SaveAsDefaults.Text = "&Set as Default"
        Me.BTN_SaveAsDefaults.UseVisualStyleBackColor = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Location = New System.Drawing.Point(12, 154)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 27)
        Me.BTN_UserDefault.TabIndex = 1
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'FRM_DirectionColors
        '
        Me.FRM_DirectionColors.Controls.Add(Me.LBL_DirBubArrowColor)
        Me.FRM_DirectionColors.Controls.Add(Me.BTN_DirBubArrowColor)
        Me.FRM_DirectionColors.Controls.Add(Me.TXT_DirBubArrowColor)
        Me.FRM_DirectionColors.Controls.Add(Me.LBL_DirBubTextColor)
        Me.FRM_DirectionColors.Controls.Add(Me.BTN_DirBubTextColor)
        Me.FRM_DirectionColors.Controls.Add(Me.TXT_DirBubTextColor)
        Me.FRM_DirectionColors.Controls.Add(Me.LBL_DirBubBackColor)
        Me.FRM_DirectionColors.Controls.Add(Me.BTN_SetDirBubBackColor)
        Me.FRM_DirectionColors.Controls.Add(Me.TXT_DirBubBackColor)
        Me.FRM_DirectionColors.Location = New System.Drawing.Point(12, 12)
        Me.FRM_DirectionColors.Name = "FRM_DirectionColors"
        Me.FRM_DirectionColors.Size = New System.Drawing.Size(242, 117)
        Me.FRM_DirectionColors.TabIndex = 0
        Me.FRM_DirectionColors.TabStop = False
        Me.FRM_DirectionColors.Text = "Direction Bubble Colors"
        '
        'LBL_DirBubArrowColor
        '
        Me.LBL_DirBubArrowColor.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DirBubArrowColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DirBubArrowColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DirBubArrowColor.Location = New System.Drawing.Point(16, 83)
        Me.LBL_DirBubArrowColor.Name = "LBL_DirBubArrowColor"
        Me.LBL_DirBubArrowColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DirBubArrowColor.Size = New System.Drawing.Size(80, 15)
        Me.LBL_DirBubArrowColor.TabIndex = 6
        Me.LBL_DirBubArrowColor.Text = "Number/Arrow:"
        '
        'BTN_DirBubArrowColor
        '
        Me.BTN_DirBubArrowColor.Image = My.Resources.Resources.aft16_Color_Mode_Spot_Color
        Me.BTN_DirBubArrowColor.Location = New System.Drawing.Point(184, 81)
        Me.BTN_DirBubArrowColor.Name = "BTN_DirBubArrowColor"
        Me.BTN_DirBubArrowColor.Size = New System.Drawing.Size(21, 21)
        Me.BTN_DirBubArrowColor.TabIndex = 8
        Me.BTN_DirBubArrowColor.UseVisualStyleBackColor = True
        '
        'TXT_DirBubArrowColor
        '
        Me.TXT_DirBubArrowColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DirBubArrowColor.Location = New System.Drawing.Point(102, 81)
        Me.TXT_DirBubArrowColor.Name = "TXT_DirBubArrowColor"
        Me.TXT_DirBubArrowColor.ReadOnly = True
        Me.TXT_DirBubArrowColor.Size = New System.Drawing.Size(76, 20)
        Me.TXT_DirBubArrowColor.TabIndex = 7
        '
        'LBL_DirBubTextColor
        '
        Me.LBL_DirBubTextColor.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DirBubTextColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DirBubTextColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DirBubTextColor.Location = New System.Drawing.Point(16, 58)
        Me.LBL_DirBubTextColor.Name = "LBL_DirBubTextColor"
        Me.LBL_DirBubTextColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DirBubTextColor.Size = New System.Drawing.Size(80, 15)
        Me.LBL_DirBubTextColor.TabIndex = 3
        Me.LBL_DirBubTextColor.Text = "Text:"
        '
        'BTN_DirBubTextColor
        '
        Me.BTN_DirBubTextColor.Image = My.Resources.Resources.aft16_Color_Mode_Spot_Color
        Me.BTN_DirBubTextColor.Location = New System.Drawing.Point(184, 55)
        Me.BTN_DirBubTextColor.Name = "BTN_DirBubTextColor"
        Me.BTN_DirBubTextColor.Size = New System.Drawing.Size(21, 21)
        Me.BTN_DirBubTextColor.TabIndex = 5
        Me.BTN_DirBubTextColor.UseVisualStyleBackColor = True
        '
        'TXT_DirBubTextColor
        '
        Me.TXT_DirBubTextColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DirBubTextColor.Location = New System.Drawing.Point(102, 55)
        Me.TXT_DirBubTextColor.Name = "TXT_DirBubTextColor"
        Me.TXT_DirBubTextColor.ReadOnly = True
        Me.TXT_DirBubTextColor.Size = New System.Drawing.Size(76, 20)
        Me.TXT_DirBubTextColor.TabIndex = 4
        '
        'LBL_DirBubBackColor
        '
        Me.LBL_DirBubBackColor.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DirBubBackColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DirBubBackColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DirBubBackColor.Location = New System.Drawing.Point(16, 33)
        Me.LBL_DirBubBackColor.Name = "LBL_DirBubBackColor"
        Me.LBL_DirBubBackColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DirBubBackColor.Size = New System.Drawing.Size(80, 15)
        Me.LBL_DirBubBackColor.TabIndex = 0
        Me.LBL_DirBubBackColor.Text = "Background:"
        '
        'BTN_SetDirBubBackColor
        '
        Me.BTN_SetDirBubBackColor.Image = My.Resources.Resources.aft16_Color_Mode_Spot_Color
        Me.BTN_SetDirBubBackColor.Location = New System.Drawing.Point(184, 29)
        Me.BTN_SetDirBubBackColor.Name = "BTN_SetDirBubBackColor"
        Me.BTN_SetDirBubBackColor.Size = New System.Drawing.Size(21, 21)
        Me.BTN_SetDirBubBackColor.TabIndex = 2
        Me.BTN_SetDirBubBackColor.UseVisualStyleBackColor = True
        '
        'TXT_DirBubBackColor
        '
        Me.TXT_DirBubBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_DirBubBackColor.Location = New System.Drawing.Point(102, 29)
        Me.TXT_DirBubBackColor.Name = "TXT_DirBubBackColor"
        Me.TXT_DirBubBackColor.ReadOnly = True
        Me.TXT_DirBubBackColor.Size = New System.Drawing.Size(76, 20)
        Me.TXT_DirBubBackColor.TabIndex = 1
        '
        'GuideConfig_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(380, 217)
        Me.Controls.Add(Me.FRM_DirectionColors)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_AppDefaults)
        Me.Controls.Add(Me.BTN_SaveAsDefaults)
        Me.Controls.Add(Me.BTN_UserDefault)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GuideConfig_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Guide Configuration"
        Me.FRM_DirectionColors.ResumeLayout(False)
        Me.FRM_DirectionColors.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_AppDefaults As Button
    Public WithEvents BTN_SaveAsDefaults As Button
    Public WithEvents BTN_UserDefault As Button
    Friend WithEvents FRM_DirectionColors As GroupBox
    Friend WithEvents BTN_SetDirBubBackColor As Button
    Friend WithEvents TXT_DirBubBackColor As TextBox
    Public WithEvents LBL_DirBubBackColor As Label
    Public WithEvents LBL_DirBubArrowColor As Label
    Friend WithEvents BTN_DirBubArrowColor As Button
    Friend WithEvents TXT_DirBubArrowColor As TextBox
    Public WithEvents LBL_DirBubTextColor As Label
    Friend WithEvents BTN_DirBubTextColor As Button
    Friend WithEvents TXT_DirBubTextColor As TextBox
End Class
