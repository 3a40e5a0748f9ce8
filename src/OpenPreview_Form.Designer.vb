<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenPreview_Form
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
        Dim EnvironmentSpecialFolderNode1 As DevExpress.XtraDialogs.FileExplorerExtensions.EnvironmentSpecialFolderNode = New DevExpress.XtraDialogs.FileExplorerExtensions.EnvironmentSpecialFolderNode()
        Dim NavigationBinding1 As DevExpress.XtraDialogs.NavigationBinding = New DevExpress.XtraDialogs.NavigationBinding()
        Dim NavigationBinding2 As DevExpress.XtraDialogs.NavigationBinding = New DevExpress.XtraDialogs.NavigationBinding()
        Dim NavigationBinding3 As DevExpress.XtraDialogs.NavigationBinding = New DevExpress.XtraDialogs.NavigationBinding()
        Me.Ext_TreeList = New DevExpress.XtraDialogs.FileExplorerExtensions.TreeListExtension()
        Me.TreeList1 = New DevExpress.XtraTreeList.TreeList()
        Me.Ext_grd = New DevExpress.XtraDialogs.FileExplorerExtensions.GridControlExtension()
        Me.grd_Files = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Ext_BreadCrumb = New DevExpress.XtraDialogs.FileExplorerExtensions.BreadCrumbExtension()
        Me.BreadCrumbEdit1 = New DevExpress.XtraEditors.BreadCrumbEdit()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_Open = New System.Windows.Forms.Button()
        Me.pnl_top = New System.Windows.Forms.Panel()
        Me.pnl_folders = New DevExpress.XtraEditors.SidePanel()
        Me.pnl_bread = New DevExpress.XtraEditors.SidePanel()
        Me.FileExplorerAssistant1 = New DevExpress.XtraDialogs.FileExplorerAssistant(Me.components)
        Me.pnl_buttons = New System.Windows.Forms.Panel()
        Me.pnl_button = New System.Windows.Forms.Panel()
        CType(Me.Ext_TreeList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ext_grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd_Files, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ext_BreadCrumb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BreadCrumbEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_top.SuspendLayout()
        Me.pnl_folders.SuspendLayout()
        Me.pnl_bread.SuspendLayout()
        CType(Me.FileExplorerAssistant1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_buttons.SuspendLayout()
        Me.pnl_button.SuspendLayout()
        Me.SuspendLayout()
        '
        'Ext_TreeList
        '
        Me.Ext_TreeList.Control = Me.TreeList1
        Me.Ext_TreeList.CurrentPath = "C:\Users\Sam\Documents"
        Me.Ext_TreeList.IconSize = New System.Drawing.Size(16, 16)
        Me.Ext_TreeList.RootNodes.Add(EnvironmentSpecialFolderNode1)
        '
        'TreeList1
        '
        Me.TreeList1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList1.Location = New System.Drawing.Point(0, 0)
        Me.TreeList1.Name = "TreeList1"
        Me.TreeList1.Size = New System.Drawing.Size(430, 112)
        Me.TreeList1.TabIndex = 0
        '
        'Ext_grd
        '
        Me.Ext_grd.Control = Me.grd_Files
        Me.Ext_grd.CurrentPath = "C:\Users\Sam\Documents"
        Me.Ext_grd.IconSize = New System.Drawing.Size(16, 16)
        Me.Ext_grd.SupportMultiDottedExtensions = True
        '
        'grd_Files
        '
        Me.grd_Files.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd_Files.Location = New System.Drawing.Point(0, 139)
        Me.grd_Files.MainView = Me.GridView1
        Me.grd_Files.Name = "grd_Files"
        Me.grd_Files.Size = New System.Drawing.Size(430, 294)
        Me.grd_Files.TabIndex = 5
        Me.grd_Files.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.grd_Files
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        '
        'Ext_BreadCrumb
        '
        Me.Ext_BreadCrumb.Control = Me.BreadCrumbEdit1
        Me.Ext_BreadCrumb.CurrentPath = "C:\Users\Sam\Documents"
        '
        'BreadCrumbEdit1
        '
        Me.BreadCrumbEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BreadCrumbEdit1.Location = New System.Drawing.Point(0, 3)
        Me.BreadCrumbEdit1.Name = "BreadCrumbEdit1"
        Me.BreadCrumbEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BreadCrumbEdit1.Size = New System.Drawing.Size(430, 20)
        Me.BreadCrumbEdit1.TabIndex = 0
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancel.Location = New System.Drawing.Point(78, 12)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_Open
        '
        Me.btn_Open.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Open.Location = New System.Drawing.Point(0, 12)
        Me.btn_Open.Name = "btn_Open"
        Me.btn_Open.Size = New System.Drawing.Size(75, 23)
        Me.btn_Open.TabIndex = 8
        Me.btn_Open.Text = "Load"
        Me.btn_Open.UseVisualStyleBackColor = True
        '
        'pnl_top
        '
        Me.pnl_top.Controls.Add(Me.grd_Files)
        Me.pnl_top.Controls.Add(Me.pnl_folders)
        Me.pnl_top.Controls.Add(Me.pnl_bread)
        Me.pnl_top.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_top.Location = New System.Drawing.Point(0, 0)
        Me.pnl_top.Name = "pnl_top"
        Me.pnl_top.Size = New System.Drawing.Size(430, 433)
        Me.pnl_top.TabIndex = 9
        '
        'pnl_folders
        '
        Me.pnl_folders.Controls.Add(Me.TreeList1)
        Me.pnl_folders.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_folders.Location = New System.Drawing.Point(0, 26)
        Me.pnl_folders.Name = "pnl_folders"
        Me.pnl_folders.Size = New System.Drawing.Size(430, 113)
        Me.pnl_folders.TabIndex = 3
        '
        'pnl_bread
        '
        Me.pnl_bread.AllowResize = False
        Me.pnl_bread.Controls.Add(Me.BreadCrumbEdit1)
        Me.pnl_bread.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_bread.Location = New System.Drawing.Point(0, 0)
        Me.pnl_bread.Name = "pnl_bread"
        Me.pnl_bread.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.pnl_bread.Size = New System.Drawing.Size(430, 26)
        Me.pnl_bread.TabIndex = 4
        '
        'FileExplorerAssistant1
        '
        Me.FileExplorerAssistant1.Extensions.Add(Me.Ext_BreadCrumb)
        Me.FileExplorerAssistant1.Extensions.Add(Me.Ext_TreeList)
        Me.FileExplorerAssistant1.Extensions.Add(Me.Ext_grd)
        NavigationBinding1.Source = Me.Ext_TreeList
        NavigationBinding1.Target = Me.Ext_grd
        NavigationBinding2.Source = Me.Ext_BreadCrumb
        NavigationBinding2.Target = Me.Ext_grd
        NavigationBinding3.Source = Me.Ext_grd
        NavigationBinding3.Target = Me.Ext_BreadCrumb
        Me.FileExplorerAssistant1.NavigationBindings.Add(NavigationBinding1)
        Me.FileExplorerAssistant1.NavigationBindings.Add(NavigationBinding2)
        Me.FileExplorerAssistant1.NavigationBindings.Add(NavigationBinding3)
        '
        'pnl_buttons
        '
        Me.pnl_buttons.Controls.Add(Me.pnl_button)
        Me.pnl_buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_buttons.Location = New System.Drawing.Point(0, 433)
        Me.pnl_buttons.Name = "pnl_buttons"
        Me.pnl_buttons.Size = New System.Drawing.Size(430, 48)
        Me.pnl_buttons.TabIndex = 11
        '
        'pnl_button
        '
        Me.pnl_button.Controls.Add(Me.btn_Open)
        Me.pnl_button.Controls.Add(Me.btn_Cancel)
        Me.pnl_button.Location = New System.Drawing.Point(139, 0)
        Me.pnl_button.Name = "pnl_button"
        Me.pnl_button.Size = New System.Drawing.Size(154, 42)
        Me.pnl_button.TabIndex = 10
        '
        'OpenPreview_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(430, 481)
        Me.Controls.Add(Me.pnl_top)
        Me.Controls.Add(Me.pnl_buttons)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpenPreview_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Open Preview"
        CType(Me.Ext_TreeList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ext_grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd_Files, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ext_BreadCrumb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BreadCrumbEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_top.ResumeLayout(False)
        Me.pnl_folders.ResumeLayout(False)
        Me.pnl_bread.ResumeLayout(False)
        CType(Me.FileExplorerAssistant1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_buttons.ResumeLayout(False)
        Me.pnl_button.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_Cancel As Button
    Friend WithEvents btn_Open As Button
    Friend WithEvents pnl_top As Panel
    Friend WithEvents grd_Files As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pnl_folders As DevExpress.XtraEditors.SidePanel
    Friend WithEvents TreeList1 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents pnl_bread As DevExpress.XtraEditors.SidePanel
    Friend WithEvents BreadCrumbEdit1 As DevExpress.XtraEditors.BreadCrumbEdit
    Friend WithEvents Ext_TreeList As DevExpress.XtraDialogs.FileExplorerExtensions.TreeListExtension
    Friend WithEvents Ext_grd As DevExpress.XtraDialogs.FileExplorerExtensions.GridControlExtension
    Friend WithEvents Ext_BreadCrumb As DevExpress.XtraDialogs.FileExplorerExtensions.BreadCrumbExtension
    Friend WithEvents FileExplorerAssistant1 As DevExpress.XtraDialogs.FileExplorerAssistant
    Friend WithEvents pnl_buttons As Panel
    Friend WithEvents pnl_button As Panel
End Class
