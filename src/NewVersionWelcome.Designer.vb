<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewVersionWelcome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewVersionWelcome))
        Me.NavBarGroupControlContainer1 = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.CHK_ShowOnStart = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Banner = New System.Windows.Forms.PictureBox()
        Me.PNL_Buttons = New System.Windows.Forms.Panel()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BackstageViewControl1 = New DevExpress.XtraBars.Ribbon.BackstageViewControl()
        Me.BackstageViewItemSeparator1 = New DevExpress.XtraBars.Ribbon.BackstageViewItemSeparator()
        Me.AccordionControlElement2 = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.BackstageViewClientControl1 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.BackstageViewTabItem1 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewTabItem2 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.BackstageViewClientControl2 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.BackstageViewClientControl3 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.BackstageViewTabItem3 = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Banner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Buttons.SuspendLayout()
        CType(Me.BackstageViewControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NavBarGroupControlContainer1
        '
        Me.NavBarGroupControlContainer1.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.NavBarGroupControlContainer1.Appearance.Options.UseBackColor = True
        Me.NavBarGroupControlContainer1.Name = "NavBarGroupControlContainer1"
        Me.NavBarGroupControlContainer1.Size = New System.Drawing.Size(471, 264)
        Me.NavBarGroupControlContainer1.TabIndex = 0
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "NavBarGroup1"
        Me.NavBarGroup1.ControlContainer = Me.NavBarGroupControlContainer1
        Me.NavBarGroup1.GroupClientHeight = 80
        Me.NavBarGroup1.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'CHK_ShowOnStart
        '
        Me.CHK_ShowOnStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CHK_ShowOnStart.AutoSize = True
        Me.CHK_ShowOnStart.Checked = True
        Me.CHK_ShowOnStart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowOnStart.Location = New System.Drawing.Point(13, 15)
        Me.CHK_ShowOnStart.Name = "CHK_ShowOnStart"
        Me.CHK_ShowOnStart.Size = New System.Drawing.Size(206, 17)
        Me.CHK_ShowOnStart.TabIndex = 3
        Me.CHK_ShowOnStart.Text = "Show this window when Fathom starts"
        Me.CHK_ShowOnStart.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Banner, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PNL_Buttons, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BackstageViewControl1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1129, 718)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'Banner
        '
        Me.Banner.BackColor = System.Drawing.Color.Transparent
        Me.Banner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Banner.Image = CType(resources.GetObject("Banner.Image"), System.Drawing.Image)
        Me.Banner.Location = New System.Drawing.Point(1, 1)
        Me.Banner.Margin = New System.Windows.Forms.Padding(0)
        Me.Banner.Name = "Banner"
        Me.Banner.Size = New System.Drawing.Size(1127, 75)
        Me.Banner.TabIndex = 2
        Me.Banner.TabStop = False
        '
        'PNL_Buttons
        '
        Me.PNL_Buttons.Controls.Add(Me.BTN_OK)
        Me.PNL_Buttons.Controls.Add(Me.CHK_ShowOnStart)
        Me.PNL_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_Buttons.Location = New System.Drawing.Point(4, 670)
        Me.PNL_Buttons.Name = "PNL_Buttons"
        Me.PNL_Buttons.Size = New System.Drawing.Size(1121, 44)
        Me.PNL_Buttons.TabIndex = 3
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_OK.Location = New System.Drawing.Point(966, 6)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(143, 33)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'BackstageViewControl1
        '
        Me.BackstageViewControl1.Appearance.BackColor = System.Drawing.Color.Black
        Me.BackstageViewControl1.Appearance.ForeColor = System.Drawing.Color.White
        Me.BackstageViewControl1.Appearance.Options.UseBackColor = True
        Me.BackstageViewControl1.Appearance.Options.UseForeColor = True
        Me.BackstageViewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackstageViewControl1.Items.AddRange(New DevExpress.XtraBars.Ribbon.BackstageViewItemBase() {Me.BackstageViewItemSeparator1})
        Me.BackstageViewControl1.Location = New System.Drawing.Point(1, 77)
        Me.BackstageViewControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.BackstageViewControl1.Name = "BackstageViewControl1"
        Me.BackstageViewControl1.PaintStyle = DevExpress.XtraBars.Ribbon.BackstageViewPaintStyle.Skin
        Me.BackstageViewControl1.Size = New System.Drawing.Size(1127, 589)
        Me.BackstageViewControl1.TabIndex = 4
        Me.BackstageViewControl1.Text = "BackstageViewControl1"
        Me.BackstageViewControl1.VisibleInDesignTime = True
        '
        'BackstageViewItemSeparator1
        '
        Me.BackstageViewItemSeparator1.Name = "BackstageViewItemSeparator1"
        '
        'AccordionControlElement2
        '
        Me.AccordionControlElement2.Appearance.Normal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.AccordionControlElement2.Appearance.Normal.Options.UseFont = True
        Me.AccordionControlElement2.Name = "AccordionControlElement2"
        Me.AccordionControlElement2.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.AccordionControlElement2.Text = "Element1"
        '
        'BackstageViewClientControl1
        '
        Me.BackstageViewClientControl1.Location = New System.Drawing.Point(210, 0)
        Me.BackstageViewClientControl1.Name = "BackstageViewClientControl1"
        Me.BackstageViewClientControl1.Size = New System.Drawing.Size(376, 412)
        Me.BackstageViewClientControl1.TabIndex = 1
        '
        'BackstageViewTabItem1
        '
        Me.BackstageViewTabItem1.Caption = "BackstageViewTabItem1"
        Me.BackstageViewTabItem1.ContentControl = Me.BackstageViewClientControl1
        Me.BackstageViewTabItem1.Name = "BackstageViewTabItem1"
        '
        'BackstageViewTabItem2
        '
        Me.BackstageViewTabItem2.Caption = "Welcome"
        Me.BackstageViewTabItem2.ContentControl = Nothing
        Me.BackstageViewTabItem2.Name = "BackstageViewTabItem2"
        '
        'BackstageViewClientControl2
        '
        Me.BackstageViewClientControl2.Location = New System.Drawing.Point(97, 0)
        Me.BackstageViewClientControl2.Name = "BackstageViewClientControl2"
        Me.BackstageViewClientControl2.Size = New System.Drawing.Size(1030, 571)
        Me.BackstageViewClientControl2.TabIndex = 1
        '
        'BackstageViewClientControl3
        '
        Me.BackstageViewClientControl3.Location = New System.Drawing.Point(171, 0)
        Me.BackstageViewClientControl3.Name = "BackstageViewClientControl3"
        Me.BackstageViewClientControl3.Size = New System.Drawing.Size(956, 571)
        Me.BackstageViewClientControl3.TabIndex = 1
        '
        'BackstageViewTabItem3
        '
        Me.BackstageViewTabItem3.Caption = "BackstageViewTabItem3"
        Me.BackstageViewTabItem3.ContentControl = Me.BackstageViewClientControl3
        Me.BackstageViewTabItem3.Name = "BackstageViewTabItem3"
        '
        'NewVersionWelcome
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.BTN_OK
        Me.ClientSize = New System.Drawing.Size(1129, 718)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "NewVersionWelcome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "NewVersionWelcome_B"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.Banner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Buttons.ResumeLayout(False)
        Me.PNL_Buttons.PerformLayout()
        CType(Me.BackstageViewControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents CHK_ShowOnStart As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Banner As PictureBox
    Friend WithEvents PNL_Buttons As Panel
    Friend WithEvents BTN_OK As Button
    Friend WithEvents AccordionControlElement2 As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents BackstageViewClientControl1 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents BackstageViewTabItem1 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewControl1 As DevExpress.XtraBars.Ribbon.BackstageViewControl
    Friend WithEvents BackstageViewItemSeparator1 As DevExpress.XtraBars.Ribbon.BackstageViewItemSeparator
    Friend WithEvents BackstageViewTabItem2 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl2 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents BackstageViewClientControl3 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents BackstageViewTabItem3 As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
End Class
