<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsWkspJunctions_UC
    Inherits System.Windows.Forms.UserControl

    'OptionsWkspJunctions_UC overrides dispose to clean up the component list.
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.IMG_IconSize = New System.Windows.Forms.PictureBox
        Me.OPT_JctLabLoc_Left = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_BottomLeft = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_Bottom = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_BottomRight = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_Right = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_TopLeft = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_Top = New System.Windows.Forms.RadioButton
        Me.OPT_JctLabLoc_TopRight = New System.Windows.Forms.RadioButton
        Me.IMG_JctLab = New System.Windows.Forms.PictureBox
        Me.FRM_SpecialCondGraphics = New System.Windows.Forms.GroupBox
        Me.CHK_ClosedJctOutline = New System.Windows.Forms.CheckBox
        Me.FRM_JunctionDrag = New System.Windows.Forms.GroupBox
        Me.OPT_JunctionDrag_LeavePipes = New System.Windows.Forms.RadioButton
        Me.OPT_JunctionDrag_MovePipes = New System.Windows.Forms.RadioButton
        Me.FRM_SizeAndLabelLocation = New System.Windows.Forms.GroupBox
        Me.LBL_Location = New System.Windows.Forms.Label
        Me.LBL_Size = New System.Windows.Forms.Label
        Me.CMB_IconSize = New CodeBase.RENVEVIAComboBox
        Me.FRM_IconStyle = New System.Windows.Forms.GroupBox
        Me.OPT_TransparentIcons = New System.Windows.Forms.RadioButton
        Me.OPT_ClassicIcons = New System.Windows.Forms.RadioButton
        CType(Me.IMG_IconSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_JctLab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_SpecialCondGraphics.SuspendLayout()
        Me.FRM_JunctionDrag.SuspendLayout()
        Me.FRM_SizeAndLabelLocation.SuspendLayout()
        Me.FRM_IconStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'IMG_IconSize
        '
        Me.IMG_IconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_IconSize.Location = New System.Drawing.Point(117, 48)
        Me.IMG_IconSize.Name = "IMG_IconSize"
        Me.IMG_IconSize.Size = New System.Drawing.Size(32, 32)
        Me.IMG_IconSize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IMG_IconSize.TabIndex = 40
        Me.IMG_IconSize.TabStop = False
        '
        'OPT_JctLabLoc_Left
        '
        Me.OPT_JctLabLoc_Left.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_Left.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Left.Location = New System.Drawing.Point(260, 51)
        Me.OPT_JctLabLoc_Left.Name = "OPT_JctLabLoc_Left"
        Me.OPT_JctLabLoc_Left.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Left.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_Left.TabIndex = 3
        Me.OPT_JctLabLoc_Left.TabStop = True
        Me.OPT_JctLabLoc_Left.Tag = "6"
        Me.OPT_JctLabLoc_Left.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_BottomLeft
        '
        Me.OPT_JctLabLoc_BottomLeft.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_BottomLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_BottomLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_BottomLeft.Location = New System.Drawing.Point(269, 81)
        Me.OPT_JctLabLoc_BottomLeft.Name = "OPT_JctLabLoc_BottomLeft"
        Me.OPT_JctLabLoc_BottomLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_BottomLeft.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_BottomLeft.TabIndex = 10
        Me.OPT_JctLabLoc_BottomLeft.TabStop = True
        Me.OPT_JctLabLoc_BottomLeft.Tag = "5"
        Me.OPT_JctLabLoc_BottomLeft.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_Bottom
        '
        Me.OPT_JctLabLoc_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_Bottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Bottom.Location = New System.Drawing.Point(290, 81)
        Me.OPT_JctLabLoc_Bottom.Name = "OPT_JctLabLoc_Bottom"
        Me.OPT_JctLabLoc_Bottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Bottom.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_Bottom.TabIndex = 9
        Me.OPT_JctLabLoc_Bottom.TabStop = True
        Me.OPT_JctLabLoc_Bottom.Tag = "4"
        Me.OPT_JctLabLoc_Bottom.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_BottomRight
        '
        Me.OPT_JctLabLoc_BottomRight.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_BottomRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_BottomRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_BottomRight.Location = New System.Drawing.Point(311, 81)
        Me.OPT_JctLabLoc_BottomRight.Name = "OPT_JctLabLoc_BottomRight"
        Me.OPT_JctLabLoc_BottomRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_BottomRight.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_BottomRight.TabIndex = 8
        Me.OPT_JctLabLoc_BottomRight.TabStop = True
        Me.OPT_JctLabLoc_BottomRight.Tag = "3"
        Me.OPT_JctLabLoc_BottomRight.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_Right
        '
        Me.OPT_JctLabLoc_Right.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_Right.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Right.Location = New System.Drawing.Point(317, 51)
        Me.OPT_JctLabLoc_Right.Name = "OPT_JctLabLoc_Right"
        Me.OPT_JctLabLoc_Right.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Right.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_Right.TabIndex = 7
        Me.OPT_JctLabLoc_Right.TabStop = True
        Me.OPT_JctLabLoc_Right.Tag = "2"
        Me.OPT_JctLabLoc_Right.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_TopLeft
        '
        Me.OPT_JctLabLoc_TopLeft.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_TopLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_TopLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_TopLeft.Location = New System.Drawing.Point(269, 23)
        Me.OPT_JctLabLoc_TopLeft.Name = "OPT_JctLabLoc_TopLeft"
        Me.OPT_JctLabLoc_TopLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_TopLeft.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_TopLeft.TabIndex = 4
        Me.OPT_JctLabLoc_TopLeft.TabStop = True
        Me.OPT_JctLabLoc_TopLeft.Tag = "7"
        Me.OPT_JctLabLoc_TopLeft.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_Top
        '
        Me.OPT_JctLabLoc_Top.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_Top.Checked = True
        Me.OPT_JctLabLoc_Top.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Top.Location = New System.Drawing.Point(290, 23)
        Me.OPT_JctLabLoc_Top.Name = "OPT_JctLabLoc_Top"
        Me.OPT_JctLabLoc_Top.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Top.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_Top.TabIndex = 5
        Me.OPT_JctLabLoc_Top.TabStop = True
        Me.OPT_JctLabLoc_Top.Tag = "0"
        Me.OPT_JctLabLoc_Top.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_TopRight
        '
        Me.OPT_JctLabLoc_TopRight.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JctLabLoc_TopRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_TopRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_TopRight.Location = New System.Drawing.Point(311, 23)
        Me.OPT_JctLabLoc_TopRight.Name = "OPT_JctLabLoc_TopRight"
        Me.OPT_JctLabLoc_TopRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_TopRight.Size = New System.Drawing.Size(17, 20)
        Me.OPT_JctLabLoc_TopRight.TabIndex = 6
        Me.OPT_JctLabLoc_TopRight.TabStop = True
        Me.OPT_JctLabLoc_TopRight.Tag = "1"
        Me.OPT_JctLabLoc_TopRight.UseVisualStyleBackColor = False
        '
        'IMG_JctLab
        '
        Me.IMG_JctLab.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_JctLab.Location = New System.Drawing.Point(280, 45)
        Me.IMG_JctLab.Name = "IMG_JctLab"
        Me.IMG_JctLab.Size = New System.Drawing.Size(32, 32)
        Me.IMG_JctLab.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IMG_JctLab.TabIndex = 87
        Me.IMG_JctLab.TabStop = False
        '
        'FRM_SpecialCondGraphics
        '
        Me.FRM_SpecialCondGraphics.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SpecialCondGraphics.Controls.Add(Me.CHK_ClosedJctOutline)
        Me.FRM_SpecialCondGraphics.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SpecialCondGraphics.Location = New System.Drawing.Point(20, 225)
        Me.FRM_SpecialCondGraphics.Name = "FRM_SpecialCondGraphics"
        Me.FRM_SpecialCondGraphics.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SpecialCondGraphics.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SpecialCondGraphics.Size = New System.Drawing.Size(351, 53)
        Me.FRM_SpecialCondGraphics.TabIndex = 2
        Me.FRM_SpecialCondGraphics.TabStop = False
        Me.FRM_SpecialCondGraphics.Tag = " "
        Me.FRM_SpecialCondGraphics.Text = "Special Condition Graphics"
        '
        'CHK_ClosedJctOutline
        '
        Me.CHK_ClosedJctOutline.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ClosedJctOutline.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ClosedJctOutline.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ClosedJctOutline.Location = New System.Drawing.Point(12, 23)
        Me.CHK_ClosedJctOutline.Name = "CHK_ClosedJctOutline"
        Me.CHK_ClosedJctOutline.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ClosedJctOutline.Size = New System.Drawing.Size(211, 19)
        Me.CHK_ClosedJctOutline.TabIndex = 0
        Me.CHK_ClosedJctOutline.Text = "Display Outline Around Closed Junctions"
        Me.CHK_ClosedJctOutline.UseVisualStyleBackColor = False
        '
        'FRM_JunctionDrag
        '
        Me.FRM_JunctionDrag.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_JunctionDrag.Controls.Add(Me.OPT_JunctionDrag_LeavePipes)
        Me.FRM_JunctionDrag.Controls.Add(Me.OPT_JunctionDrag_MovePipes)
        Me.FRM_JunctionDrag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_JunctionDrag.Location = New System.Drawing.Point(20, 284)
        Me.FRM_JunctionDrag.Name = "FRM_JunctionDrag"
        Me.FRM_JunctionDrag.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_JunctionDrag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_JunctionDrag.Size = New System.Drawing.Size(351, 80)
        Me.FRM_JunctionDrag.TabIndex = 3
        Me.FRM_JunctionDrag.TabStop = False
        Me.FRM_JunctionDrag.Text = "Action When Dragging Junctions"
        Me.FRM_JunctionDrag.Visible = False
        '
        'OPT_JunctionDrag_LeavePipes
        '
        Me.OPT_JunctionDrag_LeavePipes.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JunctionDrag_LeavePipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JunctionDrag_LeavePipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JunctionDrag_LeavePipes.Location = New System.Drawing.Point(12, 46)
        Me.OPT_JunctionDrag_LeavePipes.Name = "OPT_JunctionDrag_LeavePipes"
        Me.OPT_JunctionDrag_LeavePipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JunctionDrag_LeavePipes.Size = New System.Drawing.Size(211, 20)
        Me.OPT_JunctionDrag_LeavePipes.TabIndex = 1
        Me.OPT_JunctionDrag_LeavePipes.TabStop = True
        Me.OPT_JunctionDrag_LeavePipes.Tag = "1"
        Me.OPT_JunctionDrag_LeavePipes.Text = "Leave Co&nnected Pipes in Place"
        Me.OPT_JunctionDrag_LeavePipes.UseVisualStyleBackColor = False
        '
        'OPT_JunctionDrag_MovePipes
        '
        Me.OPT_JunctionDrag_MovePipes.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_JunctionDrag_MovePipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JunctionDrag_MovePipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JunctionDrag_MovePipes.Location = New System.Drawing.Point(12, 20)
        Me.OPT_JunctionDrag_MovePipes.Name = "OPT_JunctionDrag_MovePipes"
        Me.OPT_JunctionDrag_MovePipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JunctionDrag_MovePipes.Size = New System.Drawing.Size(211, 20)
        Me.OPT_JunctionDrag_MovePipes.TabIndex = 0
        Me.OPT_JunctionDrag_MovePipes.TabStop = True
        Me.OPT_JunctionDrag_MovePipes.Tag = "0"
        Me.OPT_JunctionDrag_MovePipes.Text = "&Move Pipes Connected with Junction"
        Me.OPT_JunctionDrag_MovePipes.UseVisualStyleBackColor = False
        '
        'FRM_SizeAndLabelLocation
        '
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.LBL_Location)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.LBL_Size)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_Left)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.CMB_IconSize)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_BottomLeft)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.IMG_IconSize)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_Bottom)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_TopLeft)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_BottomRight)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.IMG_JctLab)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_Right)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_TopRight)
        Me.FRM_SizeAndLabelLocation.Controls.Add(Me.OPT_JctLabLoc_Top)
        Me.FRM_SizeAndLabelLocation.Location = New System.Drawing.Point(20, 105)
        Me.FRM_SizeAndLabelLocation.Name = "FRM_SizeAndLabelLocation"
        Me.FRM_SizeAndLabelLocation.Size = New System.Drawing.Size(351, 114)
        Me.FRM_SizeAndLabelLocation.TabIndex = 1
        Me.FRM_SizeAndLabelLocation.TabStop = False
        Me.FRM_SizeAndLabelLocation.Text = "Default Icon Size and Label Location"
        '
        'LBL_Location
        '
        Me.LBL_Location.AutoSize = True
        Me.LBL_Location.Location = New System.Drawing.Point(203, 55)
        Me.LBL_Location.Name = "LBL_Location"
        Me.LBL_Location.Size = New System.Drawing.Size(51, 13)
        Me.LBL_Location.TabIndex = 2
        Me.LBL_Location.Text = "Location:"
        '
        'LBL_Size
        '
        Me.LBL_Size.AutoSize = True
        Me.LBL_Size.Location = New System.Drawing.Point(18, 36)
        Me.LBL_Size.Name = "LBL_Size"
        Me.LBL_Size.Size = New System.Drawing.Size(54, 13)
        Me.LBL_Size.TabIndex = 0
        Me.LBL_Size.Text = "Icon Size:"
        '
        'CMB_IconSize
        '
        Me.CMB_IconSize.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IconSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IconSize.Location = New System.Drawing.Point(21, 52)
        Me.CMB_IconSize.Name = "CMB_IconSize"
        Me.CMB_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IconSize.Size = New System.Drawing.Size(73, 21)
        Me.CMB_IconSize.TabIndex = 1
        '
        'FRM_IconStyle
        '
        Me.FRM_IconStyle.Controls.Add(Me.OPT_TransparentIcons)
        Me.FRM_IconStyle.Controls.Add(Me.OPT_ClassicIcons)
        Me.FRM_IconStyle.Location = New System.Drawing.Point(20, 20)
        Me.FRM_IconStyle.Name = "FRM_IconStyle"
        Me.FRM_IconStyle.Size = New System.Drawing.Size(344, 72)
        Me.FRM_IconStyle.TabIndex = 0
        Me.FRM_IconStyle.TabStop = False
        Me.FRM_IconStyle.Text = "Junction Icon Style"
        '
        'OPT_TransparentIcons
        '
        Me.OPT_TransparentIcons.AutoSize = True
        Me.OPT_TransparentIcons.Location = New System.Drawing.Point(17, 44)
        Me.OPT_TransparentIcons.Name = "OPT_TransparentIcons"
        Me.OPT_TransparentIcons.Size = New System.Drawing.Size(111, 17)
        Me.OPT_TransparentIcons.TabIndex = 1
        Me.OPT_TransparentIcons.TabStop = True
        Me.OPT_TransparentIcons.Text = "Transparent Icons"
        Me.OPT_TransparentIcons.UseVisualStyleBackColor = True
        '
        'OPT_ClassicIcons
        '
        Me.OPT_ClassicIcons.AutoSize = True
        Me.OPT_ClassicIcons.Location = New System.Drawing.Point(17, 21)
        Me.OPT_ClassicIcons.Name = "OPT_ClassicIcons"
        Me.OPT_ClassicIcons.Size = New System.Drawing.Size(87, 17)
        Me.OPT_ClassicIcons.TabIndex = 0
        Me.OPT_ClassicIcons.TabStop = True
        Me.OPT_ClassicIcons.Text = "Classic Icons"
        Me.OPT_ClassicIcons.UseVisualStyleBackColor = True
        '
        'OptionsWkspJunctions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FRM_IconStyle)
        Me.Controls.Add(Me.FRM_SizeAndLabelLocation)
        Me.Controls.Add(Me.FRM_JunctionDrag)
        Me.Controls.Add(Me.FRM_SpecialCondGraphics)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsWkspJunctions"
        Me.Size = New System.Drawing.Size(383, 439)
        CType(Me.IMG_IconSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_JctLab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_SpecialCondGraphics.ResumeLayout(False)
        Me.FRM_JunctionDrag.ResumeLayout(False)
        Me.FRM_SizeAndLabelLocation.ResumeLayout(False)
        Me.FRM_SizeAndLabelLocation.PerformLayout()
        Me.FRM_IconStyle.ResumeLayout(False)
        Me.FRM_IconStyle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CMB_IconSize As CodeBase.RENVEVIAComboBox
    Public WithEvents IMG_IconSize As System.Windows.Forms.PictureBox
    Public WithEvents OPT_JctLabLoc_Left As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_BottomLeft As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_Bottom As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_BottomRight As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_Right As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_TopLeft As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_Top As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JctLabLoc_TopRight As System.Windows.Forms.RadioButton
    Public WithEvents IMG_JctLab As System.Windows.Forms.PictureBox
    Public WithEvents FRM_SpecialCondGraphics As System.Windows.Forms.GroupBox
    Public WithEvents CHK_ClosedJctOutline As System.Windows.Forms.CheckBox
    Public WithEvents FRM_JunctionDrag As System.Windows.Forms.GroupBox
    Public WithEvents OPT_JunctionDrag_LeavePipes As System.Windows.Forms.RadioButton
    Public WithEvents OPT_JunctionDrag_MovePipes As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_SizeAndLabelLocation As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_Location As System.Windows.Forms.Label
    Friend WithEvents LBL_Size As System.Windows.Forms.Label
    Friend WithEvents FRM_IconStyle As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_TransparentIcons As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ClassicIcons As System.Windows.Forms.RadioButton

End Class
