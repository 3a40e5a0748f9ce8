<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintPageConfig_Form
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
        Me.components = New System.ComponentModel.Container()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.btnBrowseImg = New System.Windows.Forms.Button()
        Me.AftPanel4 = New CodeBase.AFTPanel()
        Me.btnResetOC = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtMidText = New System.Windows.Forms.TextBox()
        Me.cmdFont = New System.Windows.Forms.Button()
        Me.AftPanel5 = New CodeBase.AFTPanel()
        Me.BTNCopyFrom = New CodeBase.AFTButtonSplit()
        Me.cmCopyFrom = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyFromWorkspace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFromInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFromOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFromVisualReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFromGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCopyTo = New CodeBase.AFTButtonSplit()
        Me.cmCopyTo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyToAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyToWorkspace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToVisual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyToGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_SaveControlFormat = New System.Windows.Forms.Button()
        Me.BTN_LoadControlFormat = New System.Windows.Forms.Button()
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button()
        Me.BTN_UserDefault = New System.Windows.Forms.Button()
        Me.BTN_AppDefaults = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.AftPanel2 = New CodeBase.AFTPanel()
        Me.btnRemoveImage = New System.Windows.Forms.Button()
        Me.chkStretch = New System.Windows.Forms.CheckBox()
        Me.lblBoxHeight = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.cmbBoxPos = New CodeBase.RENVEVIAComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblBH = New System.Windows.Forms.Label()
        Me.txtImage = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLineWidth = New System.Windows.Forms.Label()
        Me.tbBoxHeight = New System.Windows.Forms.TrackBar()
        Me.tbLineWidth = New System.Windows.Forms.TrackBar()
        Me.cmdColor = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbLineCount = New CodeBase.RENVEVIAComboBox()
        Me.cmbDashStyle = New CodeBase.RENVEVIAComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BottomPanel.SuspendLayout()
        Me.AftPanel4.SuspendLayout()
        Me.AftPanel5.SuspendLayout()
        Me.cmCopyFrom.SuspendLayout()
        Me.cmCopyTo.SuspendLayout()
        Me.AftPanel2.SuspendLayout()
        CType(Me.tbBoxHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.White
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BottomPanel.Controls.Add(Me.btnBrowseImg)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomPanel.Location = New System.Drawing.Point(0, 145)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(844, 338)
        Me.BottomPanel.TabIndex = 2
        '
        'btnBrowseImg
        '
        Me.btnBrowseImg.Location = New System.Drawing.Point(628, 247)
        Me.btnBrowseImg.Name = "btnBrowseImg"
        Me.btnBrowseImg.Size = New System.Drawing.Size(127, 23)
        Me.btnBrowseImg.TabIndex = 0
        Me.btnBrowseImg.Text = "Browse for Image..."
        Me.btnBrowseImg.UseVisualStyleBackColor = True
        '
        'AftPanel4
        '
        Me.AftPanel4.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel4.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel4.BorderColorShowDarkOnly = True
        Me.AftPanel4.BorderShowBottom = False
        Me.AftPanel4.BorderShowLeft = False
        Me.AftPanel4.BorderShowRight = False
        Me.AftPanel4.Caption = ""
        Me.AftPanel4.Controls.Add(Me.btnResetOC)
        Me.AftPanel4.Controls.Add(Me.Label8)
        Me.AftPanel4.Controls.Add(Me.txtMidText)
        Me.AftPanel4.Controls.Add(Me.cmdFont)
        Me.AftPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.AftPanel4.GradientAngle = 90.0!
        Me.AftPanel4.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel4.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel4.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel4.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel4.Location = New System.Drawing.Point(0, 79)
        Me.AftPanel4.Name = "AftPanel4"
        Me.AftPanel4.Padding = New System.Windows.Forms.Padding(4)
        Me.AftPanel4.Size = New System.Drawing.Size(844, 66)
        Me.AftPanel4.TabIndex = 1
        Me.AftPanel4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnResetOC
        '
        Me.btnResetOC.Location = New System.Drawing.Point(646, 7)
        Me.btnResetOC.Name = "btnResetOC"
        Me.btnResetOC.Size = New System.Drawing.Size(186, 20)
        Me.btnResetOC.TabIndex = 3
        Me.btnResetOC.Text = "Reset from Output Control"
        Me.btnResetOC.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(44, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Title Text"
        '
        'txtMidText
        '
        Me.txtMidText.Location = New System.Drawing.Point(101, 7)
        Me.txtMidText.Multiline = True
        Me.txtMidText.Name = "txtMidText"
        Me.txtMidText.Size = New System.Drawing.Size(539, 52)
        Me.txtMidText.TabIndex = 2
        '
        'cmdFont
        '
        Me.cmdFont.Location = New System.Drawing.Point(45, 36)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(50, 23)
        Me.cmdFont.TabIndex = 1
        Me.cmdFont.Text = "Font..."
        Me.cmdFont.UseVisualStyleBackColor = True
        '
        'AftPanel5
        '
        Me.AftPanel5.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel5.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel5.BorderShowBottom = False
        Me.AftPanel5.BorderShowLeft = False
        Me.AftPanel5.BorderShowRight = False
        Me.AftPanel5.BorderShowTop = False
        Me.AftPanel5.Caption = ""
        Me.AftPanel5.Controls.Add(Me.BTNCopyFrom)
        Me.AftPanel5.Controls.Add(Me.btnCopyTo)
        Me.AftPanel5.Controls.Add(Me.BTN_SaveControlFormat)
        Me.AftPanel5.Controls.Add(Me.BTN_LoadControlFormat)
        Me.AftPanel5.Controls.Add(Me.BTN_SetAsDefault)
        Me.AftPanel5.Controls.Add(Me.BTN_UserDefault)
        Me.AftPanel5.Controls.Add(Me.BTN_AppDefaults)
        Me.AftPanel5.Controls.Add(Me.Button3)
        Me.AftPanel5.Controls.Add(Me.Button2)
        Me.AftPanel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AftPanel5.GradientAngle = 90.0!
        Me.AftPanel5.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel5.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel5.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel5.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel5.Location = New System.Drawing.Point(0, 483)
        Me.AftPanel5.Name = "AftPanel5"
        Me.AftPanel5.Padding = New System.Windows.Forms.Padding(20)
        Me.AftPanel5.Size = New System.Drawing.Size(844, 78)
        Me.AftPanel5.TabIndex = 3
        Me.AftPanel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTNCopyFrom
        '
        Me.BTNCopyFrom.ContextMenuStrip = Me.cmCopyFrom
        Me.BTNCopyFrom.Image = Global.CodeBase.My.Resources.Resources.aft16_Table_Draw
        Me.BTNCopyFrom.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTNCopyFrom.Location = New System.Drawing.Point(12, 46)
        Me.BTNCopyFrom.Name = "BTNCopyFrom"
        Me.BTNCopyFrom.Size = New System.Drawing.Size(146, 23)
        Me.BTNCopyFrom.SplitMenu = Nothing
        Me.BTNCopyFrom.SplitMenuStrip = Me.cmCopyFrom
        Me.BTNCopyFrom.TabIndex = 190
        Me.BTNCopyFrom.Text = "          Copy Settings From"
        Me.BTNCopyFrom.UseVisualStyleBackColor = True
        '
        'cmCopyFrom
        '
        Me.cmCopyFrom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyFromWorkspace, Me.mnuCopyFromInput, Me.mnuCopyFromOutput, Me.mnuCopyFromVisualReport, Me.mnuCopyFromGraph})
        Me.cmCopyFrom.Name = "cmParam"
        Me.cmCopyFrom.Size = New System.Drawing.Size(144, 114)
        '
        'mnuCopyFromWorkspace
        '
        Me.mnuCopyFromWorkspace.Name = "mnuCopyFromWorkspace"
        Me.mnuCopyFromWorkspace.Size = New System.Drawing.Size(143, 22)
        Me.mnuCopyFromWorkspace.Text = "Workspace"
        '
        'mnuCopyFromInput
        '
        Me.mnuCopyFromInput.Name = "mnuCopyFromInput"
        Me.mnuCopyFromInput.Size = New System.Drawing.Size(143, 22)
        Me.mnuCopyFromInput.Text = "Model Data"
        '
        'mnuCopyFromOutput
        '
        Me.mnuCopyFromOutput.Name = "mnuCopyFromOutput"
        Me.mnuCopyFromOutput.Size = New System.Drawing.Size(143, 22)
        Me.mnuCopyFromOutput.Text = "Output"
        '
        'mnuCopyFromVisualReport
        '
        Me.mnuCopyFromVisualReport.Name = "mnuCopyFromVisualReport"
        Me.mnuCopyFromVisualReport.Size = New System.Drawing.Size(143, 22)
        Me.mnuCopyFromVisualReport.Text = "Visual Report"
        '
        'mnuCopyFromGraph
        '
        Me.mnuCopyFromGraph.Name = "mnuCopyFromGraph"
        Me.mnuCopyFromGraph.Size = New System.Drawing.Size(143, 22)
        Me.mnuCopyFromGraph.Text = "Graph"
        '
        'btnCopyTo
        '
        Me.btnCopyTo.ContextMenuStrip = Me.cmCopyTo
        Me.btnCopyTo.Image = Global.CodeBase.My.Resources.Resources.aft16_Table_Draw
        Me.btnCopyTo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyTo.Location = New System.Drawing.Point(12, 17)
        Me.btnCopyTo.Name = "btnCopyTo"
        Me.btnCopyTo.Size = New System.Drawing.Size(146, 23)
        Me.btnCopyTo.SplitMenu = Nothing
        Me.btnCopyTo.SplitMenuStrip = Me.cmCopyTo
        Me.btnCopyTo.TabIndex = 189
        Me.btnCopyTo.Text = "          Copy Settings To"
        Me.btnCopyTo.UseVisualStyleBackColor = True
        '
        'cmCopyTo
        '
        Me.cmCopyTo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyToAll, Me.ToolStripSeparator1, Me.mnuCopyToWorkspace, Me.mnuCopyToInput, Me.mnuCopyToOutput, Me.mnuCopyToVisual, Me.mnuCopyToGraph})
        Me.cmCopyTo.Name = "cmParam"
        Me.cmCopyTo.Size = New System.Drawing.Size(145, 142)
        '
        'mnuCopyToAll
        '
        Me.mnuCopyToAll.Name = "mnuCopyToAll"
        Me.mnuCopyToAll.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyToAll.Text = "All Main Tabs"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(141, 6)
        '
        'mnuCopyToWorkspace
        '
        Me.mnuCopyToWorkspace.Name = "mnuCopyToWorkspace"
        Me.mnuCopyToWorkspace.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyToWorkspace.Text = "Workspace"
        '
        'mnuCopyToInput
        '
        Me.mnuCopyToInput.Name = "mnuCopyToInput"
        Me.mnuCopyToInput.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyToInput.Text = "Model Data"
        '
        'mnuCopyToOutput
        '
        Me.mnuCopyToOutput.Name = "mnuCopyToOutput"
        Me.mnuCopyToOutput.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyToOutput.Text = "Output"
        '
        'mnuCopyToVisual
        '
        Me.mnuCopyToVisual.Name = "mnuCopyToVisual"
        Me.mnuCopyToVisual.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyToVisual.Text = "Visual Report"
        '
        'mnuCopyToGraph
        '
        Me.mnuCopyToGraph.Name = "mnuCopyToGraph"
        Me.mnuCopyToGraph.Size = New System.Drawing.Size(144, 22)
        Me.mnuCopyToGraph.Text = "Graph"
        '
        'BTN_SaveControlFormat
        '
        Me.BTN_SaveControlFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SaveControlFormat.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SaveControlFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SaveControlFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SaveControlFormat.Location = New System.Drawing.Point(308, 46)
        Me.BTN_SaveControlFormat.Name = "BTN_SaveControlFormat"
        Me.BTN_SaveControlFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SaveControlFormat.Size = New System.Drawing.Size(155, 22)
        Me.BTN_SaveControlFormat.TabIndex = 3
        Me.BTN_SaveControlFormat.Text = "&Save Page Configuration..."
        Me.BTN_SaveControlFormat.UseVisualStyleBackColor = False
        '
        'BTN_LoadControlFormat
        '
        Me.BTN_LoadControlFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_LoadControlFormat.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LoadControlFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LoadControlFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LoadControlFormat.Location = New System.Drawing.Point(308, 17)
        Me.BTN_LoadControlFormat.Name = "BTN_LoadControlFormat"
        Me.BTN_LoadControlFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LoadControlFormat.Size = New System.Drawing.Size(155, 22)
        Me.BTN_LoadControlFormat.TabIndex = 2
        Me.BTN_LoadControlFormat.Text = "&Load Page Configuration..."
        Me.BTN_LoadControlFormat.UseVisualStyleBackColor = False
        '
        'BTN_SetAsDefault
        '
        Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(469, 46)
        Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
        Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetAsDefault.Size = New System.Drawing.Size(110, 22)
        Me.BTN_SetAsDefault.TabIndex = 5
        Me.BTN_SetAsDefault.Text = "&Set as Default"
        Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Location = New System.Drawing.Point(469, 17)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 22)
        Me.BTN_UserDefault.TabIndex = 4
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'BTN_AppDefaults
        '
        Me.BTN_AppDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AppDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AppDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AppDefaults.Location = New System.Drawing.Point(585, 17)
        Me.BTN_AppDefaults.Name = "BTN_AppDefaults"
        Me.BTN_AppDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AppDefaults.Size = New System.Drawing.Size(133, 22)
        Me.BTN_AppDefaults.TabIndex = 6
        Me.BTN_AppDefaults.Text = "Arrow &Defaults"
        Me.BTN_AppDefaults.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = Global.CodeBase.My.Resources.Resources.aft16_db_cancel_2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(746, 46)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 27)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "      Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = Global.CodeBase.My.Resources.Resources.aft16_check
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(746, 15)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 27)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'AftPanel2
        '
        Me.AftPanel2.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel2.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel2.BorderShowBottom = False
        Me.AftPanel2.BorderShowLeft = False
        Me.AftPanel2.BorderShowRight = False
        Me.AftPanel2.BorderShowTop = False
        Me.AftPanel2.Caption = ""
        Me.AftPanel2.Controls.Add(Me.btnRemoveImage)
        Me.AftPanel2.Controls.Add(Me.chkStretch)
        Me.AftPanel2.Controls.Add(Me.lblBoxHeight)
        Me.AftPanel2.Controls.Add(Me.btnBrowse)
        Me.AftPanel2.Controls.Add(Me.cmbBoxPos)
        Me.AftPanel2.Controls.Add(Me.Label2)
        Me.AftPanel2.Controls.Add(Me.Label7)
        Me.AftPanel2.Controls.Add(Me.lblBH)
        Me.AftPanel2.Controls.Add(Me.txtImage)
        Me.AftPanel2.Controls.Add(Me.Label6)
        Me.AftPanel2.Controls.Add(Me.lblLineWidth)
        Me.AftPanel2.Controls.Add(Me.tbBoxHeight)
        Me.AftPanel2.Controls.Add(Me.tbLineWidth)
        Me.AftPanel2.Controls.Add(Me.cmdColor)
        Me.AftPanel2.Controls.Add(Me.Label5)
        Me.AftPanel2.Controls.Add(Me.cmbLineCount)
        Me.AftPanel2.Controls.Add(Me.cmbDashStyle)
        Me.AftPanel2.Controls.Add(Me.Label4)
        Me.AftPanel2.Controls.Add(Me.Label3)
        Me.AftPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.AftPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AftPanel2.GradientAngle = 90.0!
        Me.AftPanel2.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel2.Location = New System.Drawing.Point(0, 0)
        Me.AftPanel2.Name = "AftPanel2"
        Me.AftPanel2.Padding = New System.Windows.Forms.Padding(10)
        Me.AftPanel2.Size = New System.Drawing.Size(844, 79)
        Me.AftPanel2.TabIndex = 0
        Me.AftPanel2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnRemoveImage
        '
        Me.btnRemoveImage.Location = New System.Drawing.Point(774, 45)
        Me.btnRemoveImage.Name = "btnRemoveImage"
        Me.btnRemoveImage.Size = New System.Drawing.Size(58, 20)
        Me.btnRemoveImage.TabIndex = 18
        Me.btnRemoveImage.Text = "Remove"
        Me.btnRemoveImage.UseVisualStyleBackColor = True
        '
        'chkStretch
        '
        Me.chkStretch.AutoSize = True
        Me.chkStretch.Location = New System.Drawing.Point(718, 47)
        Me.chkStretch.Name = "chkStretch"
        Me.chkStretch.Size = New System.Drawing.Size(60, 17)
        Me.chkStretch.TabIndex = 17
        Me.chkStretch.Text = "Stretch"
        Me.chkStretch.UseVisualStyleBackColor = True
        '
        'lblBoxHeight
        '
        Me.lblBoxHeight.AutoSize = True
        Me.lblBoxHeight.Location = New System.Drawing.Point(754, 18)
        Me.lblBoxHeight.Name = "lblBoxHeight"
        Me.lblBoxHeight.Size = New System.Drawing.Size(25, 13)
        Me.lblBoxHeight.TabIndex = 13
        Me.lblBoxHeight.Text = "100"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(646, 45)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(66, 20)
        Me.btnBrowse.TabIndex = 16
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'cmbBoxPos
        '
        Me.cmbBoxPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBoxPos.FormattingEnabled = True
        Me.cmbBoxPos.Location = New System.Drawing.Point(101, 15)
        Me.cmbBoxPos.Name = "cmbBoxPos"
        Me.cmbBoxPos.Size = New System.Drawing.Size(62, 21)
        Me.cmbBoxPos.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Box Location"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(352, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Image"
        '
        'lblBH
        '
        Me.lblBH.AutoSize = True
        Me.lblBH.Location = New System.Drawing.Point(556, 18)
        Me.lblBH.Name = "lblBH"
        Me.lblBH.Size = New System.Drawing.Size(59, 13)
        Me.lblBH.TabIndex = 11
        Me.lblBH.Text = "Box Height"
        '
        'txtImage
        '
        Me.txtImage.Location = New System.Drawing.Point(394, 46)
        Me.txtImage.Name = "txtImage"
        Me.txtImage.ReadOnly = True
        Me.txtImage.Size = New System.Drawing.Size(246, 20)
        Me.txtImage.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(352, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Line Width"
        '
        'lblLineWidth
        '
        Me.lblLineWidth.AutoSize = True
        Me.lblLineWidth.Location = New System.Drawing.Point(537, 18)
        Me.lblLineWidth.Name = "lblLineWidth"
        Me.lblLineWidth.Size = New System.Drawing.Size(13, 13)
        Me.lblLineWidth.TabIndex = 10
        Me.lblLineWidth.Text = "1"
        '
        'tbBoxHeight
        '
        Me.tbBoxHeight.LargeChange = 10
        Me.tbBoxHeight.Location = New System.Drawing.Point(621, 6)
        Me.tbBoxHeight.Maximum = 300
        Me.tbBoxHeight.Minimum = 50
        Me.tbBoxHeight.Name = "tbBoxHeight"
        Me.tbBoxHeight.Size = New System.Drawing.Size(136, 45)
        Me.tbBoxHeight.SmallChange = 10
        Me.tbBoxHeight.TabIndex = 12
        Me.tbBoxHeight.TickFrequency = 10
        Me.tbBoxHeight.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbBoxHeight.Value = 100
        '
        'tbLineWidth
        '
        Me.tbLineWidth.LargeChange = 1
        Me.tbLineWidth.Location = New System.Drawing.Point(416, 6)
        Me.tbLineWidth.Maximum = 20
        Me.tbLineWidth.Minimum = 1
        Me.tbLineWidth.Name = "tbLineWidth"
        Me.tbLineWidth.Size = New System.Drawing.Size(134, 45)
        Me.tbLineWidth.TabIndex = 9
        Me.tbLineWidth.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbLineWidth.Value = 1
        '
        'cmdColor
        '
        Me.cmdColor.BackColor = System.Drawing.Color.Black
        Me.cmdColor.FlatAppearance.BorderSize = 0
        Me.cmdColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdColor.Location = New System.Drawing.Point(101, 47)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(62, 18)
        Me.cmdColor.TabIndex = 3
        Me.cmdColor.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(64, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Color"
        '
        'cmbLineCount
        '
        Me.cmbLineCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineCount.FormattingEnabled = True
        Me.cmbLineCount.Location = New System.Drawing.Point(242, 15)
        Me.cmbLineCount.Name = "cmbLineCount"
        Me.cmbLineCount.Size = New System.Drawing.Size(94, 21)
        Me.cmbLineCount.TabIndex = 5
        '
        'cmbDashStyle
        '
        Me.cmbDashStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDashStyle.FormattingEnabled = True
        Me.cmbDashStyle.Location = New System.Drawing.Point(242, 45)
        Me.cmbDashStyle.Name = "cmbDashStyle"
        Me.cmbDashStyle.Size = New System.Drawing.Size(94, 21)
        Me.cmbDashStyle.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(206, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Style"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(178, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Line Count"
        '
        'PrintPageConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(844, 561)
        Me.ControlBox = False
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.AftPanel4)
        Me.Controls.Add(Me.AftPanel5)
        Me.Controls.Add(Me.AftPanel2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimumSize = New System.Drawing.Size(800, 550)
        Me.Name = "PrintPageConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Page Options"
        Me.BottomPanel.ResumeLayout(False)
        Me.AftPanel4.ResumeLayout(False)
        Me.AftPanel4.PerformLayout()
        Me.AftPanel5.ResumeLayout(False)
        Me.cmCopyFrom.ResumeLayout(False)
        Me.cmCopyTo.ResumeLayout(False)
        Me.AftPanel2.ResumeLayout(False)
        Me.AftPanel2.PerformLayout()
        CType(Me.tbBoxHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AftPanel2 As CodeBase.AFTPanel
    Friend WithEvents cmdColor As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbLineCount As CodeBase.RENVEVIAComboBox
    Friend WithEvents cmbDashStyle As CodeBase.RENVEVIAComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents AftPanel5 As CodeBase.AFTPanel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblLineWidth As System.Windows.Forms.Label
    Friend WithEvents tbLineWidth As System.Windows.Forms.TrackBar
    Friend WithEvents cmbBoxPos As CodeBase.RENVEVIAComboBox
    Friend WithEvents cmdFont As System.Windows.Forms.Button
    Friend WithEvents lblBH As System.Windows.Forms.Label
    Friend WithEvents lblBoxHeight As System.Windows.Forms.Label
    Friend WithEvents tbBoxHeight As System.Windows.Forms.TrackBar
    Friend WithEvents AftPanel4 As CodeBase.AFTPanel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtImage As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMidText As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents chkStretch As System.Windows.Forms.CheckBox
    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents BTN_AppDefaults As System.Windows.Forms.Button
    Public WithEvents BTN_SaveControlFormat As System.Windows.Forms.Button
    Public WithEvents BTN_LoadControlFormat As System.Windows.Forms.Button
    Friend WithEvents cmCopyTo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopyToAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToWorkspace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToInput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToVisual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyToGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmCopyFrom As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopyFromWorkspace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFromInput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFromOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFromVisualReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFromGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnBrowseImg As System.Windows.Forms.Button
    Friend WithEvents btnRemoveImage As System.Windows.Forms.Button
    Friend WithEvents btnResetOC As System.Windows.Forms.Button
    Friend WithEvents BTNCopyFrom As CodeBase.AFTButtonSplit
    Friend WithEvents btnCopyTo As CodeBase.AFTButtonSplit
End Class
