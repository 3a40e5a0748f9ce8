<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsFileBackup_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.FRA_Backups = New System.Windows.Forms.GroupBox()
        Me.BTN_FileBackupDefault = New System.Windows.Forms.Button()
        Me.LBL_FileBackupLocationPath = New System.Windows.Forms.Label()
        Me.BTN_FileBackupLocation = New System.Windows.Forms.Button()
        Me.LBL_FileBackupLocation = New System.Windows.Forms.Label()
        Me.CHK_RecoveryFile = New System.Windows.Forms.CheckBox()
        Me.CMB_RecoveryMinutes = New RENVEVIAComboBox()
        Me.LBL_Recovery = New System.Windows.Forms.Label()
        Me.CHK_AutoSave = New System.Windows.Forms.CheckBox()
        Me.CMB_NumBackups = New RENVEVIAComboBox()
        Me.CMB_AutoSaveTime = New RENVEVIAComboBox()
        Me.LBL_NumBackups = New System.Windows.Forms.Label()
        Me.LBL_Mins = New System.Windows.Forms.Label()
        Me.FRM_FileEncoding = New System.Windows.Forms.GroupBox()
        Me.OPT_FileEncodingUnicode = New System.Windows.Forms.RadioButton()
        Me.OPT_FileEndodingDefault = New System.Windows.Forms.RadioButton()
        Me.FRA_Backups.SuspendLayout()
        Me.FRM_FileEncoding.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRA_Backups
        '
        Me.FRA_Backups.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_Backups.Controls.Add(Me.BTN_FileBackupDefault)
        Me.FRA_Backups.Controls.Add(Me.LBL_FileBackupLocationPath)
        Me.FRA_Backups.Controls.Add(Me.BTN_FileBackupLocation)
        Me.FRA_Backups.Controls.Add(Me.LBL_FileBackupLocation)
        Me.FRA_Backups.Controls.Add(Me.CHK_RecoveryFile)
        Me.FRA_Backups.Controls.Add(Me.CMB_RecoveryMinutes)
        Me.FRA_Backups.Controls.Add(Me.LBL_Recovery)
        Me.FRA_Backups.Controls.Add(Me.CHK_AutoSave)
        Me.FRA_Backups.Controls.Add(Me.CMB_NumBackups)
        Me.FRA_Backups.Controls.Add(Me.CMB_AutoSaveTime)
        Me.FRA_Backups.Controls.Add(Me.LBL_NumBackups)
        Me.FRA_Backups.Controls.Add(Me.LBL_Mins)
        Me.FRA_Backups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_Backups.Location = New System.Drawing.Point(20, 20)
        Me.FRA_Backups.Name = "FRA_Backups"
        Me.FRA_Backups.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_Backups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_Backups.Size = New System.Drawing.Size(343, 184)
        Me.FRA_Backups.TabIndex = 0
        Me.FRA_Backups.TabStop = False
        Me.FRA_Backups.Text = "Backup Files, Recovery Files, and Auto Save"
        '
        'BTN_FileBackupDefault
        '
        Me.BTN_FileBackupDefault.Location = New System.Drawing.Point(277, 119)
        Me.BTN_FileBackupDefault.Name = "BTN_FileBackupDefault"
        Me.BTN_FileBackupDefault.Size = New System.Drawing.Size(56, 20)
        Me.BTN_FileBackupDefault.TabIndex = 11
        Me.BTN_FileBackupDefault.Text = "Default"
        Me.BTN_FileBackupDefault.UseVisualStyleBackColor = True
        '
        'LBL_FileBackupLocationPath
        '
        Me.LBL_FileBackupLocationPath.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FileBackupLocationPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FileBackupLocationPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FileBackupLocationPath.Location = New System.Drawing.Point(14, 143)
        Me.LBL_FileBackupLocationPath.Name = "LBL_FileBackupLocationPath"
        Me.LBL_FileBackupLocationPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FileBackupLocationPath.Size = New System.Drawing.Size(313, 34)
        Me.LBL_FileBackupLocationPath.TabIndex = 10
        Me.LBL_FileBackupLocationPath.Text = "**Using Default Folder**"
        '
        'BTN_FileBackupLocation
        '
        Me.BTN_FileBackupLocation.Location = New System.Drawing.Point(185, 119)
        Me.BTN_FileBackupLocation.Name = "BTN_FileBackupLocation"
        Me.BTN_FileBackupLocation.Size = New System.Drawing.Size(86, 20)
        Me.BTN_FileBackupLocation.TabIndex = 9
        Me.BTN_FileBackupLocation.Text = "Select Folder..."
        Me.BTN_FileBackupLocation.UseVisualStyleBackColor = True
        '
        'LBL_FileBackupLocation
        '
        Me.LBL_FileBackupLocation.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FileBackupLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FileBackupLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FileBackupLocation.Location = New System.Drawing.Point(14, 122)
        Me.LBL_FileBackupLocation.Name = "LBL_FileBackupLocation"
        Me.LBL_FileBackupLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FileBackupLocation.Size = New System.Drawing.Size(190, 17)
        Me.LBL_FileBackupLocation.TabIndex = 8
        Me.LBL_FileBackupLocation.Text = "Backup/Recovery File Location:"
        '
        'CHK_RecoveryFile
        '
        Me.CHK_RecoveryFile.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_RecoveryFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_RecoveryFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_RecoveryFile.Location = New System.Drawing.Point(17, 88)
        Me.CHK_RecoveryFile.Name = "CHK_RecoveryFile"
        Me.CHK_RecoveryFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_RecoveryFile.Size = New System.Drawing.Size(168, 19)
        Me.CHK_RecoveryFile.TabIndex = 5
        Me.CHK_RecoveryFile.Text = "Create &Recovery File"
        Me.CHK_RecoveryFile.UseVisualStyleBackColor = False
        '
        'CMB_RecoveryMinutes
        '
        Me.CMB_RecoveryMinutes.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RecoveryMinutes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RecoveryMinutes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RecoveryMinutes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RecoveryMinutes.Location = New System.Drawing.Point(185, 86)
        Me.CMB_RecoveryMinutes.Name = "CMB_RecoveryMinutes"
        Me.CMB_RecoveryMinutes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RecoveryMinutes.Size = New System.Drawing.Size(57, 21)
        Me.CMB_RecoveryMinutes.TabIndex = 6
        '
        'LBL_Recovery
        '
        Me.LBL_Recovery.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Recovery.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Recovery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Recovery.Location = New System.Drawing.Point(248, 90)
        Me.LBL_Recovery.Name = "LBL_Recovery"
        Me.LBL_Recovery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Recovery.Size = New System.Drawing.Size(45, 17)
        Me.LBL_Recovery.TabIndex = 7
        Me.LBL_Recovery.Text = "Minutes"
        '
        'CHK_AutoSave
        '
        Me.CHK_AutoSave.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_AutoSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_AutoSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_AutoSave.Location = New System.Drawing.Point(17, 57)
        Me.CHK_AutoSave.Name = "CHK_AutoSave"
        Me.CHK_AutoSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_AutoSave.Size = New System.Drawing.Size(168, 19)
        Me.CHK_AutoSave.TabIndex = 2
        Me.CHK_AutoSave.Text = "Automatically Sa&ve Model Every"
        Me.CHK_AutoSave.UseVisualStyleBackColor = False
        '
        'CMB_NumBackups
        '
        Me.CMB_NumBackups.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_NumBackups.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_NumBackups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_NumBackups.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_NumBackups.Location = New System.Drawing.Point(185, 23)
        Me.CMB_NumBackups.Name = "CMB_NumBackups"
        Me.CMB_NumBackups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_NumBackups.Size = New System.Drawing.Size(57, 21)
        Me.CMB_NumBackups.TabIndex = 1
        '
        'CMB_AutoSaveTime
        '
        Me.CMB_AutoSaveTime.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AutoSaveTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AutoSaveTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AutoSaveTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AutoSaveTime.Location = New System.Drawing.Point(185, 55)
        Me.CMB_AutoSaveTime.Name = "CMB_AutoSaveTime"
        Me.CMB_AutoSaveTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AutoSaveTime.Size = New System.Drawing.Size(57, 21)
        Me.CMB_AutoSaveTime.TabIndex = 3
        '
        'LBL_NumBackups
        '
        Me.LBL_NumBackups.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_NumBackups.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumBackups.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_NumBackups.Location = New System.Drawing.Point(14, 26)
        Me.LBL_NumBackups.Name = "LBL_NumBackups"
        Me.LBL_NumBackups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumBackups.Size = New System.Drawing.Size(165, 21)
        Me.LBL_NumBackups.TabIndex = 0
        Me.LBL_NumBackups.Text = "&Number of Backup Files Created:"
        '
        'LBL_Mins
        '
        Me.LBL_Mins.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Mins.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Mins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Mins.Location = New System.Drawing.Point(248, 59)
        Me.LBL_Mins.Name = "LBL_Mins"
        Me.LBL_Mins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Mins.Size = New System.Drawing.Size(45, 17)
        Me.LBL_Mins.TabIndex = 4
        Me.LBL_Mins.Text = "Minutes"
        '
        'FRM_FileEncoding
        '
        Me.FRM_FileEncoding.Controls.Add(Me.OPT_FileEncodingUnicode)
        Me.FRM_FileEncoding.Controls.Add(Me.OPT_FileEndodingDefault)
        Me.FRM_FileEncoding.Location = New System.Drawing.Point(20, 210)
        Me.FRM_FileEncoding.Name = "FRM_FileEncoding"
        Me.FRM_FileEncoding.Size = New System.Drawing.Size(343, 71)
        Me.FRM_FileEncoding.TabIndex = 1
        Me.FRM_FileEncoding.TabStop = False
        Me.FRM_FileEncoding.Text = "File Encoding"
        '
        'OPT_FileEncodingUnicode
        '
        Me.OPT_FileEncodingUnicode.AutoSize = True
        Me.OPT_FileEncodingUnicode.Location = New System.Drawing.Point(18, 42)
        Me.OPT_FileEncodingUnicode.Name = "OPT_FileEncodingUnicode"
        Me.OPT_FileEncodingUnicode.Size = New System.Drawing.Size(65, 17)
        Me.OPT_FileEncodingUnicode.TabIndex = 1
        Me.OPT_FileEncodingUnicode.TabStop = True
        Me.OPT_FileEncodingUnicode.Text = "Unicode"
        Me.OPT_FileEncodingUnicode.UseVisualStyleBackColor = True
        '
        'OPT_FileEndodingDefault
        '
        Me.OPT_FileEndodingDefault.AutoSize = True
        Me.OPT_FileEndodingDefault.Location = New System.Drawing.Point(18, 19)
        Me.OPT_FileEndodingDefault.Name = "OPT_FileEndodingDefault"
        Me.OPT_FileEndodingDefault.Size = New System.Drawing.Size(59, 17)
        Me.OPT_FileEndodingDefault.TabIndex = 0
        Me.OPT_FileEndodingDefault.TabStop = True
        Me.OPT_FileEndodingDefault.Text = "Default"
        Me.OPT_FileEndodingDefault.UseVisualStyleBackColor = True
        '
        'OptionsFileBackup_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FRM_FileEncoding)
        Me.Controls.Add(Me.FRA_Backups)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsFileBackup_UC"
        Me.Size = New System.Drawing.Size(383, 439)
        Me.FRA_Backups.ResumeLayout(False)
        Me.FRM_FileEncoding.ResumeLayout(False)
        Me.FRM_FileEncoding.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents FRA_Backups As System.Windows.Forms.GroupBox
    Public WithEvents CHK_AutoSave As System.Windows.Forms.CheckBox
    Public WithEvents CMB_NumBackups As RENVEVIAComboBox
    Public WithEvents CMB_AutoSaveTime As RENVEVIAComboBox
    Public WithEvents LBL_NumBackups As System.Windows.Forms.Label
    Public WithEvents LBL_Mins As System.Windows.Forms.Label
    Friend WithEvents FRM_FileEncoding As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_FileEndodingDefault As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_FileEncodingUnicode As System.Windows.Forms.RadioButton
    Public WithEvents CHK_RecoveryFile As System.Windows.Forms.CheckBox
    Public WithEvents CMB_RecoveryMinutes As RENVEVIAComboBox
    Public WithEvents LBL_Recovery As System.Windows.Forms.Label
    Friend WithEvents BTN_FileBackupLocation As System.Windows.Forms.Button
    Public WithEvents LBL_FileBackupLocation As System.Windows.Forms.Label
    Public WithEvents LBL_FileBackupLocationPath As System.Windows.Forms.Label
    Friend WithEvents BTN_FileBackupDefault As System.Windows.Forms.Button

End Class
