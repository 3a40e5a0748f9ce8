<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsUnitSystem_UC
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
        Me.FRM_UnitSystem = New System.Windows.Forms.GroupBox()
        Me.OPT_UnitSystem_BothMetric = New System.Windows.Forms.RadioButton()
        Me.BTN_ApplyDefaultUnits = New System.Windows.Forms.Button()
        Me.OPT_UnitSystem_BothUS = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_US = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_Metric = New System.Windows.Forms.RadioButton()
        Me.LBL_PreferredUnits = New System.Windows.Forms.Label()
        Me.GRD_PreferredUnits = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_UnitFilter = New System.Windows.Forms.GroupBox()
        Me.OPT_UnitsCommonPlusIndustry = New System.Windows.Forms.RadioButton()
        Me.FRM_UnitIndustry = New System.Windows.Forms.GroupBox()
        Me.CHK_UnitsSlurry = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsDucting = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsPipeline = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsCivil = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsPetroleum = New System.Windows.Forms.CheckBox()
        Me.OPT_UnitsCommon = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitsAll = New System.Windows.Forms.RadioButton()
        Me.FRM_UnitSystem.SuspendLayout()
        CType(Me.GRD_PreferredUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_UnitFilter.SuspendLayout()
        Me.FRM_UnitIndustry.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_UnitSystem
        '
        Me.FRM_UnitSystem.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_BothMetric)
        Me.FRM_UnitSystem.Controls.Add(Me.BTN_ApplyDefaultUnits)
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_BothUS)
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_US)
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_Metric)
        Me.FRM_UnitSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_UnitSystem.Location = New System.Drawing.Point(20, 20)
        Me.FRM_UnitSystem.Name = "FRM_UnitSystem"
        Me.FRM_UnitSystem.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_UnitSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_UnitSystem.Size = New System.Drawing.Size(322, 67)
        Me.FRM_UnitSystem.TabIndex = 0
        Me.FRM_UnitSystem.TabStop = False
        Me.FRM_UnitSystem.Text = "Unit System"
        '
        'OPT_UnitSystem_BothMetric
        '
        Me.OPT_UnitSystem_BothMetric.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_BothMetric.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_BothMetric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_BothMetric.Location = New System.Drawing.Point(113, 39)
        Me.OPT_UnitSystem_BothMetric.Name = "OPT_UnitSystem_BothMetric"
        Me.OPT_UnitSystem_BothMetric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_BothMetric.Size = New System.Drawing.Size(148, 17)
        Me.OPT_UnitSystem_BothMetric.TabIndex = 3
        Me.OPT_UnitSystem_BothMetric.Tag = "0"
        Me.OPT_UnitSystem_BothMetric.Text = "Both with Metric Defaults"
        Me.OPT_UnitSystem_BothMetric.UseVisualStyleBackColor = False
        '
        'BTN_ApplyDefaultUnits
        '
        Me.BTN_ApplyDefaultUnits.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ApplyDefaultUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ApplyDefaultUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ApplyDefaultUnits.Location = New System.Drawing.Point(267, 33)
        Me.BTN_ApplyDefaultUnits.Name = "BTN_ApplyDefaultUnits"
        Me.BTN_ApplyDefaultUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ApplyDefaultUnits.Size = New System.Drawing.Size(114, 23)
        Me.BTN_ApplyDefaultUnits.TabIndex = 4
        Me.BTN_ApplyDefaultUnits.Text = "&Apply Default Units"
        Me.BTN_ApplyDefaultUnits.UseVisualStyleBackColor = False
        Me.BTN_ApplyDefaultUnits.Visible = False
        '
        'OPT_UnitSystem_BothUS
        '
        Me.OPT_UnitSystem_BothUS.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_BothUS.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_BothUS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_BothUS.Location = New System.Drawing.Point(113, 18)
        Me.OPT_UnitSystem_BothUS.Name = "OPT_UnitSystem_BothUS"
        Me.OPT_UnitSystem_BothUS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_BothUS.Size = New System.Drawing.Size(166, 17)
        Me.OPT_UnitSystem_BothUS.TabIndex = 1
        Me.OPT_UnitSystem_BothUS.Tag = "0"
        Me.OPT_UnitSystem_BothUS.Text = "Both with US Defaults"
        Me.OPT_UnitSystem_BothUS.UseVisualStyleBackColor = False
        '
        'OPT_UnitSystem_US
        '
        Me.OPT_UnitSystem_US.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_US.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_US.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_US.Location = New System.Drawing.Point(16, 18)
        Me.OPT_UnitSystem_US.Name = "OPT_UnitSystem_US"
        Me.OPT_UnitSystem_US.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_US.Size = New System.Drawing.Size(91, 17)
        Me.OPT_UnitSystem_US.TabIndex = 0
        Me.OPT_UnitSystem_US.Tag = "1"
        Me.OPT_UnitSystem_US.Text = "US"
        Me.OPT_UnitSystem_US.UseVisualStyleBackColor = False
        '
        'OPT_UnitSystem_Metric
        '
        Me.OPT_UnitSystem_Metric.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UnitSystem_Metric.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UnitSystem_Metric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UnitSystem_Metric.Location = New System.Drawing.Point(16, 39)
        Me.OPT_UnitSystem_Metric.Name = "OPT_UnitSystem_Metric"
        Me.OPT_UnitSystem_Metric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UnitSystem_Metric.Size = New System.Drawing.Size(95, 17)
        Me.OPT_UnitSystem_Metric.TabIndex = 2
        Me.OPT_UnitSystem_Metric.Tag = "2"
        Me.OPT_UnitSystem_Metric.Text = "Metric"
        Me.OPT_UnitSystem_Metric.UseVisualStyleBackColor = False
        '
        'LBL_PreferredUnits
        '
        Me.LBL_PreferredUnits.AutoSize = True
        Me.LBL_PreferredUnits.Location = New System.Drawing.Point(23, 305)
        Me.LBL_PreferredUnits.Name = "LBL_PreferredUnits"
        Me.LBL_PreferredUnits.Size = New System.Drawing.Size(77, 13)
        Me.LBL_PreferredUnits.TabIndex = 1
        Me.LBL_PreferredUnits.Text = "Preferred Units"
        '
        'GRD_PreferredUnits
        '
        Me.GRD_PreferredUnits.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_PreferredUnits.Cols = 2
        Me.GRD_PreferredUnits.ColumnInfo = "2,1,0,0,0,95,Columns:0{AllowSorting:False;AllowDragging:False;AllowResizing:False" &
    ";AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{AllowSorting:False;AllowDragging:False;AllowResizing:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.GRD_PreferredUnits.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_PreferredUnits.ExtendLastCol = True
        Me.GRD_PreferredUnits.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PreferredUnits.Location = New System.Drawing.Point(20, 321)
        Me.GRD_PreferredUnits.Name = "GRD_PreferredUnits"
        Me.GRD_PreferredUnits.NodeClosedPicture = Nothing
        Me.GRD_PreferredUnits.NodeOpenPicture = Nothing
        Me.GRD_PreferredUnits.OutlineCol = -1
        Me.GRD_PreferredUnits.Size = New System.Drawing.Size(322, 130)
        Me.GRD_PreferredUnits.TabIndex = 2
        Me.GRD_PreferredUnits.TreeColor = System.Drawing.Color.DarkGray
        '
        'FRM_UnitFilter
        '
        Me.FRM_UnitFilter.BackColor = System.Drawing.Color.Transparent
        Me.FRM_UnitFilter.Controls.Add(Me.OPT_UnitsCommonPlusIndustry)
        Me.FRM_UnitFilter.Controls.Add(Me.FRM_UnitIndustry)
        Me.FRM_UnitFilter.Controls.Add(Me.OPT_UnitsCommon)
        Me.FRM_UnitFilter.Controls.Add(Me.OPT_UnitsAll)
        Me.FRM_UnitFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FRM_UnitFilter.ForeColor = System.Drawing.Color.Black
        Me.FRM_UnitFilter.Location = New System.Drawing.Point(20, 93)
        Me.FRM_UnitFilter.Name = "FRM_UnitFilter"
        Me.FRM_UnitFilter.Size = New System.Drawing.Size(322, 205)
        Me.FRM_UnitFilter.TabIndex = 17
        Me.FRM_UnitFilter.TabStop = False
        Me.FRM_UnitFilter.Text = "Filter"
        '
        'OPT_UnitsCommonPlusIndustry
        '
        Me.OPT_UnitsCommonPlusIndustry.AutoSize = True
        Me.OPT_UnitsCommonPlusIndustry.Location = New System.Drawing.Point(16, 60)
        Me.OPT_UnitsCommonPlusIndustry.Name = "OPT_UnitsCommonPlusIndustry"
        Me.OPT_UnitsCommonPlusIndustry.Size = New System.Drawing.Size(182, 17)
        Me.OPT_UnitsCommonPlusIndustry.TabIndex = 4
        Me.OPT_UnitsCommonPlusIndustry.TabStop = True
        Me.OPT_UnitsCommonPlusIndustry.Text = "Common Plus Selected Industries"
        Me.OPT_UnitsCommonPlusIndustry.UseVisualStyleBackColor = True
        '
        'FRM_UnitIndustry
        '
        Me.FRM_UnitIndustry.BackColor = System.Drawing.Color.Transparent
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsSlurry)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsDucting)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsPipeline)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsCivil)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsPetroleum)
        Me.FRM_UnitIndustry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FRM_UnitIndustry.ForeColor = System.Drawing.Color.Black
        Me.FRM_UnitIndustry.Location = New System.Drawing.Point(6, 62)
        Me.FRM_UnitIndustry.Name = "FRM_UnitIndustry"
        Me.FRM_UnitIndustry.Size = New System.Drawing.Size(310, 138)
        Me.FRM_UnitIndustry.TabIndex = 18
        Me.FRM_UnitIndustry.TabStop = False
        '
        'CHK_UnitsSlurry
        '
        Me.CHK_UnitsSlurry.AutoSize = True
        Me.CHK_UnitsSlurry.Location = New System.Drawing.Point(25, 114)
        Me.CHK_UnitsSlurry.Name = "CHK_UnitsSlurry"
        Me.CHK_UnitsSlurry.Size = New System.Drawing.Size(166, 17)
        Me.CHK_UnitsSlurry.TabIndex = 4
        Me.CHK_UnitsSlurry.Text = "Slurry (e.g. ton/hr, days, etc. )"
        Me.CHK_UnitsSlurry.UseVisualStyleBackColor = True
        '
        'CHK_UnitsDucting
        '
        Me.CHK_UnitsDucting.AutoSize = True
        Me.CHK_UnitsDucting.Location = New System.Drawing.Point(25, 91)
        Me.CHK_UnitsDucting.Name = "CHK_UnitsDucting"
        Me.CHK_UnitsDucting.Size = New System.Drawing.Size(215, 17)
        Me.CHK_UnitsDucting.TabIndex = 3
        Me.CHK_UnitsDucting.Text = "Ducting (e.g. ft3/min, in. H2O std., etc. )"
        Me.CHK_UnitsDucting.UseVisualStyleBackColor = True
        '
        'CHK_UnitsPipeline
        '
        Me.CHK_UnitsPipeline.AutoSize = True
        Me.CHK_UnitsPipeline.Location = New System.Drawing.Point(25, 68)
        Me.CHK_UnitsPipeline.Name = "CHK_UnitsPipeline"
        Me.CHK_UnitsPipeline.Size = New System.Drawing.Size(224, 17)
        Me.CHK_UnitsPipeline.TabIndex = 2
        Me.CHK_UnitsPipeline.Text = "Pipeline (e.g. miles, kilometers, days, etc. )"
        Me.CHK_UnitsPipeline.UseVisualStyleBackColor = True
        '
        'CHK_UnitsCivil
        '
        Me.CHK_UnitsCivil.AutoSize = True
        Me.CHK_UnitsCivil.Location = New System.Drawing.Point(25, 45)
        Me.CHK_UnitsCivil.Name = "CHK_UnitsCivil"
        Me.CHK_UnitsCivil.Size = New System.Drawing.Size(185, 17)
        Me.CHK_UnitsCivil.TabIndex = 1
        Me.CHK_UnitsCivil.Text = "Civil (e.g. acre-ft/day, MGD, etc. )"
        Me.CHK_UnitsCivil.UseVisualStyleBackColor = True
        '
        'CHK_UnitsPetroleum
        '
        Me.CHK_UnitsPetroleum.AutoSize = True
        Me.CHK_UnitsPetroleum.Location = New System.Drawing.Point(25, 23)
        Me.CHK_UnitsPetroleum.Name = "CHK_UnitsPetroleum"
        Me.CHK_UnitsPetroleum.Size = New System.Drawing.Size(180, 17)
        Me.CHK_UnitsPetroleum.TabIndex = 0
        Me.CHK_UnitsPetroleum.Text = "Petroleum (e.g. barrels/day, etc.)"
        Me.CHK_UnitsPetroleum.UseVisualStyleBackColor = True
        '
        'OPT_UnitsCommon
        '
        Me.OPT_UnitsCommon.AutoSize = True
        Me.OPT_UnitsCommon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPT_UnitsCommon.Location = New System.Drawing.Point(16, 39)
        Me.OPT_UnitsCommon.Name = "OPT_UnitsCommon"
        Me.OPT_UnitsCommon.Size = New System.Drawing.Size(90, 17)
        Me.OPT_UnitsCommon.TabIndex = 3
        Me.OPT_UnitsCommon.Text = "Common Only"
        Me.OPT_UnitsCommon.UseVisualStyleBackColor = True
        '
        'OPT_UnitsAll
        '
        Me.OPT_UnitsAll.AutoSize = True
        Me.OPT_UnitsAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OPT_UnitsAll.Location = New System.Drawing.Point(16, 18)
        Me.OPT_UnitsAll.Name = "OPT_UnitsAll"
        Me.OPT_UnitsAll.Size = New System.Drawing.Size(63, 17)
        Me.OPT_UnitsAll.TabIndex = 1
        Me.OPT_UnitsAll.Text = "All Units"
        Me.OPT_UnitsAll.UseVisualStyleBackColor = True
        '
        'OptionsUnitSystem
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.FRM_UnitFilter)
        Me.Controls.Add(Me.GRD_PreferredUnits)
        Me.Controls.Add(Me.LBL_PreferredUnits)
        Me.Controls.Add(Me.FRM_UnitSystem)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsUnitSystem"
        Me.Size = New System.Drawing.Size(432, 460)
        Me.FRM_UnitSystem.ResumeLayout(False)
        CType(Me.GRD_PreferredUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_UnitFilter.ResumeLayout(False)
        Me.FRM_UnitFilter.PerformLayout()
        Me.FRM_UnitIndustry.ResumeLayout(False)
        Me.FRM_UnitIndustry.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents FRM_UnitSystem As GroupBox
    Public WithEvents OPT_UnitSystem_BothUS As RadioButton
    Public WithEvents OPT_UnitSystem_US As RadioButton
    Public WithEvents OPT_UnitSystem_Metric As RadioButton
    Public WithEvents BTN_ApplyDefaultUnits As Button
    Public WithEvents OPT_UnitSystem_BothMetric As RadioButton
    Friend WithEvents LBL_PreferredUnits As Label
    Friend WithEvents GRD_PreferredUnits As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents FRM_UnitFilter As GroupBox
    Friend WithEvents OPT_UnitsCommon As RadioButton
    Friend WithEvents OPT_UnitsAll As RadioButton
    Friend WithEvents FRM_UnitIndustry As GroupBox
    Friend WithEvents CHK_UnitsSlurry As CheckBox
    Friend WithEvents CHK_UnitsDucting As CheckBox
    Friend WithEvents CHK_UnitsPipeline As CheckBox
    Friend WithEvents CHK_UnitsCivil As CheckBox
    Friend WithEvents CHK_UnitsPetroleum As CheckBox
    Friend WithEvents OPT_UnitsCommonPlusIndustry As RadioButton
End Class
