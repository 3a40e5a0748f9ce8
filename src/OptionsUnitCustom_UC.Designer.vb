<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsUnitCustom_UC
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
        Me.GRD_CustomUnits = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_UnitFamily = New System.Windows.Forms.Label()
        Me.BTN_SaveToCSV = New System.Windows.Forms.Button()
        Me.BTN_LoadFromCSV = New System.Windows.Forms.Button()
        Me.CMB_UnitFamily = New CodeBase.RENVEVIAComboBox()
        CType(Me.GRD_CustomUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GRD_CustomUnits
        '
        Me.GRD_CustomUnits.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_CustomUnits.Cols = 2
        Me.GRD_CustomUnits.ColumnInfo = "2,1,0,0,0,95,Columns:0{AllowSorting:False;AllowDragging:False;AllowResizing:Fals" &
    "e;AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{AllowSorting:False;AllowDragging:False;AllowResizing:False;}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.GRD_CustomUnits.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_CustomUnits.ExtendLastCol = True
        Me.GRD_CustomUnits.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_CustomUnits.Location = New System.Drawing.Point(20, 53)
        Me.GRD_CustomUnits.Name = "GRD_CustomUnits"
        Me.GRD_CustomUnits.NodeClosedPicture = Nothing
        Me.GRD_CustomUnits.NodeOpenPicture = Nothing
        Me.GRD_CustomUnits.OutlineCol = -1
        Me.GRD_CustomUnits.Size = New System.Drawing.Size(273, 198)
        Me.GRD_CustomUnits.TabIndex = 1
        Me.GRD_CustomUnits.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_UnitFamily
        '
        Me.LBL_UnitFamily.AutoSize = True
        Me.LBL_UnitFamily.Location = New System.Drawing.Point(17, 29)
        Me.LBL_UnitFamily.Name = "LBL_UnitFamily"
        Me.LBL_UnitFamily.Size = New System.Drawing.Size(56, 13)
        Me.LBL_UnitFamily.TabIndex = 3
        Me.LBL_UnitFamily.Text = "Unit Type:"
        '
        'BTN_SaveToCSV
        '
        Me.BTN_SaveToCSV.Location = New System.Drawing.Point(307, 55)
        Me.BTN_SaveToCSV.Name = "BTN_SaveToCSV"
        Me.BTN_SaveToCSV.Size = New System.Drawing.Size(115, 22)
        Me.BTN_SaveToCSV.TabIndex = 4
        Me.BTN_SaveToCSV.Text = "Save Units to CSV"
        Me.BTN_SaveToCSV.UseVisualStyleBackColor = False
        '
        'BTN_LoadFromCSV
        '
        Me.BTN_LoadFromCSV.Location = New System.Drawing.Point(307, 83)
        Me.BTN_LoadFromCSV.Name = "BTN_LoadFromCSV"
        Me.BTN_LoadFromCSV.Size = New System.Drawing.Size(115, 22)
        Me.BTN_LoadFromCSV.TabIndex = 5
        Me.BTN_LoadFromCSV.Text = "Load Units from CSV"
        Me.BTN_LoadFromCSV.UseVisualStyleBackColor = False
        '
        'CMB_UnitFamily
        '
        Me.CMB_UnitFamily.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_UnitFamily.FormattingEnabled = True
        Me.CMB_UnitFamily.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CMB_UnitFamily.Location = New System.Drawing.Point(79, 26)
        Me.CMB_UnitFamily.Name = "CMB_UnitFamily"
        Me.CMB_UnitFamily.Size = New System.Drawing.Size(152, 21)
        Me.CMB_UnitFamily.Sorted = True
        Me.CMB_UnitFamily.TabIndex = 2
        '
        'OptionsUnitCustom_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BTN_LoadFromCSV)
        Me.Controls.Add(Me.BTN_SaveToCSV)
        Me.Controls.Add(Me.LBL_UnitFamily)
        Me.Controls.Add(Me.CMB_UnitFamily)
        Me.Controls.Add(Me.GRD_CustomUnits)
        Me.Name = "OptionsUnitCustom_UC"
        Me.Size = New System.Drawing.Size(432, 460)
        CType(Me.GRD_CustomUnits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GRD_CustomUnits As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents CMB_UnitFamily As CodeBase.RENVEVIAComboBox
    Friend WithEvents LBL_UnitFamily As Label
    Friend WithEvents BTN_SaveToCSV As System.Windows.Forms.Button
    Friend WithEvents BTN_LoadFromCSV As System.Windows.Forms.Button

End Class
