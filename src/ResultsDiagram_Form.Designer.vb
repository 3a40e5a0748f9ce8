<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ResultsDiagram_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResultsDiagram_Form))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.AftTrackBar3 = New CodeBase.AFTTrackBar()
        Me.BTN_Copy = New System.Windows.Forms.Button()
        Me.BTN_Print = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.GoView1 = New CodeBase.AFTDiagram()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AftTrackBar3)
        Me.Panel1.Controls.Add(Me.BTN_Copy)
        Me.Panel1.Controls.Add(Me.BTN_Print)
        Me.Panel1.Controls.Add(Me.BTN_Close)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(623, 70)
        Me.Panel1.TabIndex = 0
        '
        'AftTrackBar3
        '
        Me.AftTrackBar3.BackColor = System.Drawing.Color.Transparent
        Me.AftTrackBar3.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.AftTrackBar3.ColorScheme = CodeBase.AFTTrackBar.ColorSchemes.none
        Me.AftTrackBar3.ColorThumbInner = System.Drawing.Color.Black
        Me.AftTrackBar3.ColorThumbOuter = System.Drawing.Color.Black
        Me.AftTrackBar3.ColorThumbPen = System.Drawing.Color.Black
        Me.AftTrackBar3.LargeChange = CType(1UI, UInteger)
        Me.AftTrackBar3.Location = New System.Drawing.Point(231, 16)
        Me.AftTrackBar3.Maximum = 1
        Me.AftTrackBar3.Name = "AftTrackBar3"
        Me.AftTrackBar3.Size = New System.Drawing.Size(32, 11)
        Me.AftTrackBar3.SmallChange = CType(1UI, UInteger)
        Me.AftTrackBar3.TabIndex = 0
        Me.AftTrackBar3.Text = "AftTrackBar3"
        Me.AftTrackBar3.ThumbRoundRectSize = New System.Drawing.Size(1, 1)
        Me.AftTrackBar3.ThumbSize = 13
        Me.AftTrackBar3.Value = 0
        Me.AftTrackBar3.Visible = False
        '
        'BTN_Copy
        '
        Me.BTN_Copy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Copy.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.BTN_Copy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Copy.Location = New System.Drawing.Point(320, 12)
        Me.BTN_Copy.Name = "BTN_Copy"
        Me.BTN_Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Copy.Size = New System.Drawing.Size(93, 45)
        Me.BTN_Copy.TabIndex = 1
        Me.BTN_Copy.Text = "Copy Diagram"
        Me.BTN_Copy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Copy.UseVisualStyleBackColor = False
        '
        'BTN_Print
        '
        Me.BTN_Print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Print.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Print.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Print.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Print.Image = My.Resources.Resources.aft16_Print
        Me.BTN_Print.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Print.Location = New System.Drawing.Point(419, 12)
        Me.BTN_Print.Name = "BTN_Print"
        Me.BTN_Print.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Print.Size = New System.Drawing.Size(93, 45)
        Me.BTN_Print.TabIndex = 2
        Me.BTN_Print.Text = "&Print Diagram"
        Me.BTN_Print.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Print.UseVisualStyleBackColor = False
        '
        'BTN_Close
        '
        Me.BTN_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.ti_tb_P_Delete
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_Close.Location = New System.Drawing.Point(518, 12)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(93, 45)
        Me.BTN_Close.TabIndex = 3
        Me.BTN_Close.Text = "&Close"
        Me.BTN_Close.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'GoView1
        '
        Me.GoView1.AFTLastSelection = Nothing
        Me.GoView1.AFTPipeDrawStyle = CodeBase.AFTDiagram.AFTPipeDrawStyleEnum.line
        Me.GoView1.AllowCopy = False
        Me.GoView1.AllowDragOut = False
        Me.GoView1.ArrowMoveLarge = 10.0!
        Me.GoView1.ArrowMoveSmall = 1.0!
        Me.GoView1.BackColor = System.Drawing.Color.White
        Me.GoView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GoView1.GridOriginRelative = True
        Me.GoView1.GridUnboundedSpots = 0
        Me.GoView1.LastDocPosition = CType(resources.GetObject("GoView1.LastDocPosition"), System.Drawing.PointF)
        Me.GoView1.LastDocScale = 1.0!
        Me.GoView1.Location = New System.Drawing.Point(0, 70)
        Me.GoView1.Name = "GoView1"
        Me.GoView1.PrintsViewObjects = True
        Me.GoView1.Size = New System.Drawing.Size(623, 442)
        Me.GoView1.TabIndex = 1
        Me.GoView1.Text = "GoView1"
        '
        'ResultsDiagramForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(623, 512)
        Me.ControlBox = False
        Me.Controls.Add(Me.GoView1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ResultsDiagramForm"
        Me.ShowInTaskbar = False
        Me.Text = "ResultsDiagram"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GoView1 As AFTDiagram
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Public WithEvents BTN_Copy As Windows.Forms.Button
    Public WithEvents BTN_Print As Windows.Forms.Button
    Public WithEvents BTN_Close As Windows.Forms.Button
    Friend WithEvents AftTrackBar3 As AFTTrackBar
End Class
