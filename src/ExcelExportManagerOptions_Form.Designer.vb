<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExcelExportManagerOptions_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExcelExportManagerOptions_Form))
        Me.CHK_OpenWhenAdding = New System.Windows.Forms.CheckBox()
        Me.FRM_Adding = New System.Windows.Forms.GroupBox()
        Me.FRM_Existing = New System.Windows.Forms.GroupBox()
        Me.OPT_ExistingAsk = New System.Windows.Forms.RadioButton()
        Me.OPT_ExistingSelect = New System.Windows.Forms.RadioButton()
        Me.OPT_ExistingAdd = New System.Windows.Forms.RadioButton()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.CHK_ExportGuide = New System.Windows.Forms.CheckBox()
        Me.FRM_Adding.SuspendLayout()
        Me.FRM_Existing.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHK_OpenWhenAdding
        '
        Me.CHK_OpenWhenAdding.AutoSize = True
        Me.CHK_OpenWhenAdding.Location = New System.Drawing.Point(13, 22)
        Me.CHK_OpenWhenAdding.Name = "CHK_OpenWhenAdding"
        Me.CHK_OpenWhenAdding.Size = New System.Drawing.Size(159, 17)
        Me.CHK_OpenWhenAdding.TabIndex = 0
        Me.CHK_OpenWhenAdding.Text = "Open Excel Export Manager"
        Me.CHK_OpenWhenAdding.UseVisualStyleBackColor = True
        '
        'FRM_Adding
        '
        Me.FRM_Adding.Controls.Add(Me.CHK_OpenWhenAdding)
        Me.FRM_Adding.Controls.Add(Me.FRM_Existing)
        Me.FRM_Adding.Location = New System.Drawing.Point(12, 12)
        Me.FRM_Adding.Name = "FRM_Adding"
        Me.FRM_Adding.Size = New System.Drawing.Size(221, 151)
        Me.FRM_Adding.TabIndex = 5
        Me.FRM_Adding.TabStop = False
        Me.FRM_Adding.Text = "When Adding from Output/Graph Results"
        '
        'FRM_Existing
        '
        Me.FRM_Existing.Controls.Add(Me.OPT_ExistingAsk)
        Me.FRM_Existing.Controls.Add(Me.OPT_ExistingSelect)
        Me.FRM_Existing.Controls.Add(Me.OPT_ExistingAdd)
        Me.FRM_Existing.Location = New System.Drawing.Point(13, 45)
        Me.FRM_Existing.Name = "FRM_Existing"
        Me.FRM_Existing.Size = New System.Drawing.Size(117, 96)
        Me.FRM_Existing.TabIndex = 6
        Me.FRM_Existing.TabStop = False
        Me.FRM_Existing.Text = "For Existing Items"
        '
        'OPT_ExistingAsk
        '
        Me.OPT_ExistingAsk.AutoSize = True
        Me.OPT_ExistingAsk.Location = New System.Drawing.Point(13, 68)
        Me.OPT_ExistingAsk.Name = "OPT_ExistingAsk"
        Me.OPT_ExistingAsk.Size = New System.Drawing.Size(43, 17)
        Me.OPT_ExistingAsk.TabIndex = 2
        Me.OPT_ExistingAsk.TabStop = True
        Me.OPT_ExistingAsk.Text = "Ask"
        Me.OPT_ExistingAsk.UseVisualStyleBackColor = True
        '
        'OPT_ExistingSelect
        '
        Me.OPT_ExistingSelect.AutoSize = True
        Me.OPT_ExistingSelect.Location = New System.Drawing.Point(13, 45)
        Me.OPT_ExistingSelect.Name = "OPT_ExistingSelect"
        Me.OPT_ExistingSelect.Size = New System.Drawing.Size(94, 17)
        Me.OPT_ExistingSelect.TabIndex = 1
        Me.OPT_ExistingSelect.TabStop = True
        Me.OPT_ExistingSelect.Text = "Select Existing"
        Me.OPT_ExistingSelect.UseVisualStyleBackColor = True
        '
        'OPT_ExistingAdd
        '
        Me.OPT_ExistingAdd.AutoSize = True
        Me.OPT_ExistingAdd.Location = New System.Drawing.Point(13, 22)
        Me.OPT_ExistingAdd.Name = "OPT_ExistingAdd"
        Me.OPT_ExistingAdd.Size = New System.Drawing.Size(92, 17)
        Me.OPT_ExistingAdd.TabIndex = 0
        Me.OPT_ExistingAdd.TabStop = True
        Me.OPT_ExistingAdd.Text = "Add New Item"
        Me.OPT_ExistingAdd.UseVisualStyleBackColor = True
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(133, 193)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Cancel.TabIndex = 143
        Me.BTN_Cancel.Text = "  Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = CType(resources.GetObject("BTN_OK.Image"), System.Drawing.Image)
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(8, 193)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(96, 27)
        Me.BTN_OK.TabIndex = 142
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'CHK_ExportGuide
        '
        Me.CHK_ExportGuide.AutoSize = True
        Me.CHK_ExportGuide.Location = New System.Drawing.Point(25, 169)
        Me.CHK_ExportGuide.Name = "CHK_ExportGuide"
        Me.CHK_ExportGuide.Size = New System.Drawing.Size(136, 17)
        Me.CHK_ExportGuide.TabIndex = 7
        Me.CHK_ExportGuide.Text = "Create an Export Guide"
        Me.CHK_ExportGuide.UseVisualStyleBackColor = True
        '
        'ExcelOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(232, 221)
        Me.ControlBox = False
        Me.Controls.Add(Me.CHK_ExportGuide)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.FRM_Adding)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExcelExportManagerOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Advanced Options"
        Me.FRM_Adding.ResumeLayout(False)
        Me.FRM_Adding.PerformLayout()
        Me.FRM_Existing.ResumeLayout(False)
        Me.FRM_Existing.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CHK_OpenWhenAdding As System.Windows.Forms.CheckBox
    Friend WithEvents FRM_Adding As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_Existing As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_OK As Button
    Friend WithEvents OPT_ExistingAsk As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ExistingSelect As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ExistingAdd As System.Windows.Forms.RadioButton
    Friend WithEvents CHK_ExportGuide As CheckBox
End Class
