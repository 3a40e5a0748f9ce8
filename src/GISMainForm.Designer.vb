<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GISMainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GISMainForm))
        Me.AddFileButton = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.GISFileGrid = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.RemoveFile = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_Help = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.GISFileGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'AddFileButton
        '
        Me.AddFileButton.Image = My.Resources.Resources.aft16_db_add
        Me.AddFileButton.Location = New System.Drawing.Point(3, 3)
        Me.AddFileButton.Name = "AddFileButton"
        Me.AddFileButton.Size = New System.Drawing.Size(95, 24)
        Me.AddFileButton.TabIndex = 1
        Me.AddFileButton.Text = "  Add File..."
        Me.AddFileButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AddFileButton.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.CancelBtn.Location = New System.Drawing.Point(107, 6)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(95, 24)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = " Close"
        Me.CancelBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'ImportButton
        '
        Me.ImportButton.Enabled = False
        Me.ImportButton.Image = My.Resources.Resources.aft16_load2
        Me.ImportButton.Location = New System.Drawing.Point(6, 6)
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.Size = New System.Drawing.Size(95, 24)
        Me.ImportButton.TabIndex = 3
        Me.ImportButton.Text = "  Import"
        Me.ImportButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'GISFileGrid
        '
        Me.GISFileGrid.AutoGenerateColumns = False
        Me.GISFileGrid.Cols = 5
        Me.GISFileGrid.ColumnInfo = resources.GetString("GISFileGrid.ColumnInfo")
        Me.GISFileGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GISFileGrid.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GISFileGrid.ExtendLastCol = True
        Me.GISFileGrid.FixedCols = 0
        Me.GISFileGrid.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GISFileGrid.Location = New System.Drawing.Point(0, 30)
        Me.GISFileGrid.Name = "GISFileGrid"
        Me.GISFileGrid.NodeClosedPicture = Nothing
        Me.GISFileGrid.NodeOpenPicture = Nothing
        Me.GISFileGrid.OutlineCol = -1
        Me.GISFileGrid.Rows = 1
        Me.GISFileGrid.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.GISFileGrid.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GISFileGrid.ShowCellLabels = True
        Me.GISFileGrid.Size = New System.Drawing.Size(396, 396)
        Me.GISFileGrid.TabIndex = 4
        Me.GISFileGrid.TreeColor = System.Drawing.Color.DarkGray
        '
        'RemoveFile
        '
        Me.RemoveFile.Enabled = False
        Me.RemoveFile.Image = My.Resources.Resources.aft16_Delete
        Me.RemoveFile.Location = New System.Drawing.Point(104, 3)
        Me.RemoveFile.Name = "RemoveFile"
        Me.RemoveFile.Size = New System.Drawing.Size(95, 24)
        Me.RemoveFile.TabIndex = 5
        Me.RemoveFile.Text = "Remove File"
        Me.RemoveFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RemoveFile.UseVisualStyleBackColor = True
        '
        'btn_Help
        '
        Me.btn_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Help.Image = My.Resources.Resources.aft16_Help
        Me.btn_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Help.Location = New System.Drawing.Point(319, 6)
        Me.btn_Help.Name = "btn_Help"
        Me.btn_Help.Size = New System.Drawing.Size(69, 24)
        Me.btn_Help.TabIndex = 22
        Me.btn_Help.Text = "   Help"
        Me.btn_Help.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GISFileGrid)
        Me.Panel1.Controls.Add(Me.AddFileButton)
        Me.Panel1.Controls.Add(Me.RemoveFile)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(396, 426)
        Me.Panel1.TabIndex = 25
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ImportButton)
        Me.Panel2.Controls.Add(Me.CancelBtn)
        Me.Panel2.Controls.Add(Me.btn_Help)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 426)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(396, 35)
        Me.Panel2.TabIndex = 26
        '
        'GISMainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(396, 461)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GISMainForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select GIS Files to Import"
        CType(Me.GISFileGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AddFileButton As Button
    Friend WithEvents CancelBtn As Button
    Friend WithEvents ImportButton As Button
    Friend WithEvents GISFileGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents RemoveFile As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btn_Help As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
End Class
