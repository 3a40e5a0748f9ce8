<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class TeeArrangementInvalid_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TeeArrangementInvalid_Form))
        Me.BTN_Copy = New System.Windows.Forms.Button
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.GRD_TeeArrangementInvalid = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_Message = New System.Windows.Forms.Label
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.PNL_YesNoOkCancel = New CodeBase.AFTPanel
        Me.LBL_Question = New System.Windows.Forms.Label
        Me.IMG_Msgbox = New System.Windows.Forms.PictureBox
        Me.BTN_OK = New System.Windows.Forms.Button
        CType(Me.GRD_TeeArrangementInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_YesNoOkCancel.SuspendLayout()
        CType(Me.IMG_Msgbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_Copy
        '
        Me.BTN_Copy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Copy.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.BTN_Copy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Copy.Location = New System.Drawing.Point(298, 307)
        Me.BTN_Copy.Name = "BTN_Copy"
        Me.BTN_Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Copy.Size = New System.Drawing.Size(77, 27)
        Me.BTN_Copy.TabIndex = 3
        Me.BTN_Copy.Text = "   Copy"
        Me.BTN_Copy.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(381, 307)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(77, 27)
        Me.BTN_Help.TabIndex = 4
        Me.BTN_Help.Text = "  &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'GRD_TeeArrangementInvalid
        '
        Me.GRD_TeeArrangementInvalid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRD_TeeArrangementInvalid.ColumnInfo = resources.GetString("GRD_TeeArrangementInvalid.ColumnInfo")
        Me.GRD_TeeArrangementInvalid.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.SortShow
        Me.GRD_TeeArrangementInvalid.ExtendLastCol = True
        Me.GRD_TeeArrangementInvalid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_TeeArrangementInvalid.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_TeeArrangementInvalid.Location = New System.Drawing.Point(12, 136)
        Me.GRD_TeeArrangementInvalid.Name = "GRD_TeeArrangementInvalid"
        Me.GRD_TeeArrangementInvalid.NodeClosedPicture = Nothing
        Me.GRD_TeeArrangementInvalid.NodeOpenPicture = Nothing
        Me.GRD_TeeArrangementInvalid.OutlineCol = -1
        Me.GRD_TeeArrangementInvalid.Size = New System.Drawing.Size(446, 165)
        Me.GRD_TeeArrangementInvalid.TabIndex = 10
        Me.GRD_TeeArrangementInvalid.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_Message
        '
        Me.LBL_Message.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Message.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Message.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Message.Location = New System.Drawing.Point(9, 16)
        Me.LBL_Message.Name = "LBL_Message"
        Me.LBL_Message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Message.Size = New System.Drawing.Size(449, 112)
        Me.LBL_Message.TabIndex = 6
        Me.LBL_Message.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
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
        Me.BTN_Cancel.Location = New System.Drawing.Point(230, 58)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(93, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'PNL_YesNoOkCancel
        '
        Me.PNL_YesNoOkCancel.BorderColorDark = System.Drawing.Color.Empty
        Me.PNL_YesNoOkCancel.BorderColorLight = System.Drawing.SystemColors.Window
        Me.PNL_YesNoOkCancel.BorderShowBottom = False
        Me.PNL_YesNoOkCancel.BorderShowLeft = False
        Me.PNL_YesNoOkCancel.BorderShowRight = False
        Me.PNL_YesNoOkCancel.Caption = ""
        Me.PNL_YesNoOkCancel.Controls.Add(Me.BTN_Cancel)
        Me.PNL_YesNoOkCancel.Controls.Add(Me.LBL_Question)
        Me.PNL_YesNoOkCancel.Controls.Add(Me.IMG_Msgbox)
        Me.PNL_YesNoOkCancel.Controls.Add(Me.BTN_OK)
        Me.PNL_YesNoOkCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_YesNoOkCancel.GradientAngle = 90.0!
        Me.PNL_YesNoOkCancel.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.PNL_YesNoOkCancel.Location = New System.Drawing.Point(0, 340)
        Me.PNL_YesNoOkCancel.Name = "PNL_YesNoOkCancel"
        Me.PNL_YesNoOkCancel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.PNL_YesNoOkCancel.Size = New System.Drawing.Size(470, 97)
        Me.PNL_YesNoOkCancel.TabIndex = 12
        Me.PNL_YesNoOkCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Question
        '
        Me.LBL_Question.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Question.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Question.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Question.Location = New System.Drawing.Point(53, 14)
        Me.LBL_Question.Name = "LBL_Question"
        Me.LBL_Question.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Question.Size = New System.Drawing.Size(386, 26)
        Me.LBL_Question.TabIndex = 15
        Me.LBL_Question.Text = "Question"
        '
        'IMG_Msgbox
        '
        Me.IMG_Msgbox.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Msgbox.Image = CType(resources.GetObject("IMG_Msgbox.Image"), System.Drawing.Image)
        Me.IMG_Msgbox.Location = New System.Drawing.Point(15, 12)
        Me.IMG_Msgbox.Name = "IMG_Msgbox"
        Me.IMG_Msgbox.Size = New System.Drawing.Size(32, 30)
        Me.IMG_Msgbox.TabIndex = 14
        Me.IMG_Msgbox.TabStop = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(131, 58)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(93, 27)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'TeeArrangementInvalid_Form
        '
        Me.AcceptButton = Me.BTN_Cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 437)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_Copy)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.GRD_TeeArrangementInvalid)
        Me.Controls.Add(Me.LBL_Message)
        Me.Controls.Add(Me.PNL_YesNoOkCancel)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(586, 664)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(486, 464)
        Me.Name = "TeeArrangementInvalid_Form"
        Me.Text = "Unexpected Detailed Tee/Wye Arrangement Detected"
        CType(Me.GRD_TeeArrangementInvalid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_YesNoOkCancel.ResumeLayout(False)
        CType(Me.IMG_Msgbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents BTN_Copy As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents GRD_TeeArrangementInvalid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_Message As System.Windows.Forms.Label
    Friend WithEvents PNL_YesNoOkCancel As CodeBase.AFTPanel
    Public WithEvents IMG_Msgbox As System.Windows.Forms.PictureBox
    Public WithEvents LBL_Question As System.Windows.Forms.Label
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
End Class
