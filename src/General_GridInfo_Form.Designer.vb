<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class General_GridInfo_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(General_GridInfo_Form))
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.GRD_Info = New RENVEVIAGrid()
        Me.PNL_AllNoneInvert = New AFTPanel()
        Me.BTN_EditInfoGrid = New AFTButtonSplit()
        Me.LBL_Info = New System.Windows.Forms.Label()
        Me.BTN_InvertSelection = New System.Windows.Forms.Button()
        Me.BTN_SelectNone = New System.Windows.Forms.Button()
        Me.BTN_SelectAll = New System.Windows.Forms.Button()
        Me.PNL_InfoText = New AFTPanel()
        Me.LBL_Question = New System.Windows.Forms.Label()
        Me.IMG_Question = New System.Windows.Forms.PictureBox()
        Me.PNL_ControlButtons = New AFTPanel()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.mEditGrid.SuspendLayout()
        CType(Me.GRD_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_AllNoneInvert.SuspendLayout()
        Me.PNL_InfoText.SuspendLayout()
        CType(Me.IMG_Question, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ControlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mImport, Me.ExportToFileToolStripMenuItem, Me.ToolStripSeparator1, Me.mCopy})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(172, 76)
        '
        'mImport
        '
        Me.mImport.Name = "mImport"
        Me.mImport.Size = New System.Drawing.Size(171, 22)
        Me.mImport.Text = "Import From File..."
        '
        'ExportToFileToolStripMenuItem
        '
        Me.ExportToFileToolStripMenuItem.Name = "ExportToFileToolStripMenuItem"
        Me.ExportToFileToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ExportToFileToolStripMenuItem.Text = "Export to File..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(168, 6)
        '
        'mCopy
        '
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(171, 22)
        Me.mCopy.Text = "C&opy to Clipboard"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(206, 11)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(89, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "    Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'GRD_Info
        '
        Me.GRD_Info.Cols = 6
        Me.GRD_Info.ColumnInfo = "6,1,0,0,0,95,Columns:"
        Me.GRD_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_Info.GridCollapsed = True
        Me.GRD_Info.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Info.Location = New System.Drawing.Point(15, 60)
        Me.GRD_Info.MouseDownCol = 0
        Me.GRD_Info.MouseDownRow = 0
        Me.GRD_Info.Name = "GRD_Info"
        Me.GRD_Info.NodeClosedPicture = Nothing
        Me.GRD_Info.NodeOpenPicture = Nothing
        Me.GRD_Info.OutlineCol = -1
        Me.GRD_Info.Size = New System.Drawing.Size(486, 381)
        Me.GRD_Info.TabIndex = 0
        Me.GRD_Info.TreeColor = System.Drawing.Color.DarkGray
        '
        'PNL_AllNoneInvert
        '
        Me.PNL_AllNoneInvert.BorderColorDark = System.Drawing.Color.Empty
        Me.PNL_AllNoneInvert.BorderColorLight = System.Drawing.SystemColors.Window
        Me.PNL_AllNoneInvert.BorderShowBottom = False
        Me.PNL_AllNoneInvert.BorderShowLeft = False
        Me.PNL_AllNoneInvert.BorderShowRight = False
        Me.PNL_AllNoneInvert.BorderShowTop = False
        Me.PNL_AllNoneInvert.Caption = ""
        Me.PNL_AllNoneInvert.Controls.Add(Me.BTN_EditInfoGrid)
        Me.PNL_AllNoneInvert.Controls.Add(Me.LBL_Info)
        Me.PNL_AllNoneInvert.Controls.Add(Me.BTN_InvertSelection)
        Me.PNL_AllNoneInvert.Controls.Add(Me.BTN_SelectNone)
        Me.PNL_AllNoneInvert.Controls.Add(Me.BTN_SelectAll)
        Me.PNL_AllNoneInvert.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_AllNoneInvert.GradientAngle = 90.0!
        Me.PNL_AllNoneInvert.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_AllNoneInvert.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_AllNoneInvert.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_AllNoneInvert.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_AllNoneInvert.Location = New System.Drawing.Point(15, 441)
        Me.PNL_AllNoneInvert.Name = "PNL_AllNoneInvert"
        Me.PNL_AllNoneInvert.Size = New System.Drawing.Size(486, 33)
        Me.PNL_AllNoneInvert.TabIndex = 3
        Me.PNL_AllNoneInvert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_EditInfoGrid
        '
        Me.BTN_EditInfoGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_EditInfoGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditInfoGrid.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_EditInfoGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditInfoGrid.Location = New System.Drawing.Point(392, 6)
        Me.BTN_EditInfoGrid.Name = "BTN_EditInfoGrid"
        Me.BTN_EditInfoGrid.Size = New System.Drawing.Size(94, 23)
        Me.BTN_EditInfoGrid.SplitMenu = Nothing
        Me.BTN_EditInfoGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditInfoGrid.TabIndex = 303
        Me.BTN_EditInfoGrid.Text = "        Edit Table"
        Me.BTN_EditInfoGrid.UseVisualStyleBackColor = True
        '
        'LBL_Info
        '
        Me.LBL_Info.AutoSize = True
        Me.LBL_Info.ForeColor = System.Drawing.Color.Blue
        Me.LBL_Info.Location = New System.Drawing.Point(143, 12)
        Me.LBL_Info.Name = "LBL_Info"
        Me.LBL_Info.Size = New System.Drawing.Size(24, 13)
        Me.LBL_Info.TabIndex = 4
        Me.LBL_Info.Text = "info"
        '
        'BTN_InvertSelection
        '
        Me.BTN_InvertSelection.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_InvertSelection.Location = New System.Drawing.Point(45, 7)
        Me.BTN_InvertSelection.Name = "BTN_InvertSelection"
        Me.BTN_InvertSelection.Size = New System.Drawing.Size(44, 22)
        Me.BTN_InvertSelection.TabIndex = 3
        Me.BTN_InvertSelection.Text = "Invert"
        Me.BTN_InvertSelection.UseVisualStyleBackColor = False
        '
        'BTN_SelectNone
        '
        Me.BTN_SelectNone.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_SelectNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SelectNone.Location = New System.Drawing.Point(89, 7)
        Me.BTN_SelectNone.Name = "BTN_SelectNone"
        Me.BTN_SelectNone.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectNone.TabIndex = 2
        Me.BTN_SelectNone.Text = "None"
        Me.BTN_SelectNone.UseVisualStyleBackColor = False
        '
        'BTN_SelectAll
        '
        Me.BTN_SelectAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_SelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SelectAll.Location = New System.Drawing.Point(1, 7)
        Me.BTN_SelectAll.Name = "BTN_SelectAll"
        Me.BTN_SelectAll.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectAll.TabIndex = 0
        Me.BTN_SelectAll.Text = "All"
        Me.BTN_SelectAll.UseVisualStyleBackColor = False
        '
        'PNL_InfoText
        '
        Me.PNL_InfoText.BorderColorDark = System.Drawing.Color.Empty
        Me.PNL_InfoText.BorderColorLight = System.Drawing.SystemColors.Window
        Me.PNL_InfoText.BorderShowBottom = False
        Me.PNL_InfoText.BorderShowLeft = False
        Me.PNL_InfoText.BorderShowRight = False
        Me.PNL_InfoText.BorderShowTop = False
        Me.PNL_InfoText.Caption = ""
        Me.PNL_InfoText.Controls.Add(Me.LBL_Question)
        Me.PNL_InfoText.Controls.Add(Me.IMG_Question)
        Me.PNL_InfoText.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_InfoText.GradientAngle = 90.0!
        Me.PNL_InfoText.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_InfoText.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_InfoText.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_InfoText.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_InfoText.Location = New System.Drawing.Point(15, 0)
        Me.PNL_InfoText.Name = "PNL_InfoText"
        Me.PNL_InfoText.Size = New System.Drawing.Size(486, 60)
        Me.PNL_InfoText.TabIndex = 1
        Me.PNL_InfoText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Question
        '
        Me.LBL_Question.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_Question.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Question.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Question.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Question.Location = New System.Drawing.Point(50, 12)
        Me.LBL_Question.Name = "LBL_Question"
        Me.LBL_Question.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Question.Size = New System.Drawing.Size(424, 40)
        Me.LBL_Question.TabIndex = 15
        Me.LBL_Question.Text = "Question"
        '
        'IMG_Question
        '
        Me.IMG_Question.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Question.Image = CType(resources.GetObject("IMG_Question.Image"), System.Drawing.Image)
        Me.IMG_Question.Location = New System.Drawing.Point(12, 12)
        Me.IMG_Question.Name = "IMG_Question"
        Me.IMG_Question.Size = New System.Drawing.Size(32, 30)
        Me.IMG_Question.TabIndex = 14
        Me.IMG_Question.TabStop = False
        '
        'PNL_ControlButtons
        '
        Me.PNL_ControlButtons.BorderColorDark = System.Drawing.Color.Empty
        Me.PNL_ControlButtons.BorderColorLight = System.Drawing.SystemColors.Window
        Me.PNL_ControlButtons.BorderShowBottom = False
        Me.PNL_ControlButtons.BorderShowLeft = False
        Me.PNL_ControlButtons.BorderShowRight = False
        Me.PNL_ControlButtons.BorderShowTop = False
        Me.PNL_ControlButtons.Caption = ""
        Me.PNL_ControlButtons.Controls.Add(Me.BTN_Help)
        Me.PNL_ControlButtons.Controls.Add(Me.BTN_Cancel)
        Me.PNL_ControlButtons.Controls.Add(Me.BTN_OK)
        Me.PNL_ControlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_ControlButtons.GradientAngle = 90.0!
        Me.PNL_ControlButtons.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_ControlButtons.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_ControlButtons.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_ControlButtons.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_ControlButtons.Location = New System.Drawing.Point(15, 474)
        Me.PNL_ControlButtons.Name = "PNL_ControlButtons"
        Me.PNL_ControlButtons.Size = New System.Drawing.Size(486, 47)
        Me.PNL_ControlButtons.TabIndex = 2
        Me.PNL_ControlButtons.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(303, 11)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(89, 27)
        Me.BTN_Help.TabIndex = 2
        Me.BTN_Help.Text = "    Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(110, 11)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.Text = "   OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'GridInfoForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(516, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.GRD_Info)
        Me.Controls.Add(Me.PNL_AllNoneInvert)
        Me.Controls.Add(Me.PNL_InfoText)
        Me.Controls.Add(Me.PNL_ControlButtons)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GridInfoForm"
        Me.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grid Info Form"
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.GRD_Info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_AllNoneInvert.ResumeLayout(False)
        Me.PNL_AllNoneInvert.PerformLayout()
        Me.PNL_InfoText.ResumeLayout(False)
        CType(Me.IMG_Question, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ControlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PNL_InfoText As AFTPanel
    Friend WithEvents PNL_ControlButtons As AFTPanel
    Friend WithEvents BTN_OK As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents IMG_Question As System.Windows.Forms.PictureBox
    Public WithEvents LBL_Question As System.Windows.Forms.Label
    Friend WithEvents GRD_Info As RENVEVIAGrid
    Friend WithEvents PNL_AllNoneInvert As AFTPanel
    Friend WithEvents BTN_SelectNone As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectAll As System.Windows.Forms.Button
    Friend WithEvents BTN_InvertSelection As System.Windows.Forms.Button
    Friend WithEvents LBL_Info As System.Windows.Forms.Label
    Friend WithEvents BTN_EditInfoGrid As AFTButtonSplit
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mImport As ToolStripMenuItem
    Friend WithEvents ExportToFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mCopy As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
End Class
