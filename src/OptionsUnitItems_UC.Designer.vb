<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OptionsUnitItems_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BTN_ClearAll = New System.Windows.Forms.Button()
        Me.BTN_AddAllMetric = New System.Windows.Forms.Button()
        Me.BTN_AddAllUS = New System.Windows.Forms.Button()
        Me.LBL_UsedUnits = New System.Windows.Forms.Label()
        Me.LBL_UnitFamily = New System.Windows.Forms.Label()
        Me.FRM_UnitDescription = New System.Windows.Forms.GroupBox()
        Me.LBL_UnitDescription = New System.Windows.Forms.Label()
        Me.LST_UnitsUsed = New CodeBase.RENVEVIACheckedListBox()
        Me.LST_UnitFamily = New CodeBase.RENVEVIAListBox()
        Me.LBL_PreferStar = New System.Windows.Forms.Label()
        Me.mCustomUnit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mCustomUnitEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCustomUnitNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCustomUnitDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_CustomUnits = New CodeBase.AFTButtonSplit()
        Me.FRM_UnitDescription.SuspendLayout()
        Me.mCustomUnit.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_ClearAll
        '
        Me.BTN_ClearAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearAll.Location = New System.Drawing.Point(340, 104)
        Me.BTN_ClearAll.Name = "BTN_ClearAll"
        Me.BTN_ClearAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearAll.Size = New System.Drawing.Size(120, 25)
        Me.BTN_ClearAll.TabIndex = 8
        Me.BTN_ClearAll.Text = "C&lear All Selections"
        Me.BTN_ClearAll.UseVisualStyleBackColor = False
        '
        'BTN_AddAllMetric
        '
        Me.BTN_AddAllMetric.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddAllMetric.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddAllMetric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddAllMetric.Location = New System.Drawing.Point(340, 74)
        Me.BTN_AddAllMetric.Name = "BTN_AddAllMetric"
        Me.BTN_AddAllMetric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddAllMetric.Size = New System.Drawing.Size(120, 25)
        Me.BTN_AddAllMetric.TabIndex = 7
        Me.BTN_AddAllMetric.Text = "Sele&ct All Metric"
        Me.BTN_AddAllMetric.UseVisualStyleBackColor = False
        '
        'BTN_AddAllUS
        '
        Me.BTN_AddAllUS.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddAllUS.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddAllUS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddAllUS.Location = New System.Drawing.Point(340, 44)
        Me.BTN_AddAllUS.Name = "BTN_AddAllUS"
        Me.BTN_AddAllUS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddAllUS.Size = New System.Drawing.Size(120, 25)
        Me.BTN_AddAllUS.TabIndex = 6
        Me.BTN_AddAllUS.Text = "Select All US"
        Me.BTN_AddAllUS.UseVisualStyleBackColor = False
        '
        'LBL_UsedUnits
        '
        Me.LBL_UsedUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_UsedUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UsedUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UsedUnits.Location = New System.Drawing.Point(204, 24)
        Me.LBL_UsedUnits.Name = "LBL_UsedUnits"
        Me.LBL_UsedUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UsedUnits.Size = New System.Drawing.Size(144, 16)
        Me.LBL_UsedUnits.TabIndex = 2
        Me.LBL_UsedUnits.Text = "U&nits to be Used"
        '
        'LBL_UnitFamily
        '
        Me.LBL_UnitFamily.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_UnitFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UnitFamily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_UnitFamily.Location = New System.Drawing.Point(17, 24)
        Me.LBL_UnitFamily.Name = "LBL_UnitFamily"
        Me.LBL_UnitFamily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UnitFamily.Size = New System.Drawing.Size(85, 16)
        Me.LBL_UnitFamily.TabIndex = 0
        Me.LBL_UnitFamily.Text = "Unit Family Type"
        '
        'FRM_UnitDescription
        '
        Me.FRM_UnitDescription.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_UnitDescription.Controls.Add(Me.LBL_UnitDescription)
        Me.FRM_UnitDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_UnitDescription.Location = New System.Drawing.Point(20, 260)
        Me.FRM_UnitDescription.Name = "FRM_UnitDescription"
        Me.FRM_UnitDescription.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_UnitDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_UnitDescription.Size = New System.Drawing.Size(314, 73)
        Me.FRM_UnitDescription.TabIndex = 5
        Me.FRM_UnitDescription.TabStop = False
        Me.FRM_UnitDescription.Text = "Unit Description"
        '
        'LBL_UnitDescription
        '
        Me.LBL_UnitDescription.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_UnitDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_UnitDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_UnitDescription.ForeColor = System.Drawing.Color.Blue
        Me.LBL_UnitDescription.Location = New System.Drawing.Point(16, 19)
        Me.LBL_UnitDescription.Name = "LBL_UnitDescription"
        Me.LBL_UnitDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_UnitDescription.Size = New System.Drawing.Size(283, 37)
        Me.LBL_UnitDescription.TabIndex = 0
        '
        'LST_UnitsUsed
        '
        Me.LST_UnitsUsed.BackColor = System.Drawing.SystemColors.Window
        Me.LST_UnitsUsed.CheckOnClick = True
        Me.LST_UnitsUsed.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_UnitsUsed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_UnitsUsed.Location = New System.Drawing.Point(207, 43)
        Me.LST_UnitsUsed.Name = "LST_UnitsUsed"
        Me.LST_UnitsUsed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_UnitsUsed.SelectedIndexLast = 0
        Me.LST_UnitsUsed.Size = New System.Drawing.Size(127, 199)
        Me.LST_UnitsUsed.TabIndex = 3
        '
        'LST_UnitFamily
        '
        Me.LST_UnitFamily.BackColor = System.Drawing.SystemColors.Window
        Me.LST_UnitFamily.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_UnitFamily.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_UnitFamily.Location = New System.Drawing.Point(20, 43)
        Me.LST_UnitFamily.Name = "LST_UnitFamily"
        Me.LST_UnitFamily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_UnitFamily.SelectedIndexLast = 0
        Me.LST_UnitFamily.Size = New System.Drawing.Size(170, 199)
        Me.LST_UnitFamily.Sorted = True
        Me.LST_UnitFamily.TabIndex = 1
        '
        'LBL_PreferStar
        '
        Me.LBL_PreferStar.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_PreferStar.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PreferStar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PreferStar.Location = New System.Drawing.Point(204, 245)
        Me.LBL_PreferStar.Name = "LBL_PreferStar"
        Me.LBL_PreferStar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PreferStar.Size = New System.Drawing.Size(143, 17)
        Me.LBL_PreferStar.TabIndex = 4
        Me.LBL_PreferStar.Text = "(*)=preferred unit"
        '
        'mCustomUnit
        '
        Me.mCustomUnit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mCustomUnitEdit, Me.mCustomUnitNew, Me.mCustomUnitDelete})
        Me.mCustomUnit.Name = "mCustomUnit"
        Me.mCustomUnit.Size = New System.Drawing.Size(132, 70)
        '
        'mCustomUnitEdit
        '
        Me.mCustomUnitEdit.Name = "mCustomUnitEdit"
        Me.mCustomUnitEdit.Size = New System.Drawing.Size(131, 22)
        Me.mCustomUnitEdit.Text = "Edit..."
        '
        'mCustomUnitNew
        '
        Me.mCustomUnitNew.Name = "mCustomUnitNew"
        Me.mCustomUnitNew.Size = New System.Drawing.Size(131, 22)
        Me.mCustomUnitNew.Text = "New..."
        '
        'mCustomUnitDelete
        '
        Me.mCustomUnitDelete.Image = My.Resources.Resources.aft16_Delete
        Me.mCustomUnitDelete.Name = "mCustomUnitDelete"
        Me.mCustomUnitDelete.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mCustomUnitDelete.Size = New System.Drawing.Size(131, 22)
        Me.mCustomUnitDelete.Text = "Delete"
        '
        'BTN_CustomUnits
        '
        Me.BTN_CustomUnits.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CustomUnits.ContextMenuStrip = Me.mCustomUnit
        Me.BTN_CustomUnits.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_CustomUnits.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_CustomUnits.Location = New System.Drawing.Point(340, 135)
        Me.BTN_CustomUnits.Name = "BTN_CustomUnits"
        Me.BTN_CustomUnits.Size = New System.Drawing.Size(120, 25)
        Me.BTN_CustomUnits.SplitMenu = Nothing
        Me.BTN_CustomUnits.SplitMenuStrip = Me.mCustomUnit
        Me.BTN_CustomUnits.TabIndex = 188
        Me.BTN_CustomUnits.Text = "         Custom Units"
        Me.BTN_CustomUnits.UseVisualStyleBackColor = False
        '
        'OptionsUnitItems
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BTN_CustomUnits)
        Me.Controls.Add(Me.LBL_PreferStar)
        Me.Controls.Add(Me.FRM_UnitDescription)
        Me.Controls.Add(Me.LBL_UsedUnits)
        Me.Controls.Add(Me.LBL_UnitFamily)
        Me.Controls.Add(Me.BTN_ClearAll)
        Me.Controls.Add(Me.BTN_AddAllMetric)
        Me.Controls.Add(Me.BTN_AddAllUS)
        Me.Controls.Add(Me.LST_UnitsUsed)
        Me.Controls.Add(Me.LST_UnitFamily)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsUnitItems"
        Me.Size = New System.Drawing.Size(540, 436)
        Me.FRM_UnitDescription.ResumeLayout(False)
        Me.mCustomUnit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents LST_UnitsUsed As CodeBase.RENVEVIACheckedListBox
    Public WithEvents LST_UnitFamily As CodeBase.RENVEVIAListBox
    Public WithEvents BTN_ClearAll As System.Windows.Forms.Button
    Public WithEvents BTN_AddAllMetric As System.Windows.Forms.Button
    Public WithEvents BTN_AddAllUS As System.Windows.Forms.Button
    Public WithEvents LBL_UsedUnits As System.Windows.Forms.Label
    Public WithEvents LBL_UnitFamily As System.Windows.Forms.Label
    Public WithEvents FRM_UnitDescription As System.Windows.Forms.GroupBox
    Public WithEvents LBL_UnitDescription As System.Windows.Forms.Label
    Public WithEvents LBL_PreferStar As System.Windows.Forms.Label
    Friend WithEvents mCustomUnit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mCustomUnitEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCustomUnitNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCustomUnitDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_CustomUnits As AFTButtonSplit
End Class
