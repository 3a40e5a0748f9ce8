<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferCNF_Form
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
        Me.Panel = New System.Windows.Forms.Panel()
        Me.BTN_BrowseImport = New System.Windows.Forms.Button()
        Me.TXT_Path = New System.Windows.Forms.TextBox()
        Me.chkIso = New System.Windows.Forms.CheckBox()
        Me.DIAG_Save = New System.Windows.Forms.SaveFileDialog()
        Me.DIAG_Open = New System.Windows.Forms.OpenFileDialog()
        Me.grdCNFObjects = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.lstPoints = New System.Windows.Forms.ListBox()
        Me.lstProperties = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkObjsWithPoints = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Panel.SuspendLayout()
        CType(Me.grdCNFObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.BTN_BrowseImport)
        Me.Panel.Controls.Add(Me.TXT_Path)
        Me.Panel.Location = New System.Drawing.Point(12, 8)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(765, 28)
        Me.Panel.TabIndex = 0
        '
        'BTN_BrowseImport
        '
        Me.BTN_BrowseImport.Location = New System.Drawing.Point(415, 3)
        Me.BTN_BrowseImport.Name = "BTN_BrowseImport"
        Me.BTN_BrowseImport.Size = New System.Drawing.Size(28, 20)
        Me.BTN_BrowseImport.TabIndex = 1
        Me.BTN_BrowseImport.Text = "..."
        '
        'TXT_Path
        '
        Me.TXT_Path.Location = New System.Drawing.Point(3, 3)
        Me.TXT_Path.Name = "TXT_Path"
        Me.TXT_Path.Size = New System.Drawing.Size(406, 20)
        Me.TXT_Path.TabIndex = 0
        '
        'chkIso
        '
        Me.chkIso.AutoSize = True
        Me.chkIso.Location = New System.Drawing.Point(14, 320)
        Me.chkIso.Name = "chkIso"
        Me.chkIso.Size = New System.Drawing.Size(143, 17)
        Me.chkIso.TabIndex = 9
        Me.chkIso.Text = "Import Into Isometric Grid"
        Me.chkIso.UseVisualStyleBackColor = True
        '
        'DIAG_Open
        '
        Me.DIAG_Open.FileName = "OpenFileDialog1"
        '
        'grdCNFObjects
        '
        Me.grdCNFObjects.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.grdCNFObjects.ColumnInfo = "10,1,0,0,0,110,Columns:"
        Me.grdCNFObjects.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.grdCNFObjects.ExtendLastCol = True
        Me.grdCNFObjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdCNFObjects.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.grdCNFObjects.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.grdCNFObjects.Location = New System.Drawing.Point(12, 62)
        Me.grdCNFObjects.Name = "grdCNFObjects"
        Me.grdCNFObjects.NodeClosedPicture = Nothing
        Me.grdCNFObjects.NodeOpenPicture = Nothing
        Me.grdCNFObjects.OutlineCol = -1
        Me.grdCNFObjects.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.grdCNFObjects.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.grdCNFObjects.Size = New System.Drawing.Size(659, 248)
        Me.grdCNFObjects.TabIndex = 14
        Me.grdCNFObjects.TreeColor = System.Drawing.Color.DarkGray
        '
        'lstPoints
        '
        Me.lstPoints.FormattingEnabled = True
        Me.lstPoints.Location = New System.Drawing.Point(677, 62)
        Me.lstPoints.Name = "lstPoints"
        Me.lstPoints.Size = New System.Drawing.Size(150, 69)
        Me.lstPoints.TabIndex = 4
        '
        'lstProperties
        '
        Me.lstProperties.FormattingEnabled = True
        Me.lstProperties.Location = New System.Drawing.Point(677, 150)
        Me.lstProperties.Name = "lstProperties"
        Me.lstProperties.Size = New System.Drawing.Size(307, 160)
        Me.lstProperties.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(674, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Points 3D"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "PCF Objects"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(677, 134)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Properties"
        '
        'chkObjsWithPoints
        '
        Me.chkObjsWithPoints.AutoSize = True
        Me.chkObjsWithPoints.Checked = True
        Me.chkObjsWithPoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkObjsWithPoints.Location = New System.Drawing.Point(188, 42)
        Me.chkObjsWithPoints.Name = "chkObjsWithPoints"
        Me.chkObjsWithPoints.Size = New System.Drawing.Size(140, 17)
        Me.chkObjsWithPoints.TabIndex = 2
        Me.chkObjsWithPoints.Text = "Objects with Points Only"
        Me.chkObjsWithPoints.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(831, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Points 2D"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(834, 62)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(150, 69)
        Me.ListBox1.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(877, 433)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 24)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Import"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(14, 343)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(141, 17)
        Me.CheckBox1.TabIndex = 11
        Me.CheckBox1.Text = "Combine Pipe Segments"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(14, 366)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(214, 17)
        Me.CheckBox2.TabIndex = 12
        Me.CheckBox2.Text = "Connect Pipe Segements with a Branch"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(163, 320)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox3.TabIndex = 10
        Me.CheckBox3.Text = "Show Grid"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'TransferCNF
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1009, 469)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.chkIso)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.chkObjsWithPoints)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstProperties)
        Me.Controls.Add(Me.lstPoints)
        Me.Controls.Add(Me.grdCNFObjects)
        Me.Controls.Add(Me.Panel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TransferCNF"
        Me.Text = "Piping Component File"
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        CType(Me.grdCNFObjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents TXT_Path As TextBox
    Friend WithEvents DIAG_Save As SaveFileDialog
    Friend WithEvents BTN_BrowseImport As Button
    Friend WithEvents DIAG_Open As OpenFileDialog
    Public WithEvents grdCNFObjects As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lstPoints As ListBox
    Friend WithEvents lstProperties As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents chkObjsWithPoints As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Button1 As Button
    Friend WithEvents chkIso As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
End Class
