<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsWaterhammer_UC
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
        Me.FRM_WaterhammerAssistant = New System.Windows.Forms.GroupBox()
        Me.CHK_WaterhammerAssistant = New System.Windows.Forms.CheckBox()
        Me.FRM_TransientData = New System.Windows.Forms.GroupBox()
        Me.OPT_TransientData_UseLast = New System.Windows.Forms.RadioButton()
        Me.OPT_TransientData_Extrapolate = New System.Windows.Forms.RadioButton()
        Me.FRM_CavitationOptions = New System.Windows.Forms.GroupBox()
        Me.OPT_CavitateStagnation = New System.Windows.Forms.RadioButton()
        Me.OPT_CavitateStatic = New System.Windows.Forms.RadioButton()
        Me.CHK_EnableVariableG = New System.Windows.Forms.CheckBox()
        Me.LBL_DefaultPipeStations = New System.Windows.Forms.Label()
        Me.CMB_PipeSectionTypes = New RENVEVIAComboBox()
        Me.FRM_WaterhammerAssistant.SuspendLayout()
        Me.FRM_TransientData.SuspendLayout()
        Me.FRM_CavitationOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_WaterhammerAssistant
        '
        Me.FRM_WaterhammerAssistant.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_WaterhammerAssistant.Controls.Add(Me.CHK_WaterhammerAssistant)
        Me.FRM_WaterhammerAssistant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_WaterhammerAssistant.Location = New System.Drawing.Point(20, 20)
        Me.FRM_WaterhammerAssistant.Name = "FRM_WaterhammerAssistant"
        Me.FRM_WaterhammerAssistant.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_WaterhammerAssistant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_WaterhammerAssistant.Size = New System.Drawing.Size(296, 57)
        Me.FRM_WaterhammerAssistant.TabIndex = 0
        Me.FRM_WaterhammerAssistant.TabStop = False
        Me.FRM_WaterhammerAssistant.Text = "Waterhammer Assistant"
        '
        'CHK_WaterhammerAssistant
        '
        Me.CHK_WaterhammerAssistant.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_WaterhammerAssistant.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_WaterhammerAssistant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_WaterhammerAssistant.Location = New System.Drawing.Point(13, 22)
        Me.CHK_WaterhammerAssistant.Name = "CHK_WaterhammerAssistant"
        Me.CHK_WaterhammerAssistant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_WaterhammerAssistant.Size = New System.Drawing.Size(278, 20)
        Me.CHK_WaterhammerAssistant.TabIndex = 0
        Me.CHK_WaterhammerAssistant.Text = "Check Waterhammer Assistant Be&fore Each Run"
        Me.CHK_WaterhammerAssistant.UseVisualStyleBackColor = False
        '
        'FRM_TransientData
        '
        Me.FRM_TransientData.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransientData.Controls.Add(Me.OPT_TransientData_UseLast)
        Me.FRM_TransientData.Controls.Add(Me.OPT_TransientData_Extrapolate)
        Me.FRM_TransientData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransientData.Location = New System.Drawing.Point(20, 83)
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransientData.Size = New System.Drawing.Size(296, 78)
        Me.FRM_TransientData.TabIndex = 1
        Me.FRM_TransientData.TabStop = False
        Me.FRM_TransientData.Text = "Insufficient Transient Data Behavior"
        '
        'OPT_TransientData_UseLast
        '
        Me.OPT_TransientData_UseLast.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TransientData_UseLast.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TransientData_UseLast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TransientData_UseLast.Location = New System.Drawing.Point(13, 20)
        Me.OPT_TransientData_UseLast.Name = "OPT_TransientData_UseLast"
        Me.OPT_TransientData_UseLast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TransientData_UseLast.Size = New System.Drawing.Size(203, 20)
        Me.OPT_TransientData_UseLast.TabIndex = 0
        Me.OPT_TransientData_UseLast.TabStop = True
        Me.OPT_TransientData_UseLast.Tag = "0"
        Me.OPT_TransientData_UseLast.Text = "Use Last Data &Point"
        Me.OPT_TransientData_UseLast.UseVisualStyleBackColor = False
        '
        'OPT_TransientData_Extrapolate
        '
        Me.OPT_TransientData_Extrapolate.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_TransientData_Extrapolate.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_TransientData_Extrapolate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_TransientData_Extrapolate.Location = New System.Drawing.Point(13, 45)
        Me.OPT_TransientData_Extrapolate.Name = "OPT_TransientData_Extrapolate"
        Me.OPT_TransientData_Extrapolate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_TransientData_Extrapolate.Size = New System.Drawing.Size(219, 20)
        Me.OPT_TransientData_Extrapolate.TabIndex = 1
        Me.OPT_TransientData_Extrapolate.TabStop = True
        Me.OPT_TransientData_Extrapolate.Tag = "1"
        Me.OPT_TransientData_Extrapolate.Text = "Extrapolate Us&ing Last Two Data Points"
        Me.OPT_TransientData_Extrapolate.UseVisualStyleBackColor = False
        '
        'FRM_CavitationOptions
        '
        Me.FRM_CavitationOptions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_CavitationOptions.Controls.Add(Me.OPT_CavitateStagnation)
        Me.FRM_CavitationOptions.Controls.Add(Me.OPT_CavitateStatic)
        Me.FRM_CavitationOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_CavitationOptions.Location = New System.Drawing.Point(20, 167)
        Me.FRM_CavitationOptions.Name = "FRM_CavitationOptions"
        Me.FRM_CavitationOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_CavitationOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_CavitationOptions.Size = New System.Drawing.Size(296, 78)
        Me.FRM_CavitationOptions.TabIndex = 2
        Me.FRM_CavitationOptions.TabStop = False
        Me.FRM_CavitationOptions.Text = "Cavitation Pressure Type"
        '
        'OPT_CavitateStagnation
        '
        Me.OPT_CavitateStagnation.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CavitateStagnation.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CavitateStagnation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CavitateStagnation.Location = New System.Drawing.Point(13, 20)
        Me.OPT_CavitateStagnation.Name = "OPT_CavitateStagnation"
        Me.OPT_CavitateStagnation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CavitateStagnation.Size = New System.Drawing.Size(203, 20)
        Me.OPT_CavitateStagnation.TabIndex = 0
        Me.OPT_CavitateStagnation.TabStop = True
        Me.OPT_CavitateStagnation.Tag = "0"
        Me.OPT_CavitateStagnation.Text = "Stagnation Pressure (Recommended)"
        Me.OPT_CavitateStagnation.UseVisualStyleBackColor = False
        '
        'OPT_CavitateStatic
        '
        Me.OPT_CavitateStatic.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CavitateStatic.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CavitateStatic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CavitateStatic.Location = New System.Drawing.Point(13, 45)
        Me.OPT_CavitateStatic.Name = "OPT_CavitateStatic"
        Me.OPT_CavitateStatic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CavitateStatic.Size = New System.Drawing.Size(219, 20)
        Me.OPT_CavitateStatic.TabIndex = 1
        Me.OPT_CavitateStatic.TabStop = True
        Me.OPT_CavitateStatic.Tag = "1"
        Me.OPT_CavitateStatic.Text = "Static Pressure"
        Me.OPT_CavitateStatic.UseVisualStyleBackColor = False
        '
        'CHK_EnableVariableG
        '
        Me.CHK_EnableVariableG.AutoSize = True
        Me.CHK_EnableVariableG.Location = New System.Drawing.Point(20, 292)
        Me.CHK_EnableVariableG.Name = "CHK_EnableVariableG"
        Me.CHK_EnableVariableG.Size = New System.Drawing.Size(318, 17)
        Me.CHK_EnableVariableG.TabIndex = 3
        Me.CHK_EnableVariableG.Text = "Enable Variable g in Analysis Setup (Environmental Properties)"
        Me.CHK_EnableVariableG.UseVisualStyleBackColor = True
        '
        'LBL_DefaultPipeStations
        '
        Me.LBL_DefaultPipeStations.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DefaultPipeStations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DefaultPipeStations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DefaultPipeStations.Location = New System.Drawing.Point(17, 258)
        Me.LBL_DefaultPipeStations.Name = "LBL_DefaultPipeStations"
        Me.LBL_DefaultPipeStations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DefaultPipeStations.Size = New System.Drawing.Size(148, 14)
        Me.LBL_DefaultPipeStations.TabIndex = 18
        Me.LBL_DefaultPipeStations.Text = "Default Pipe Stations Saved:"
        '
        'CMB_PipeSectionTypes
        '
        Me.CMB_PipeSectionTypes.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_PipeSectionTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_PipeSectionTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PipeSectionTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_PipeSectionTypes.Location = New System.Drawing.Point(162, 255)
        Me.CMB_PipeSectionTypes.Name = "CMB_PipeSectionTypes"
        Me.CMB_PipeSectionTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_PipeSectionTypes.Size = New System.Drawing.Size(154, 21)
        Me.CMB_PipeSectionTypes.TabIndex = 17
        '
        'OptionsWaterhammer_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.CMB_PipeSectionTypes)
        Me.Controls.Add(Me.LBL_DefaultPipeStations)
        Me.Controls.Add(Me.CHK_EnableVariableG)
        Me.Controls.Add(Me.FRM_CavitationOptions)
        Me.Controls.Add(Me.FRM_TransientData)
        Me.Controls.Add(Me.FRM_WaterhammerAssistant)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Name = "OptionsWaterhammer_UC"
        Me.Size = New System.Drawing.Size(383, 439)
        Me.FRM_WaterhammerAssistant.ResumeLayout(False)
        Me.FRM_TransientData.ResumeLayout(False)
        Me.FRM_CavitationOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents FRM_WaterhammerAssistant As GroupBox
    Public WithEvents CHK_WaterhammerAssistant As CheckBox
    Public WithEvents FRM_TransientData As GroupBox
    Public WithEvents OPT_TransientData_UseLast As RadioButton
    Public WithEvents OPT_TransientData_Extrapolate As RadioButton
    Public WithEvents FRM_CavitationOptions As GroupBox
    Public WithEvents OPT_CavitateStagnation As RadioButton
    Public WithEvents OPT_CavitateStatic As RadioButton
    Friend WithEvents CHK_EnableVariableG As CheckBox
    Public WithEvents CMB_PipeSectionTypes As RENVEVIAComboBox
    Public WithEvents LBL_DefaultPipeStations As Label
End Class
