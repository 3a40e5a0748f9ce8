<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Renumber_UC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Renumber_UC))
        Me.LBL_NextNumber = New System.Windows.Forms.Label()
        Me.LBL_RenumberIncrement = New System.Windows.Forms.Label()
        Me.TXT_NextNumber = New System.Windows.Forms.TextBox()
        Me.TXT_RenumberIncrement = New System.Windows.Forms.TextBox()
        Me.FRM_ObjectRenumber = New System.Windows.Forms.GroupBox()
        Me.OPT_ObjectRenumber_PipesDownJct = New System.Windows.Forms.RadioButton()
        Me.OPT_ObjectRenumber_PipesUpJct = New System.Windows.Forms.RadioButton()
        Me.OPT_ObjectRenumber_PipesOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_ObjectRenumber_JctOnly = New System.Windows.Forms.RadioButton()
        Me.FRM_NumberConflicts = New System.Windows.Forms.GroupBox()
        Me.OPT_RenumberConflict_NextAvailable = New System.Windows.Forms.RadioButton()
        Me.OPT_RenumberConflict_Automatic = New System.Windows.Forms.RadioButton()
        Me.BTN_CloseRenumber = New System.Windows.Forms.Button()
        Me.LBL_RenumberInstructions = New System.Windows.Forms.RichTextBox()
        Me.FRM_ObjectRenumber.SuspendLayout()
        Me.FRM_NumberConflicts.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_NextNumber
        '
        Me.LBL_NextNumber.AutoSize = True
        Me.LBL_NextNumber.Location = New System.Drawing.Point(7, 11)
        Me.LBL_NextNumber.Name = "LBL_NextNumber"
        Me.LBL_NextNumber.Size = New System.Drawing.Size(72, 13)
        Me.LBL_NextNumber.TabIndex = 0
        Me.LBL_NextNumber.Text = "Next Number:"
        '
        'LBL_RenumberIncrement
        '
        Me.LBL_RenumberIncrement.AutoSize = True
        Me.LBL_RenumberIncrement.Location = New System.Drawing.Point(7, 50)
        Me.LBL_RenumberIncrement.Name = "LBL_RenumberIncrement"
        Me.LBL_RenumberIncrement.Size = New System.Drawing.Size(80, 13)
        Me.LBL_RenumberIncrement.TabIndex = 2
        Me.LBL_RenumberIncrement.Text = "Increment Size:"
        '
        'TXT_NextNumber
        '
        Me.TXT_NextNumber.Location = New System.Drawing.Point(10, 27)
        Me.TXT_NextNumber.Name = "TXT_NextNumber"
        Me.TXT_NextNumber.Size = New System.Drawing.Size(73, 20)
        Me.TXT_NextNumber.TabIndex = 1
        '
        'TXT_RenumberIncrement
        '
        Me.TXT_RenumberIncrement.Location = New System.Drawing.Point(10, 66)
        Me.TXT_RenumberIncrement.Name = "TXT_RenumberIncrement"
        Me.TXT_RenumberIncrement.Size = New System.Drawing.Size(73, 20)
        Me.TXT_RenumberIncrement.TabIndex = 3
        '
        'FRM_ObjectRenumber
        '
        Me.FRM_ObjectRenumber.Controls.Add(Me.OPT_ObjectRenumber_PipesDownJct)
        Me.FRM_ObjectRenumber.Controls.Add(Me.OPT_ObjectRenumber_PipesUpJct)
        Me.FRM_ObjectRenumber.Controls.Add(Me.OPT_ObjectRenumber_PipesOnly)
        Me.FRM_ObjectRenumber.Controls.Add(Me.OPT_ObjectRenumber_JctOnly)
        Me.FRM_ObjectRenumber.Location = New System.Drawing.Point(10, 98)
        Me.FRM_ObjectRenumber.Name = "FRM_ObjectRenumber"
        Me.FRM_ObjectRenumber.Size = New System.Drawing.Size(247, 98)
        Me.FRM_ObjectRenumber.TabIndex = 4
        Me.FRM_ObjectRenumber.TabStop = False
        Me.FRM_ObjectRenumber.Text = "Objects to Renumber"
        '
        'OPT_ObjectRenumber_PipesDownJct
        '
        Me.OPT_ObjectRenumber_PipesDownJct.AutoSize = True
        Me.OPT_ObjectRenumber_PipesDownJct.Location = New System.Drawing.Point(6, 73)
        Me.OPT_ObjectRenumber_PipesDownJct.Name = "OPT_ObjectRenumber_PipesDownJct"
        Me.OPT_ObjectRenumber_PipesDownJct.Size = New System.Drawing.Size(237, 17)
        Me.OPT_ObjectRenumber_PipesDownJct.TabIndex = 3
        Me.OPT_ObjectRenumber_PipesDownJct.TabStop = True
        Me.OPT_ObjectRenumber_PipesDownJct.Tag = "3"
        Me.OPT_ObjectRenumber_PipesDownJct.Text = "Pipes (Set Downstream Jct to Same Number)"
        Me.OPT_ObjectRenumber_PipesDownJct.UseVisualStyleBackColor = True
        '
        'OPT_ObjectRenumber_PipesUpJct
        '
        Me.OPT_ObjectRenumber_PipesUpJct.AutoSize = True
        Me.OPT_ObjectRenumber_PipesUpJct.Location = New System.Drawing.Point(6, 55)
        Me.OPT_ObjectRenumber_PipesUpJct.Name = "OPT_ObjectRenumber_PipesUpJct"
        Me.OPT_ObjectRenumber_PipesUpJct.Size = New System.Drawing.Size(223, 17)
        Me.OPT_ObjectRenumber_PipesUpJct.TabIndex = 2
        Me.OPT_ObjectRenumber_PipesUpJct.TabStop = True
        Me.OPT_ObjectRenumber_PipesUpJct.Tag = "2"
        Me.OPT_ObjectRenumber_PipesUpJct.Text = "Pipes (Set Upstream Jct to Same Number)"
        Me.OPT_ObjectRenumber_PipesUpJct.UseVisualStyleBackColor = True
        '
        'OPT_ObjectRenumber_PipesOnly
        '
        Me.OPT_ObjectRenumber_PipesOnly.AutoSize = True
        Me.OPT_ObjectRenumber_PipesOnly.Location = New System.Drawing.Point(6, 37)
        Me.OPT_ObjectRenumber_PipesOnly.Name = "OPT_ObjectRenumber_PipesOnly"
        Me.OPT_ObjectRenumber_PipesOnly.Size = New System.Drawing.Size(75, 17)
        Me.OPT_ObjectRenumber_PipesOnly.TabIndex = 1
        Me.OPT_ObjectRenumber_PipesOnly.TabStop = True
        Me.OPT_ObjectRenumber_PipesOnly.Tag = "1"
        Me.OPT_ObjectRenumber_PipesOnly.Text = "Pipes Only"
        Me.OPT_ObjectRenumber_PipesOnly.UseVisualStyleBackColor = True
        '
        'OPT_ObjectRenumber_JctOnly
        '
        Me.OPT_ObjectRenumber_JctOnly.AutoSize = True
        Me.OPT_ObjectRenumber_JctOnly.Location = New System.Drawing.Point(6, 19)
        Me.OPT_ObjectRenumber_JctOnly.Name = "OPT_ObjectRenumber_JctOnly"
        Me.OPT_ObjectRenumber_JctOnly.Size = New System.Drawing.Size(94, 17)
        Me.OPT_ObjectRenumber_JctOnly.TabIndex = 0
        Me.OPT_ObjectRenumber_JctOnly.TabStop = True
        Me.OPT_ObjectRenumber_JctOnly.Tag = "0"
        Me.OPT_ObjectRenumber_JctOnly.Text = "Junctions Only"
        Me.OPT_ObjectRenumber_JctOnly.UseVisualStyleBackColor = True
        '
        'FRM_NumberConflicts
        '
        Me.FRM_NumberConflicts.Controls.Add(Me.OPT_RenumberConflict_NextAvailable)
        Me.FRM_NumberConflicts.Controls.Add(Me.OPT_RenumberConflict_Automatic)
        Me.FRM_NumberConflicts.Location = New System.Drawing.Point(10, 208)
        Me.FRM_NumberConflicts.Name = "FRM_NumberConflicts"
        Me.FRM_NumberConflicts.Size = New System.Drawing.Size(247, 59)
        Me.FRM_NumberConflicts.TabIndex = 5
        Me.FRM_NumberConflicts.TabStop = False
        Me.FRM_NumberConflicts.Text = "Number Conflicts"
        '
        'OPT_RenumberConflict_NextAvailable
        '
        Me.OPT_RenumberConflict_NextAvailable.AutoSize = True
        Me.OPT_RenumberConflict_NextAvailable.Location = New System.Drawing.Point(6, 35)
        Me.OPT_RenumberConflict_NextAvailable.Name = "OPT_RenumberConflict_NextAvailable"
        Me.OPT_RenumberConflict_NextAvailable.Size = New System.Drawing.Size(155, 17)
        Me.OPT_RenumberConflict_NextAvailable.TabIndex = 1
        Me.OPT_RenumberConflict_NextAvailable.TabStop = True
        Me.OPT_RenumberConflict_NextAvailable.Tag = "1"
        Me.OPT_RenumberConflict_NextAvailable.Text = "Use Next Available Number"
        Me.OPT_RenumberConflict_NextAvailable.UseVisualStyleBackColor = True
        '
        'OPT_RenumberConflict_Automatic
        '
        Me.OPT_RenumberConflict_Automatic.AutoSize = True
        Me.OPT_RenumberConflict_Automatic.Location = New System.Drawing.Point(6, 17)
        Me.OPT_RenumberConflict_Automatic.Name = "OPT_RenumberConflict_Automatic"
        Me.OPT_RenumberConflict_Automatic.Size = New System.Drawing.Size(237, 17)
        Me.OPT_RenumberConflict_Automatic.TabIndex = 0
        Me.OPT_RenumberConflict_Automatic.TabStop = True
        Me.OPT_RenumberConflict_Automatic.Tag = "0"
        Me.OPT_RenumberConflict_Automatic.Text = "Automatically Renumber Other Pipe/Junction"
        Me.OPT_RenumberConflict_Automatic.UseVisualStyleBackColor = True
        '
        'BTN_CloseRenumber
        '
        Me.BTN_CloseRenumber.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_CloseRenumber.Image = My.Resources.Resources.aft16_close
        Me.BTN_CloseRenumber.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_CloseRenumber.Location = New System.Drawing.Point(64, 285)
        Me.BTN_CloseRenumber.Name = "BTN_CloseRenumber"
        Me.BTN_CloseRenumber.Size = New System.Drawing.Size(137, 27)
        Me.BTN_CloseRenumber.TabIndex = 6
        Me.BTN_CloseRenumber.Text = "     Done Renumbering"
        Me.BTN_CloseRenumber.UseVisualStyleBackColor = False
        '
        'LBL_RenumberInstructions
        '
        Me.LBL_RenumberInstructions.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RenumberInstructions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LBL_RenumberInstructions.ForeColor = System.Drawing.Color.Blue
        Me.LBL_RenumberInstructions.Location = New System.Drawing.Point(16, 327)
        Me.LBL_RenumberInstructions.Name = "LBL_RenumberInstructions"
        Me.LBL_RenumberInstructions.Size = New System.Drawing.Size(241, 161)
        Me.LBL_RenumberInstructions.TabIndex = 7
        Me.LBL_RenumberInstructions.Text = resources.GetString("LBL_RenumberInstructions.Text")
        '
        'WrkspaceRenumberUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(262, 486)
        Me.Controls.Add(Me.LBL_RenumberInstructions)
        Me.Controls.Add(Me.BTN_CloseRenumber)
        Me.Controls.Add(Me.FRM_NumberConflicts)
        Me.Controls.Add(Me.FRM_ObjectRenumber)
        Me.Controls.Add(Me.TXT_RenumberIncrement)
        Me.Controls.Add(Me.TXT_NextNumber)
        Me.Controls.Add(Me.LBL_RenumberIncrement)
        Me.Controls.Add(Me.LBL_NextNumber)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WrkspaceRenumberUC"
        Me.Text = "Renumber"
        Me.FRM_ObjectRenumber.ResumeLayout(False)
        Me.FRM_ObjectRenumber.PerformLayout()
        Me.FRM_NumberConflicts.ResumeLayout(False)
        Me.FRM_NumberConflicts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LBL_NextNumber As Label
    Friend WithEvents LBL_RenumberIncrement As Label
    Friend WithEvents TXT_NextNumber As TextBox
    Friend WithEvents TXT_RenumberIncrement As TextBox
    Friend WithEvents FRM_ObjectRenumber As GroupBox
    Friend WithEvents OPT_ObjectRenumber_PipesDownJct As RadioButton
    Friend WithEvents OPT_ObjectRenumber_PipesUpJct As RadioButton
    Friend WithEvents OPT_ObjectRenumber_PipesOnly As RadioButton
    Friend WithEvents OPT_ObjectRenumber_JctOnly As RadioButton
    Friend WithEvents FRM_NumberConflicts As GroupBox
    Friend WithEvents OPT_RenumberConflict_NextAvailable As RadioButton
    Friend WithEvents OPT_RenumberConflict_Automatic As RadioButton
    Friend WithEvents BTN_CloseRenumber As Button
    Friend WithEvents LBL_RenumberInstructions As RichTextBox
End Class
