<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DBExport_PipeJctForCosts_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BTN_Export = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.MNU_GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GRD_DisplayOrder = New CodeBase.RENVEVIAGrid()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        CType(Me.GRD_DisplayOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_Export
        '
        Me.BTN_Export.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Export.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Export.Image = My.Resources.Resources.aft16_Export_Excel
        Me.BTN_Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Export.Location = New System.Drawing.Point(357, 8)
        Me.BTN_Export.Name = "BTN_Export"
        Me.BTN_Export.Size = New System.Drawing.Size(75, 27)
        Me.BTN_Export.TabIndex = 1
        Me.BTN_Export.Text = "     Export"
        Me.BTN_Export.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(438, 8)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 27)
        Me.BTN_Cancel.TabIndex = 2
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'MNU_GridContextMenu
        '
        Me.MNU_GridContextMenu.Name = "MNU_HeaderMenu"
        Me.MNU_GridContextMenu.ShowCheckMargin = True
        Me.MNU_GridContextMenu.ShowImageMargin = False
        Me.MNU_GridContextMenu.Size = New System.Drawing.Size(61, 4)
        '
        'GRD_DisplayOrder
        '
        Me.GRD_DisplayOrder.AllowBigSelection = False
        Me.GRD_DisplayOrder.AllowSelection = False
        Me.GRD_DisplayOrder.Cols = 0
        Me.GRD_DisplayOrder.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.GRD_DisplayOrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_DisplayOrder.FixedCols = 0
        Me.GRD_DisplayOrder.GridCollapsed = True
        Me.GRD_DisplayOrder.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_DisplayOrder.Location = New System.Drawing.Point(10, 10)
        Me.GRD_DisplayOrder.MouseDownCol = 0
        Me.GRD_DisplayOrder.MouseDownRow = 0
        Me.GRD_DisplayOrder.Name = "GRD_DisplayOrder"
        Me.GRD_DisplayOrder.NodeClosedPicture = Nothing
        Me.GRD_DisplayOrder.NodeOpenPicture = Nothing
        Me.GRD_DisplayOrder.OutlineCol = -1
        Me.GRD_DisplayOrder.Size = New System.Drawing.Size(514, 384)
        Me.GRD_DisplayOrder.TabIndex = 0
        Me.GRD_DisplayOrder.TreeColor = System.Drawing.Color.DarkGray
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.BTN_Export)
        Me.pnlButtons.Controls.Add(Me.BTN_Cancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(10, 394)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(514, 34)
        Me.pnlButtons.TabIndex = 3
        '
        'ExcelPipeCostExportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(534, 438)
        Me.ControlBox = False
        Me.Controls.Add(Me.GRD_DisplayOrder)
        Me.Controls.Add(Me.pnlButtons)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExcelPipeCostExportForm"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Excel Export"
        CType(Me.GRD_DisplayOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BTN_Export As System.Windows.Forms.Button
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents MNU_GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GRD_DisplayOrder As CodeBase.RENVEVIAGrid
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
End Class
