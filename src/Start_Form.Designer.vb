<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Start_Form
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents LBL_Copyright As System.Windows.Forms.Label
	Public WithEvents LBL_License As System.Windows.Forms.Label
	Public WithEvents FRM_Outline As System.Windows.Forms.Panel

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New ComponentModel.Container()
		Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Start_Form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.FRM_Outline = New System.Windows.Forms.Panel()
		Me.LBL_PreReleaseTag = New System.Windows.Forms.Label()
		Me.LBL_PreReleaseNote = New System.Windows.Forms.Label()
		Me.PIC_PreReleaseBackground = New System.Windows.Forms.PictureBox()
		Me.LBL_PulsePak = New System.Windows.Forms.Label()
		Me.PROG_StartupProgress = New DevExpress.XtraEditors.ProgressBarControl()
		Me.LBL_LicenseTo = New System.Windows.Forms.Label()
		Me.LBL_RightMgmtInfo = New System.Windows.Forms.Label()
		Me.PIC_WhiteBox = New System.Windows.Forms.PictureBox()
		Me.LBL_ReleaseDate = New System.Windows.Forms.Label()
		Me.LBL_Version = New System.Windows.Forms.Label()
		Me.LBL_License = New System.Windows.Forms.Label()
		Me.LBL_Copyright = New System.Windows.Forms.Label()
		Me.FRM_Outline.SuspendLayout()
		CType(Me.PIC_PreReleaseBackground, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PROG_StartupProgress.Properties, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PIC_WhiteBox, ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'FRM_Outline
		'
		Me.FRM_Outline.BackColor = System.Drawing.Color.Transparent
		Me.FRM_Outline.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.FRM_Outline.Controls.Add(Me.LBL_PreReleaseTag)
		Me.FRM_Outline.Controls.Add(Me.LBL_PreReleaseNote)
		Me.FRM_Outline.Controls.Add(Me.PIC_PreReleaseBackground)
		Me.FRM_Outline.Controls.Add(Me.LBL_PulsePak)
		Me.FRM_Outline.Controls.Add(Me.PROG_StartupProgress)
		Me.FRM_Outline.Controls.Add(Me.LBL_LicenseTo)
		Me.FRM_Outline.Controls.Add(Me.LBL_RightMgmtInfo)
		Me.FRM_Outline.Controls.Add(Me.PIC_WhiteBox)
		Me.FRM_Outline.Controls.Add(Me.LBL_ReleaseDate)
		Me.FRM_Outline.Controls.Add(Me.LBL_Version)
		Me.FRM_Outline.Controls.Add(Me.LBL_License)
		Me.FRM_Outline.Controls.Add(Me.LBL_Copyright)
		Me.FRM_Outline.ForeColor = System.Drawing.Color.DimGray
		Me.FRM_Outline.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.FRM_Outline.Location = New System.Drawing.Point(0, -1)
		Me.FRM_Outline.Name = "FRM_Outline"
		Me.FRM_Outline.Size = New System.Drawing.Size(500, 350)
		Me.FRM_Outline.TabIndex = 0
		'
		'LBL_PreReleaseTag
		'
		Me.LBL_PreReleaseTag.AutoSize = True
		Me.LBL_PreReleaseTag.BackColor = System.Drawing.Color.Black
		Me.LBL_PreReleaseTag.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PreReleaseTag.Font = New System.Drawing.Font("Consolas", 36.0!, System.Drawing.FontStyle.Bold)
		Me.LBL_PreReleaseTag.ForeColor = System.Drawing.Color.Red
		Me.LBL_PreReleaseTag.Location = New System.Drawing.Point(11, 80)
		Me.LBL_PreReleaseTag.Name = "LBL_PreReleaseTag"
		Me.LBL_PreReleaseTag.Size = New System.Drawing.Size(154, 56)
		Me.LBL_PreReleaseTag.TabIndex = 43
		Me.LBL_PreReleaseTag.Text = "ALPHA"
		Me.LBL_PreReleaseTag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.LBL_PreReleaseTag.Visible = False
		'
		'LBL_PreReleaseNote
		'
		Me.LBL_PreReleaseNote.AutoSize = True
		Me.LBL_PreReleaseNote.BackColor = System.Drawing.Color.Black
		Me.LBL_PreReleaseNote.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PreReleaseNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
		Me.LBL_PreReleaseNote.ForeColor = System.Drawing.Color.Red
		Me.LBL_PreReleaseNote.Location = New System.Drawing.Point(171, 80)
		Me.LBL_PreReleaseNote.Name = "LBL_PreReleaseNote"
		Me.LBL_PreReleaseNote.Size = New System.Drawing.Size(326, 51)
		Me.LBL_PreReleaseNote.TabIndex = 44
		Me.LBL_PreReleaseNote.Text = "WARNING: Pre-release version may contain" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bugs, incomplete features, or other issues." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Not licensed for commercial use."
		Me.LBL_PreReleaseNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.LBL_PreReleaseNote.Visible = False
		'
		'PIC_PreReleaseBackground
		'
		Me.PIC_PreReleaseBackground.BackColor = System.Drawing.Color.Black
		Me.PIC_PreReleaseBackground.Location = New System.Drawing.Point(0, 69)
		Me.PIC_PreReleaseBackground.Name = "PIC_PreReleaseBackground"
		Me.PIC_PreReleaseBackground.Size = New System.Drawing.Size(500, 75)
		Me.PIC_PreReleaseBackground.TabIndex = 45
		Me.PIC_PreReleaseBackground.TabStop = False
		'
		'LBL_PulsePak
		'
		Me.LBL_PulsePak.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_PulsePak.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LBL_PulsePak.ForeColor = System.Drawing.Color.White
		Me.LBL_PulsePak.Location = New System.Drawing.Point(355, 80)
		Me.LBL_PulsePak.Name = "LBL_PulsePak"
		Me.LBL_PulsePak.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_PulsePak.Size = New System.Drawing.Size(109, 55)
		Me.LBL_PulsePak.TabIndex = 42
		Me.LBL_PulsePak.Text = "PulsePak Edition"
		Me.LBL_PulsePak.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.LBL_PulsePak.Visible = False
		'
		'PROG_StartupProgress
		'
		Me.PROG_StartupProgress.Location = New System.Drawing.Point(17, 325)
		Me.PROG_StartupProgress.Name = "PROG_StartupProgress"
		Me.PROG_StartupProgress.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
		Me.PROG_StartupProgress.Properties.EndColor = System.Drawing.Color.Empty
		Me.PROG_StartupProgress.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
		Me.PROG_StartupProgress.Properties.LookAndFeel.UseDefaultLookAndFeel = False
		Me.PROG_StartupProgress.Properties.StartColor = System.Drawing.Color.Empty
		Me.PROG_StartupProgress.Size = New System.Drawing.Size(465, 14)
		Me.PROG_StartupProgress.TabIndex = 40
		'
		'LBL_LicenseTo
		'
		Me.LBL_LicenseTo.AutoSize = True
		Me.LBL_LicenseTo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_LicenseTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LBL_LicenseTo.ForeColor = System.Drawing.Color.White
		Me.LBL_LicenseTo.Location = New System.Drawing.Point(293, 260)
		Me.LBL_LicenseTo.Name = "LBL_LicenseTo"
		Me.LBL_LicenseTo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_LicenseTo.Size = New System.Drawing.Size(194, 12)
		Me.LBL_LicenseTo.TabIndex = 39
		Me.LBL_LicenseTo.Text = "THIS PRODUCT IS REGISTERED TO:"
		'
		'LBL_RightMgmtInfo
		'
		Me.LBL_RightMgmtInfo.BackColor = System.Drawing.Color.Transparent
		Me.LBL_RightMgmtInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_RightMgmtInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LBL_RightMgmtInfo.ForeColor = System.Drawing.Color.White
		Me.LBL_RightMgmtInfo.Location = New System.Drawing.Point(19, 50)
		Me.LBL_RightMgmtInfo.Name = "LBL_RightMgmtInfo"
		Me.LBL_RightMgmtInfo.Size = New System.Drawing.Size(469, 39)
		Me.LBL_RightMgmtInfo.TabIndex = 38
		Me.LBL_RightMgmtInfo.Text = "> Starting AFT Application"
		'
		'PIC_WhiteBox
		'
		Me.PIC_WhiteBox.Image = CType(resources.GetObject("PIC_WhiteBox.Image"), System.Drawing.Image)
		Me.PIC_WhiteBox.InitialImage = CType(resources.GetObject("PIC_WhiteBox.InitialImage"), System.Drawing.Image)
		Me.PIC_WhiteBox.Location = New System.Drawing.Point(435, 165)
		Me.PIC_WhiteBox.Name = "PIC_WhiteBox"
		Me.PIC_WhiteBox.Size = New System.Drawing.Size(65, 46)
		Me.PIC_WhiteBox.TabIndex = 37
		Me.PIC_WhiteBox.TabStop = False
		Me.PIC_WhiteBox.Visible = False
		'
		'LBL_ReleaseDate
		'
		Me.LBL_ReleaseDate.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ReleaseDate.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ReleaseDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LBL_ReleaseDate.ForeColor = System.Drawing.Color.White
		Me.LBL_ReleaseDate.Location = New System.Drawing.Point(18, 91)
		Me.LBL_ReleaseDate.Name = "LBL_ReleaseDate"
		Me.LBL_ReleaseDate.Size = New System.Drawing.Size(450, 71)
		Me.LBL_ReleaseDate.TabIndex = 36
		Me.LBL_ReleaseDate.Text = "Note: It appears that the application did not load properly or some critical files" &
    " are missing. Please stop the application using the Task Manager and reinstall it" &
    ". "
		Me.LBL_ReleaseDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LBL_Version
		'
		Me.LBL_Version.AutoSize = True
		Me.LBL_Version.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Version.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
		Me.LBL_Version.ForeColor = System.Drawing.Color.White
		Me.LBL_Version.Location = New System.Drawing.Point(19, 193)
		Me.LBL_Version.Name = "LBL_Version"
		Me.LBL_Version.Size = New System.Drawing.Size(62, 18)
		Me.LBL_Version.TabIndex = 35
		Me.LBL_Version.Text = "Release"
		Me.LBL_Version.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.LBL_Version.Visible = False
		'
		'LBL_License
		'
		Me.LBL_License.AutoSize = True
		Me.LBL_License.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_License.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LBL_License.ForeColor = System.Drawing.Color.White
		Me.LBL_License.Location = New System.Drawing.Point(293, 272)
		Me.LBL_License.Name = "LBL_License"
		Me.LBL_License.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_License.Size = New System.Drawing.Size(75, 12)
		Me.LBL_License.TabIndex = 6
		Me.LBL_License.Text = "License Number:"
		Me.LBL_License.Visible = False
		'
		'LBL_Copyright
		'
		Me.LBL_Copyright.AutoSize = True
		Me.LBL_Copyright.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LBL_Copyright.ForeColor = System.Drawing.Color.LightGray
		Me.LBL_Copyright.Location = New System.Drawing.Point(19, 260)
		Me.LBL_Copyright.Name = "LBL_Copyright"
		Me.LBL_Copyright.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Copyright.Size = New System.Drawing.Size(64, 12)
		Me.LBL_Copyright.TabIndex = 7
		Me.LBL_Copyright.Text = "App Copyright"
		Me.LBL_Copyright.Visible = False
		'
		'Start_Form
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.DimGray
		Me.ClientSize = New System.Drawing.Size(500, 349)
		Me.ControlBox = False
		Me.Controls.Add(Me.FRM_Outline)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(17, 94)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Start_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.TransparencyKey = System.Drawing.Color.LightSteelBlue
		Me.FRM_Outline.ResumeLayout(false)
		Me.FRM_Outline.PerformLayout
		CType(Me.PIC_PreReleaseBackground,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.PROG_StartupProgress.Properties,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.PIC_WhiteBox,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)

End Sub

    Public WithEvents LBL_ReleaseDate As Label
    Public WithEvents LBL_Version As Label
    Friend WithEvents PIC_WhiteBox As PictureBox
    Public WithEvents LBL_RightMgmtInfo As Label
    Public WithEvents LBL_LicenseTo As Label
    Friend WithEvents PROG_StartupProgress As DevExpress.XtraEditors.ProgressBarControl
    Public WithEvents LBL_PulsePak As Label
    Public WithEvents LBL_PreReleaseNote As Label
    Public WithEvents LBL_PreReleaseTag As Label
    Friend WithEvents PIC_PreReleaseBackground As PictureBox
End Class
