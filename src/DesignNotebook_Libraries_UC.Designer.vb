<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignNotebook_Libraries_UC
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
        Me.TREE_UsedLibraries = New DevExpress.XtraTreeList.TreeList()
        Me.LBL_UsedLibraries = New System.Windows.Forms.Label()
        Me.CHK_SaveLibraries = New System.Windows.Forms.CheckBox()
        CType(Me.TREE_UsedLibraries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TREE_UsedLibraries
        '
        Me.TREE_UsedLibraries.Location = New System.Drawing.Point(3, 23)
        Me.TREE_UsedLibraries.Name = "TREE_UsedLibraries"
        Me.TREE_UsedLibraries.OptionsMenu.EnableColumnMenu = False
        Me.TREE_UsedLibraries.OptionsMenu.EnableFooterMenu = False
        Me.TREE_UsedLibraries.OptionsMenu.EnableNodeMenu = False
        Me.TREE_UsedLibraries.OptionsMenu.ShowAutoFilterRowItem = False
        Me.TREE_UsedLibraries.OptionsMenu.ShowExpandCollapseItems = False
        Me.TREE_UsedLibraries.Size = New System.Drawing.Size(626, 339)
        Me.TREE_UsedLibraries.TabIndex = 70
        '
        'LBL_UsedLibraries
        '
        Me.LBL_UsedLibraries.AutoSize = True
        Me.LBL_UsedLibraries.Location = New System.Drawing.Point(0, 7)
        Me.LBL_UsedLibraries.Name = "LBL_UsedLibraries"
        Me.LBL_UsedLibraries.Size = New System.Drawing.Size(120, 13)
        Me.LBL_UsedLibraries.TabIndex = 71
        Me.LBL_UsedLibraries.Text = "Libraries Used in Model:"
        '
        'CHK_SaveLibraries
        '
        Me.CHK_SaveLibraries.AutoSize = True
        Me.CHK_SaveLibraries.Location = New System.Drawing.Point(445, 5)
        Me.CHK_SaveLibraries.Name = "CHK_SaveLibraries"
        Me.CHK_SaveLibraries.Size = New System.Drawing.Size(184, 17)
        Me.CHK_SaveLibraries.TabIndex = 72
        Me.CHK_SaveLibraries.Text = "Save Used Libraries to Model File"
        Me.CHK_SaveLibraries.UseVisualStyleBackColor = True
        '
        'DesignNotebook_Libraries_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CHK_SaveLibraries)
        Me.Controls.Add(Me.LBL_UsedLibraries)
        Me.Controls.Add(Me.TREE_UsedLibraries)
        Me.MaximumSize = New System.Drawing.Size(632, 365)
        Me.MinimumSize = New System.Drawing.Size(632, 365)
        Me.Name = "DesignNotebook_Libraries_UC"
        Me.Size = New System.Drawing.Size(632, 365)
        CType(Me.TREE_UsedLibraries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TREE_UsedLibraries As DevExpress.XtraTreeList.TreeList
    Friend WithEvents LBL_UsedLibraries As Label
    Friend WithEvents CHK_SaveLibraries As CheckBox
End Class
