<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransEvent_UC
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
        Me.components = New System.ComponentModel.Container()
        Me.LBL_EventParameter = New System.Windows.Forms.Label()
        Me.LBL_EventOperator = New System.Windows.Forms.Label()
        Me.LBL_EventValue = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject = New System.Windows.Forms.Label()
        Me.LBL_EventSecondObject = New System.Windows.Forms.Label()
        Me.TXT_EventValue = New System.Windows.Forms.TextBox()
        Me.TXT_EventName = New System.Windows.Forms.TextBox()
        Me.LBL_EventName = New System.Windows.Forms.Label()
        Me.CMB_EventSecondLocation = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventSecondObject = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventFirstLocation = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventFirstObject = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventValueUnits = New CodeBase.UnitComboBox()
        Me.CMB_EventOperator = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventParameter = New CodeBase.RENVEVIAComboBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LBL_EventParameter
        '
        Me.LBL_EventParameter.AutoSize = True
        Me.LBL_EventParameter.Location = New System.Drawing.Point(12, 44)
        Me.LBL_EventParameter.Name = "LBL_EventParameter"
        Me.LBL_EventParameter.Size = New System.Drawing.Size(65, 13)
        Me.LBL_EventParameter.TabIndex = 2
        Me.LBL_EventParameter.Text = "Event Type:"
        '
        'LBL_EventOperator
        '
        Me.LBL_EventOperator.AutoSize = True
        Me.LBL_EventOperator.Location = New System.Drawing.Point(12, 68)
        Me.LBL_EventOperator.Name = "LBL_EventOperator"
        Me.LBL_EventOperator.Size = New System.Drawing.Size(54, 13)
        Me.LBL_EventOperator.TabIndex = 4
        Me.LBL_EventOperator.Text = "Condition:"
        '
        'LBL_EventValue
        '
        Me.LBL_EventValue.AutoSize = True
        Me.LBL_EventValue.Location = New System.Drawing.Point(12, 92)
        Me.LBL_EventValue.Name = "LBL_EventValue"
        Me.LBL_EventValue.Size = New System.Drawing.Size(37, 13)
        Me.LBL_EventValue.TabIndex = 6
        Me.LBL_EventValue.Text = "Value:"
        '
        'LBL_EventFirstObject
        '
        Me.LBL_EventFirstObject.AutoSize = True
        Me.LBL_EventFirstObject.Location = New System.Drawing.Point(12, 116)
        Me.LBL_EventFirstObject.Name = "LBL_EventFirstObject"
        Me.LBL_EventFirstObject.Size = New System.Drawing.Size(63, 13)
        Me.LBL_EventFirstObject.TabIndex = 9
        Me.LBL_EventFirstObject.Text = "First Object:"
        '
        'LBL_EventSecondObject
        '
        Me.LBL_EventSecondObject.AutoSize = True
        Me.LBL_EventSecondObject.Location = New System.Drawing.Point(12, 140)
        Me.LBL_EventSecondObject.Name = "LBL_EventSecondObject"
        Me.LBL_EventSecondObject.Size = New System.Drawing.Size(81, 13)
        Me.LBL_EventSecondObject.TabIndex = 12
        Me.LBL_EventSecondObject.Text = "Second Object:"
        '
        'TXT_EventValue
        '
        Me.TXT_EventValue.Location = New System.Drawing.Point(99, 89)
        Me.TXT_EventValue.Name = "TXT_EventValue"
        Me.TXT_EventValue.Size = New System.Drawing.Size(91, 20)
        Me.TXT_EventValue.TabIndex = 7
        '
        'TXT_EventName
        '
        Me.TXT_EventName.Location = New System.Drawing.Point(99, 18)
        Me.TXT_EventName.Name = "TXT_EventName"
        Me.TXT_EventName.Size = New System.Drawing.Size(286, 20)
        Me.TXT_EventName.TabIndex = 1
        '
        'LBL_EventName
        '
        Me.LBL_EventName.AutoSize = True
        Me.LBL_EventName.Location = New System.Drawing.Point(12, 21)
        Me.LBL_EventName.Name = "LBL_EventName"
        Me.LBL_EventName.Size = New System.Drawing.Size(69, 13)
        Me.LBL_EventName.TabIndex = 0
        Me.LBL_EventName.Text = "Event Name:"
        '
        'CMB_EventSecondLocation
        '
        Me.CMB_EventSecondLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondLocation.FormattingEnabled = True
        Me.CMB_EventSecondLocation.Location = New System.Drawing.Point(245, 137)
        Me.CMB_EventSecondLocation.Name = "CMB_EventSecondLocation"
        Me.CMB_EventSecondLocation.Size = New System.Drawing.Size(140, 21)
        Me.CMB_EventSecondLocation.TabIndex = 14
        '
        'CMB_EventSecondObject
        '
        Me.CMB_EventSecondObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventSecondObject.FormattingEnabled = True
        Me.CMB_EventSecondObject.Location = New System.Drawing.Point(99, 137)
        Me.CMB_EventSecondObject.Name = "CMB_EventSecondObject"
        Me.CMB_EventSecondObject.Size = New System.Drawing.Size(140, 21)
        Me.CMB_EventSecondObject.TabIndex = 13
        '
        'CMB_EventFirstLocation
        '
        Me.CMB_EventFirstLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstLocation.FormattingEnabled = True
        Me.CMB_EventFirstLocation.Location = New System.Drawing.Point(245, 113)
        Me.CMB_EventFirstLocation.Name = "CMB_EventFirstLocation"
        Me.CMB_EventFirstLocation.Size = New System.Drawing.Size(140, 21)
        Me.CMB_EventFirstLocation.TabIndex = 11
        '
        'CMB_EventFirstObject
        '
        Me.CMB_EventFirstObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventFirstObject.FormattingEnabled = True
        Me.CMB_EventFirstObject.Location = New System.Drawing.Point(99, 113)
        Me.CMB_EventFirstObject.Name = "CMB_EventFirstObject"
        Me.CMB_EventFirstObject.Size = New System.Drawing.Size(140, 21)
        Me.CMB_EventFirstObject.TabIndex = 10
        '
        'CMB_EventValueUnits
        '
        Me.CMB_EventValueUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventValueUnits.FormattingEnabled = True
        Me.CMB_EventValueUnits.Location = New System.Drawing.Point(196, 89)
        Me.CMB_EventValueUnits.Name = "CMB_EventValueUnits"
        Me.CMB_EventValueUnits.Size = New System.Drawing.Size(189, 21)
        Me.CMB_EventValueUnits.TabIndex = 8
        '
        'CMB_EventOperator
        '
        Me.CMB_EventOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventOperator.FormattingEnabled = True
        Me.CMB_EventOperator.Location = New System.Drawing.Point(99, 65)
        Me.CMB_EventOperator.Name = "CMB_EventOperator"
        Me.CMB_EventOperator.Size = New System.Drawing.Size(286, 21)
        Me.CMB_EventOperator.TabIndex = 5
        '
        'CMB_EventParameter
        '
        Me.CMB_EventParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EventParameter.FormattingEnabled = True
        Me.CMB_EventParameter.Location = New System.Drawing.Point(99, 41)
        Me.CMB_EventParameter.Name = "CMB_EventParameter"
        Me.CMB_EventParameter.Size = New System.Drawing.Size(286, 21)
        Me.CMB_EventParameter.Sorted = True
        Me.CMB_EventParameter.TabIndex = 3
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'TransEvent_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TXT_EventName)
        Me.Controls.Add(Me.LBL_EventName)
        Me.Controls.Add(Me.TXT_EventValue)
        Me.Controls.Add(Me.CMB_EventSecondLocation)
        Me.Controls.Add(Me.CMB_EventSecondObject)
        Me.Controls.Add(Me.CMB_EventFirstLocation)
        Me.Controls.Add(Me.CMB_EventFirstObject)
        Me.Controls.Add(Me.CMB_EventValueUnits)
        Me.Controls.Add(Me.CMB_EventOperator)
        Me.Controls.Add(Me.CMB_EventParameter)
        Me.Controls.Add(Me.LBL_EventSecondObject)
        Me.Controls.Add(Me.LBL_EventFirstObject)
        Me.Controls.Add(Me.LBL_EventValue)
        Me.Controls.Add(Me.LBL_EventOperator)
        Me.Controls.Add(Me.LBL_EventParameter)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TransEvent_UC"
        Me.Size = New System.Drawing.Size(400, 170)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_EventParameter As System.Windows.Forms.Label
    Friend WithEvents LBL_EventOperator As System.Windows.Forms.Label
    Friend WithEvents LBL_EventValue As System.Windows.Forms.Label
    Friend WithEvents LBL_EventFirstObject As System.Windows.Forms.Label
    Friend WithEvents LBL_EventSecondObject As System.Windows.Forms.Label
    Friend WithEvents CMB_EventParameter As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_EventOperator As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_EventValueUnits As CodeBase.UnitComboBox
    Friend WithEvents CMB_EventFirstObject As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_EventFirstLocation As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_EventSecondLocation As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_EventSecondObject As CodeBase.RENVEVIAComboBox
    Friend WithEvents TXT_EventValue As System.Windows.Forms.TextBox
    Friend WithEvents TXT_EventName As System.Windows.Forms.TextBox
    Friend WithEvents LBL_EventName As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
