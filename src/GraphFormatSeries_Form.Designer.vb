<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphFormatSeries_Form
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
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.pnlPalette = New System.Windows.Forms.Panel
        Me.btnOKPalette = New System.Windows.Forms.Button
        Me.btnCancelPalette = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PaletteEditControl1 = New DevExpress.XtraCharts.Design.PaletteEditControl
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlSeries = New System.Windows.Forms.Panel
        Me.pnlLines = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlLabels = New System.Windows.Forms.Panel
        Me.lblSeries = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GraphFmtUC1 = New GraphFormat_UC
        Me.pnlSep = New AFTPanel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.cmbShapeStyle = New RENVEVIAComboBox
        Me.chkShowMarker = New System.Windows.Forms.CheckBox
        Me.lblMarker = New System.Windows.Forms.Label
        Me.lblLineThick = New System.Windows.Forms.Label
        Me.tbLineThick = New AFTTrackBar
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbLineStyle = New RENVEVIAComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnDefault = New System.Windows.Forms.Button
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnPalette = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.Panel19.SuspendLayout()
        Me.pnlPalette.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlSeries.SuspendLayout()
        Me.pnlLines.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlLabels.SuspendLayout()
        Me.pnlSep.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.pnlPalette)
        Me.Panel19.Controls.Add(Me.pnlMain)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel19.Location = New System.Drawing.Point(0, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(431, 255)
        Me.Panel19.TabIndex = 46
        '
        'pnlPalette
        '
        Me.pnlPalette.Controls.Add(Me.btnOKPalette)
        Me.pnlPalette.Controls.Add(Me.btnCancelPalette)
        Me.pnlPalette.Controls.Add(Me.Panel1)
        Me.pnlPalette.Controls.Add(Me.PaletteEditControl1)
        Me.pnlPalette.Location = New System.Drawing.Point(503, 30)
        Me.pnlPalette.Name = "pnlPalette"
        Me.pnlPalette.Size = New System.Drawing.Size(232, 165)
        Me.pnlPalette.TabIndex = 53
        Me.pnlPalette.Visible = False
        '
        'btnOKPalette
        '
        Me.btnOKPalette.Location = New System.Drawing.Point(37, 131)
        Me.btnOKPalette.Name = "btnOKPalette"
        Me.btnOKPalette.Size = New System.Drawing.Size(75, 23)
        Me.btnOKPalette.TabIndex = 57
        Me.btnOKPalette.Text = "OK"
        Me.btnOKPalette.UseVisualStyleBackColor = True
        '
        'btnCancelPalette
        '
        Me.btnCancelPalette.Location = New System.Drawing.Point(122, 131)
        Me.btnCancelPalette.Name = "btnCancelPalette"
        Me.btnCancelPalette.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelPalette.TabIndex = 58
        Me.btnCancelPalette.Text = "Cancel"
        Me.btnCancelPalette.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(0, 121)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(232, 23)
        Me.Panel1.TabIndex = 59
        '
        'PaletteEditControl1
        '
        Me.PaletteEditControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PaletteEditControl1.Location = New System.Drawing.Point(0, 0)
        Me.PaletteEditControl1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PaletteEditControl1.Name = "PaletteEditControl1"
        Me.PaletteEditControl1.Size = New System.Drawing.Size(232, 144)
        Me.PaletteEditControl1.TabIndex = 56
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlSeries)
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Controls.Add(Me.pnlSep)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(431, 255)
        Me.pnlMain.TabIndex = 42
        '
        'pnlSeries
        '
        Me.pnlSeries.AutoScroll = True
        Me.pnlSeries.Controls.Add(Me.pnlLines)
        Me.pnlSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeries.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.pnlSeries.Location = New System.Drawing.Point(0, 19)
        Me.pnlSeries.Name = "pnlSeries"
        Me.pnlSeries.Size = New System.Drawing.Size(431, 167)
        Me.pnlSeries.TabIndex = 50
        '
        'pnlLines
        '
        Me.pnlLines.BackColor = System.Drawing.SystemColors.Control
        Me.pnlLines.Controls.Add(Me.GraphFmtUC1)
        Me.pnlLines.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLines.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlLines.Location = New System.Drawing.Point(0, 0)
        Me.pnlLines.Name = "pnlLines"
        Me.pnlLines.Size = New System.Drawing.Size(430, 28)
        Me.pnlLines.TabIndex = 46
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlLabels)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.pnlTop.Size = New System.Drawing.Size(431, 19)
        Me.pnlTop.TabIndex = 52
        '
        'pnlLabels
        '
        Me.pnlLabels.Controls.Add(Me.lblSeries)
        Me.pnlLabels.Controls.Add(Me.Label1)
        Me.pnlLabels.Controls.Add(Me.Label2)
        Me.pnlLabels.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLabels.Location = New System.Drawing.Point(0, -1)
        Me.pnlLabels.Name = "pnlLabels"
        Me.pnlLabels.Size = New System.Drawing.Size(431, 20)
        Me.pnlLabels.TabIndex = 3
        '
        'lblSeries
        '
        Me.lblSeries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSeries.Location = New System.Drawing.Point(0, 0)
        Me.lblSeries.Name = "lblSeries"
        Me.lblSeries.Size = New System.Drawing.Size(198, 20)
        Me.lblSeries.TabIndex = 0
        Me.lblSeries.Text = "Legend Text"
        Me.lblSeries.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label1.Location = New System.Drawing.Point(198, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Line Color/Thickness"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.Location = New System.Drawing.Point(327, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Marker Shape/Color"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GraphFmtUC1
        '
        Me.GraphFmtUC1.BackColor = System.Drawing.Color.White
        Me.GraphFmtUC1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GraphFmtUC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GraphFmtUC1.Location = New System.Drawing.Point(0, 0)
        Me.GraphFmtUC1.Name = "GraphFmtUC1"
        Me.GraphFmtUC1.Size = New System.Drawing.Size(172, 0)
        Me.GraphFmtUC1.TabIndex = 0
        '
        'pnlSep
        '
        Me.pnlSep.BackColor = System.Drawing.SystemColors.Control
        Me.pnlSep.BorderColorDark = System.Drawing.SystemColors.ControlDark
        Me.pnlSep.BorderColorLight = System.Drawing.SystemColors.ControlLightLight
        Me.pnlSep.BorderShowBottom = False
        Me.pnlSep.BorderShowLeft = False
        Me.pnlSep.BorderShowRight = False
        Me.pnlSep.Caption = ""
        Me.pnlSep.Controls.Add(Me.Panel3)
        Me.pnlSep.Controls.Add(Me.btnDefault)
        Me.pnlSep.Controls.Add(Me.btnReset)
        Me.pnlSep.Controls.Add(Me.btnPalette)
        Me.pnlSep.Controls.Add(Me.btnOK)
        Me.pnlSep.Controls.Add(Me.BtnCancel)
        Me.pnlSep.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSep.GradientAngle = 90.0!
        Me.pnlSep.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlSep.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlSep.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlSep.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlSep.Location = New System.Drawing.Point(0, 186)
        Me.pnlSep.Name = "pnlSep"
        Me.pnlSep.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.pnlSep.Size = New System.Drawing.Size(431, 69)
        Me.pnlSep.TabIndex = 0
        Me.pnlSep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.cmbShapeStyle)
        Me.Panel3.Controls.Add(Me.chkShowMarker)
        Me.Panel3.Controls.Add(Me.lblMarker)
        Me.Panel3.Controls.Add(Me.lblLineThick)
        Me.Panel3.Controls.Add(Me.tbLineThick)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.cmbLineStyle)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 8)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.Panel3.Size = New System.Drawing.Size(431, 24)
        Me.Panel3.TabIndex = 4
        '
        'cmbShapeStyle
        '
        Me.cmbShapeStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmbShapeStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShapeStyle.Location = New System.Drawing.Point(277, 0)
        Me.cmbShapeStyle.Name = "cmbShapeStyle"
        Me.cmbShapeStyle.Size = New System.Drawing.Size(87, 21)
        Me.cmbShapeStyle.TabIndex = 7
        '
        'chkShowMarker
        '
        Me.chkShowMarker.AutoSize = True
        Me.chkShowMarker.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShowMarker.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkShowMarker.Location = New System.Drawing.Point(262, 0)
        Me.chkShowMarker.Name = "chkShowMarker"
        Me.chkShowMarker.Size = New System.Drawing.Size(15, 23)
        Me.chkShowMarker.TabIndex = 6
        Me.chkShowMarker.UseVisualStyleBackColor = False
        '
        'lblMarker
        '
        Me.lblMarker.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMarker.Location = New System.Drawing.Point(214, 0)
        Me.lblMarker.Name = "lblMarker"
        Me.lblMarker.Size = New System.Drawing.Size(48, 23)
        Me.lblMarker.TabIndex = 5
        Me.lblMarker.Text = "Marker:"
        Me.lblMarker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLineThick
        '
        Me.lblLineThick.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLineThick.Location = New System.Drawing.Point(194, 0)
        Me.lblLineThick.Name = "lblLineThick"
        Me.lblLineThick.Size = New System.Drawing.Size(20, 23)
        Me.lblLineThick.TabIndex = 4
        Me.lblLineThick.Text = "10"
        Me.lblLineThick.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbLineThick
        '
        Me.tbLineThick.BackColor = System.Drawing.Color.Transparent
        Me.tbLineThick.BorderRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tbLineThick.ColorBarInner = System.Drawing.SystemColors.Control
        Me.tbLineThick.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.tbLineThick.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.tbLineThick.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.tbLineThick.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.tbLineThick.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.tbLineThick.ColorThumbInner = System.Drawing.SystemColors.ControlLight
        Me.tbLineThick.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.tbLineThick.ColorThumbPen = System.Drawing.SystemColors.ControlDarkDark
        Me.tbLineThick.Dock = System.Windows.Forms.DockStyle.Left
        Me.tbLineThick.LargeChange = CType(1, UInt32)
        Me.tbLineThick.Location = New System.Drawing.Point(151, 0)
        Me.tbLineThick.Maximum = 10
        Me.tbLineThick.Minimum = 1
        Me.tbLineThick.MouseWheelBarPartitions = 1
        Me.tbLineThick.Name = "tbLineThick"
        Me.tbLineThick.Size = New System.Drawing.Size(43, 23)
        Me.tbLineThick.SmallChange = CType(1, UInt32)
        Me.tbLineThick.TabIndex = 3
        Me.tbLineThick.ThumbRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tbLineThick.Value = 2
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(113, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 23)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Size:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLineStyle
        '
        Me.cmbLineStyle.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmbLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineStyle.Location = New System.Drawing.Point(59, 0)
        Me.cmbLineStyle.Name = "cmbLineStyle"
        Me.cmbLineStyle.Size = New System.Drawing.Size(54, 21)
        Me.cmbLineStyle.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 23)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "All Lines:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label4.Location = New System.Drawing.Point(412, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 23)
        Me.Label4.TabIndex = 8
        '
        'btnDefault
        '
        Me.btnDefault.BackColor = System.Drawing.SystemColors.Control
        Me.btnDefault.Location = New System.Drawing.Point(132, 38)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(66, 23)
        Me.btnDefault.TabIndex = 1
        Me.btnDefault.Text = "Default"
        Me.btnDefault.UseVisualStyleBackColor = False
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.SystemColors.Control
        Me.btnReset.Location = New System.Drawing.Point(201, 38)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(58, 23)
        Me.btnReset.TabIndex = 2
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'btnPalette
        '
        Me.btnPalette.BackColor = System.Drawing.SystemColors.Control
        Me.btnPalette.Location = New System.Drawing.Point(12, 38)
        Me.btnPalette.Name = "btnPalette"
        Me.btnPalette.Size = New System.Drawing.Size(101, 23)
        Me.btnPalette.TabIndex = 0
        Me.btnPalette.Text = "Palette..."
        Me.btnPalette.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Image = Global.CodeBase.My.Resources.Resources.aft16_check
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(289, 37)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(57, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "    OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCancel.Image = Global.CodeBase.My.Resources.Resources.aft16_db_cancel_2
        Me.BtnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCancel.Location = New System.Drawing.Point(352, 37)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(67, 25)
        Me.BtnCancel.TabIndex = 4
        Me.BtnCancel.Text = "      Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'GraphFormatSeries_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(431, 255)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel19)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "GraphFormatSeries_Form"
        Me.Text = "Plot Line Formatting"
        Me.Panel19.ResumeLayout(False)
        Me.pnlPalette.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlSeries.ResumeLayout(False)
        Me.pnlLines.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlLabels.ResumeLayout(False)
        Me.pnlSep.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlSeries As System.Windows.Forms.Panel
    Friend WithEvents pnlLines As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GraphFmtUC1 As GraphFormat_UC
    Friend WithEvents pnlSep As AFTPanel
    Friend WithEvents pnlPalette As System.Windows.Forms.Panel
    Friend WithEvents btnOKPalette As System.Windows.Forms.Button
    Friend WithEvents btnCancelPalette As System.Windows.Forms.Button
    Friend WithEvents PaletteEditControl1 As DevExpress.XtraCharts.Design.PaletteEditControl
    Friend WithEvents btnPalette As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents pnlLabels As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSeries As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmbLineStyle As RENVEVIAComboBox
    Friend WithEvents tbLineThick As AFTTrackBar
    Friend WithEvents lblLineThick As System.Windows.Forms.Label
    Friend WithEvents chkShowMarker As System.Windows.Forms.CheckBox
    Friend WithEvents cmbShapeStyle As RENVEVIAComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMarker As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
