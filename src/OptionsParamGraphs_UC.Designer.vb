<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsParamGraphs_UC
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
        Me.LBL_Components = New System.Windows.Forms.Label()
        Me.LBL_GraphParams = New System.Windows.Forms.Label()
        Me.BTN_SelectAll = New System.Windows.Forms.Button()
        Me.BTN_DeselectAll = New System.Windows.Forms.Button()
        Me.LBL_GraphParamsInfo = New System.Windows.Forms.Label()
        Me.LST_Components = New CodeBase.RENVEVIAListBox()
        Me.LST_GraphParams = New CodeBase.RENVEVIACheckedListBox()
        Me.SuspendLayout()
        '
        'LBL_Components
        '
        Me.LBL_Components.AutoSize = True
        Me.LBL_Components.Location = New System.Drawing.Point(16, 19)
        Me.LBL_Components.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LBL_Components.Name = "LBL_Components"
        Me.LBL_Components.Size = New System.Drawing.Size(63, 13)
        Me.LBL_Components.TabIndex = 2
        Me.LBL_Components.Text = "Graph Type"
        '
        'LBL_GraphParams
        '
        Me.LBL_GraphParams.AutoSize = True
        Me.LBL_GraphParams.Location = New System.Drawing.Point(204, 19)
        Me.LBL_GraphParams.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LBL_GraphParams.Name = "LBL_GraphParams"
        Me.LBL_GraphParams.Size = New System.Drawing.Size(92, 13)
        Me.LBL_GraphParams.TabIndex = 3
        Me.LBL_GraphParams.Text = "Graph Parameters"
        '
        'BTN_SelectAll
        '
        Me.BTN_SelectAll.Location = New System.Drawing.Point(206, 405)
        Me.BTN_SelectAll.Margin = New System.Windows.Forms.Padding(2)
        Me.BTN_SelectAll.Name = "BTN_SelectAll"
        Me.BTN_SelectAll.Size = New System.Drawing.Size(77, 24)
        Me.BTN_SelectAll.TabIndex = 4
        Me.BTN_SelectAll.Text = "Select All"
        Me.BTN_SelectAll.UseVisualStyleBackColor = True
        '
        'BTN_DeselectAll
        '
        Me.BTN_DeselectAll.Location = New System.Drawing.Point(293, 405)
        Me.BTN_DeselectAll.Margin = New System.Windows.Forms.Padding(2)
        Me.BTN_DeselectAll.Name = "BTN_DeselectAll"
        Me.BTN_DeselectAll.Size = New System.Drawing.Size(77, 24)
        Me.BTN_DeselectAll.TabIndex = 5
        Me.BTN_DeselectAll.Text = "Deselect All"
        Me.BTN_DeselectAll.UseVisualStyleBackColor = True
        '
        'LBL_GraphParamsInfo
        '
        Me.LBL_GraphParamsInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_GraphParamsInfo.Location = New System.Drawing.Point(26, 438)
        Me.LBL_GraphParamsInfo.Name = "LBL_GraphParamsInfo"
        Me.LBL_GraphParamsInfo.Size = New System.Drawing.Size(480, 31)
        Me.LBL_GraphParamsInfo.TabIndex = 6
        Me.LBL_GraphParamsInfo.Text = "The parameters selected here will be those that are shown in the corresponding ri" &
    "ght-click menu list when Graphing from the Workspace."
        '
        'LST_Components
        '
        Me.LST_Components.FormattingEnabled = True
        Me.LST_Components.Location = New System.Drawing.Point(18, 37)
        Me.LST_Components.Margin = New System.Windows.Forms.Padding(2)
        Me.LST_Components.Name = "LST_Components"
        Me.LST_Components.SelectedIndexLast = 0
        Me.LST_Components.Size = New System.Drawing.Size(164, 368)
        Me.LST_Components.TabIndex = 1
        '
        'LST_GraphParams
        '
        Me.LST_GraphParams.FormattingEnabled = True
        Me.LST_GraphParams.Location = New System.Drawing.Point(206, 37)
        Me.LST_GraphParams.Margin = New System.Windows.Forms.Padding(2)
        Me.LST_GraphParams.Name = "LST_GraphParams"
        Me.LST_GraphParams.SelectedIndexLast = 0
        Me.LST_GraphParams.Size = New System.Drawing.Size(309, 364)
        Me.LST_GraphParams.TabIndex = 0
        '
        'OptionsParamGraphs_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LBL_GraphParamsInfo)
        Me.Controls.Add(Me.BTN_DeselectAll)
        Me.Controls.Add(Me.BTN_SelectAll)
        Me.Controls.Add(Me.LBL_GraphParams)
        Me.Controls.Add(Me.LBL_Components)
        Me.Controls.Add(Me.LST_Components)
        Me.Controls.Add(Me.LST_GraphParams)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "OptionsParamGraphs_UC"
        Me.Size = New System.Drawing.Size(631, 487)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LST_GraphParams As RENVEVIACheckedListBox
    Friend WithEvents LST_Components As RENVEVIAListBox
    Friend WithEvents LBL_Components As System.Windows.Forms.Label
    Friend WithEvents LBL_GraphParams As System.Windows.Forms.Label
    Friend WithEvents BTN_SelectAll As System.Windows.Forms.Button
    Friend WithEvents BTN_DeselectAll As System.Windows.Forms.Button
    Friend WithEvents LBL_GraphParamsInfo As System.Windows.Forms.Label
End Class
