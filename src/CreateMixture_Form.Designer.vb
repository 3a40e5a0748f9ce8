<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateMixture_Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		lvwColumnSorter = New CommonSort.ListViewColumnSorter
		LVW_AvailableFluids.ListViewItemSorter = lvwColumnSorter
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BTN_ExportMixture As System.Windows.Forms.Button
	Public WithEvents BTN_ImportMixture As System.Windows.Forms.Button
    Public WithEvents TXT_Check As System.Windows.Forms.TextBox
    Public WithEvents GRD_Data As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TXT_NewMixtureName As System.Windows.Forms.TextBox
	Public WithEvents BTN_MixRemove As System.Windows.Forms.Button
	Public WithEvents BTN_Clear As System.Windows.Forms.Button
	Public WithEvents BTN_Remainder As System.Windows.Forms.Button
	Public WithEvents BTN_Ratio As System.Windows.Forms.Button
	Public WithEvents BTN_SameAs As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LBL_CreateMixtureName As System.Windows.Forms.Label
    Public WithEvents LBL_TotalFractionHeader As System.Windows.Forms.Label
	Public WithEvents LBL_TotalFraction As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents BTN_Search As System.Windows.Forms.Button
	Public WithEvents BTN_AddtoMixture As System.Windows.Forms.Button
	Public WithEvents CMB_Fraction As CodeBase.RENVEVIAComboBox
	Public WithEvents LVW_AvailableFluids As System.Windows.Forms.ListView
	Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents LBL_Fraction As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.BTN_ExportMixture = New System.Windows.Forms.Button
        Me.BTN_ImportMixture = New System.Windows.Forms.Button
        Me.TXT_Check = New System.Windows.Forms.TextBox
        Me.GRD_Data = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.TXT_NewMixtureName = New System.Windows.Forms.TextBox
        Me.BTN_MixRemove = New System.Windows.Forms.Button
        Me.BTN_Clear = New System.Windows.Forms.Button
        Me.BTN_Remainder = New System.Windows.Forms.Button
        Me.BTN_Ratio = New System.Windows.Forms.Button
        Me.BTN_SameAs = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LBL_CreateMixtureName = New System.Windows.Forms.Label
        Me.LBL_TotalFractionHeader = New System.Windows.Forms.Label
        Me.LBL_TotalFraction = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.BTN_Search = New System.Windows.Forms.Button
        Me.BTN_AddtoMixture = New System.Windows.Forms.Button
        Me.CMB_Fraction = New CodeBase.RENVEVIAComboBox
        Me.LVW_AvailableFluids = New System.Windows.Forms.ListView
        Me.Label3 = New System.Windows.Forms.Label
        Me.LBL_Fraction = New System.Windows.Forms.Label
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.Frame2.SuspendLayout()
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.BTN_ExportMixture)
        Me.Frame2.Controls.Add(Me.BTN_ImportMixture)
        Me.Frame2.Controls.Add(Me.TXT_Check)
        Me.Frame2.Controls.Add(Me.GRD_Data)
        Me.Frame2.Controls.Add(Me.TXT_NewMixtureName)
        Me.Frame2.Controls.Add(Me.BTN_MixRemove)
        Me.Frame2.Controls.Add(Me.BTN_Clear)
        Me.Frame2.Controls.Add(Me.BTN_Remainder)
        Me.Frame2.Controls.Add(Me.BTN_Ratio)
        Me.Frame2.Controls.Add(Me.BTN_SameAs)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.LBL_CreateMixtureName)
        Me.Frame2.Controls.Add(Me.LBL_TotalFractionHeader)
        Me.Frame2.Controls.Add(Me.LBL_TotalFraction)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(13, 221)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(641, 285)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Mi&xture Properties"
        '
        'BTN_ExportMixture
        '
        Me.BTN_ExportMixture.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExportMixture.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExportMixture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExportMixture.Location = New System.Drawing.Point(363, 248)
        Me.BTN_ExportMixture.Name = "BTN_ExportMixture"
        Me.BTN_ExportMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExportMixture.Size = New System.Drawing.Size(151, 23)
        Me.BTN_ExportMixture.TabIndex = 9
        Me.BTN_ExportMixture.Text = "Exp&ort Mixture to File..."
        Me.BTN_ExportMixture.UseVisualStyleBackColor = False
        '
        'BTN_ImportMixture
        '
        Me.BTN_ImportMixture.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ImportMixture.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ImportMixture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ImportMixture.Location = New System.Drawing.Point(363, 219)
        Me.BTN_ImportMixture.Name = "BTN_ImportMixture"
        Me.BTN_ImportMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ImportMixture.Size = New System.Drawing.Size(151, 23)
        Me.BTN_ImportMixture.TabIndex = 8
        Me.BTN_ImportMixture.Text = "&Import Mixture from File..."
        Me.BTN_ImportMixture.UseVisualStyleBackColor = False
        '
        'TXT_Check
        '
        Me.TXT_Check.AcceptsReturn = True
        Me.TXT_Check.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Check.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Check.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Check.Location = New System.Drawing.Point(440, 23)
        Me.TXT_Check.MaxLength = 0
        Me.TXT_Check.Name = "TXT_Check"
        Me.TXT_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Check.Size = New System.Drawing.Size(169, 20)
        Me.TXT_Check.TabIndex = 2
        Me.TXT_Check.Text = "Text1"
        Me.TXT_Check.Visible = False
        '
        'GRD_Data
        '
        Me.GRD_Data.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_Data.Cols = 3
        Me.GRD_Data.ColumnInfo = "3,1,0,0,0,95,Columns:1{AllowSorting:False;AllowDragging:False;AllowResizing:False" & _
            ";AllowEditing:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.GRD_Data.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Data.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Data.ExtendLastCol = True
        Me.GRD_Data.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Data.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_Data.Location = New System.Drawing.Point(16, 68)
        Me.GRD_Data.Name = "GRD_Data"
        Me.GRD_Data.NodeClosedPicture = Nothing
        Me.GRD_Data.NodeOpenPicture = Nothing
        Me.GRD_Data.OutlineCol = -1
        Me.GRD_Data.Rows = 21
        Me.GRD_Data.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Data.Size = New System.Drawing.Size(322, 177)
        Me.GRD_Data.TabIndex = 14
        Me.GRD_Data.TreeColor = System.Drawing.Color.DarkGray
        '
        'TXT_NewMixtureName
        '
        Me.TXT_NewMixtureName.AcceptsReturn = True
        Me.TXT_NewMixtureName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_NewMixtureName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_NewMixtureName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_NewMixtureName.Location = New System.Drawing.Point(123, 19)
        Me.TXT_NewMixtureName.MaxLength = 0
        Me.TXT_NewMixtureName.Name = "TXT_NewMixtureName"
        Me.TXT_NewMixtureName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_NewMixtureName.Size = New System.Drawing.Size(256, 20)
        Me.TXT_NewMixtureName.TabIndex = 1
        '
        'BTN_MixRemove
        '
        Me.BTN_MixRemove.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MixRemove.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MixRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MixRemove.Location = New System.Drawing.Point(363, 155)
        Me.BTN_MixRemove.Name = "BTN_MixRemove"
        Me.BTN_MixRemove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MixRemove.Size = New System.Drawing.Size(151, 23)
        Me.BTN_MixRemove.TabIndex = 6
        Me.BTN_MixRemove.Text = "&Remove Component"
        Me.BTN_MixRemove.UseVisualStyleBackColor = False
        '
        'BTN_Clear
        '
        Me.BTN_Clear.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Clear.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Clear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Clear.Location = New System.Drawing.Point(363, 184)
        Me.BTN_Clear.Name = "BTN_Clear"
        Me.BTN_Clear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Clear.Size = New System.Drawing.Size(151, 23)
        Me.BTN_Clear.TabIndex = 7
        Me.BTN_Clear.Text = "&Clear All Components"
        Me.BTN_Clear.UseVisualStyleBackColor = False
        '
        'BTN_Remainder
        '
        Me.BTN_Remainder.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Remainder.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Remainder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Remainder.Location = New System.Drawing.Point(363, 68)
        Me.BTN_Remainder.Name = "BTN_Remainder"
        Me.BTN_Remainder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Remainder.Size = New System.Drawing.Size(151, 23)
        Me.BTN_Remainder.TabIndex = 3
        Me.BTN_Remainder.Text = "Set as Re&mainder"
        Me.BTN_Remainder.UseVisualStyleBackColor = False
        '
        'BTN_Ratio
        '
        Me.BTN_Ratio.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Ratio.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Ratio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Ratio.Location = New System.Drawing.Point(363, 97)
        Me.BTN_Ratio.Name = "BTN_Ratio"
        Me.BTN_Ratio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Ratio.Size = New System.Drawing.Size(151, 23)
        Me.BTN_Ratio.TabIndex = 4
        Me.BTN_Ratio.Text = "Ratio Fractions to &Total 100%"
        Me.BTN_Ratio.UseVisualStyleBackColor = False
        '
        'BTN_SameAs
        '
        Me.BTN_SameAs.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SameAs.Location = New System.Drawing.Point(363, 126)
        Me.BTN_SameAs.Name = "BTN_SameAs"
        Me.BTN_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SameAs.Size = New System.Drawing.Size(151, 23)
        Me.BTN_SameAs.TabIndex = 5
        Me.BTN_SameAs.Text = "&Same as Other Mixture..."
        Me.BTN_SameAs.UseVisualStyleBackColor = False
        Me.BTN_SameAs.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(322, 258)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(45, 18)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "%"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(141, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Com&position:"
        '
        'LBL_CreateMixtureName
        '
        Me.LBL_CreateMixtureName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CreateMixtureName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CreateMixtureName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CreateMixtureName.Location = New System.Drawing.Point(16, 24)
        Me.LBL_CreateMixtureName.Name = "LBL_CreateMixtureName"
        Me.LBL_CreateMixtureName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CreateMixtureName.Size = New System.Drawing.Size(121, 22)
        Me.LBL_CreateMixtureName.TabIndex = 0
        Me.LBL_CreateMixtureName.Text = "&New Mixture Name:"
        '
        'LBL_TotalFractionHeader
        '
        Me.LBL_TotalFractionHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TotalFractionHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TotalFractionHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TotalFractionHeader.Location = New System.Drawing.Point(130, 258)
        Me.LBL_TotalFractionHeader.Name = "LBL_TotalFractionHeader"
        Me.LBL_TotalFractionHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TotalFractionHeader.Size = New System.Drawing.Size(104, 18)
        Me.LBL_TotalFractionHeader.TabIndex = 10
        Me.LBL_TotalFractionHeader.Text = "Tota&l Fraction:"
        Me.LBL_TotalFractionHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_TotalFraction
        '
        Me.LBL_TotalFraction.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TotalFraction.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_TotalFraction.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TotalFraction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TotalFraction.Location = New System.Drawing.Point(244, 254)
        Me.LBL_TotalFraction.Name = "LBL_TotalFraction"
        Me.LBL_TotalFraction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TotalFraction.Size = New System.Drawing.Size(73, 21)
        Me.LBL_TotalFraction.TabIndex = 11
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.BTN_Search)
        Me.Frame1.Controls.Add(Me.BTN_AddtoMixture)
        Me.Frame1.Controls.Add(Me.CMB_Fraction)
        Me.Frame1.Controls.Add(Me.LVW_AvailableFluids)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.LBL_Fraction)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(13, 9)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(641, 206)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Fluids Available In &Library"
        '
        'BTN_Search
        '
        Me.BTN_Search.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Search.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Search.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Search.Image = My.Resources.Resources.aft16_Search
        Me.BTN_Search.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Search.Location = New System.Drawing.Point(544, 172)
        Me.BTN_Search.Name = "BTN_Search"
        Me.BTN_Search.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Search.Size = New System.Drawing.Size(79, 27)
        Me.BTN_Search.TabIndex = 5
        Me.BTN_Search.Text = "     S&earch..."
        Me.BTN_Search.UseVisualStyleBackColor = False
        '
        'BTN_AddtoMixture
        '
        Me.BTN_AddtoMixture.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddtoMixture.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddtoMixture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddtoMixture.Location = New System.Drawing.Point(19, 175)
        Me.BTN_AddtoMixture.Name = "BTN_AddtoMixture"
        Me.BTN_AddtoMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddtoMixture.Size = New System.Drawing.Size(154, 23)
        Me.BTN_AddtoMixture.TabIndex = 1
        Me.BTN_AddtoMixture.Text = "v  &Add Fluid to Mixture  v"
        Me.BTN_AddtoMixture.UseVisualStyleBackColor = False
        '
        'CMB_Fraction
        '
        Me.CMB_Fraction.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Fraction.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Fraction.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Fraction.Location = New System.Drawing.Point(258, 176)
        Me.CMB_Fraction.Name = "CMB_Fraction"
        Me.CMB_Fraction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Fraction.Size = New System.Drawing.Size(61, 21)
        Me.CMB_Fraction.TabIndex = 3
        Me.CMB_Fraction.Text = "Combo1"
        '
        'LVW_AvailableFluids
        '
        Me.LVW_AvailableFluids.HideSelection = False
        Me.LVW_AvailableFluids.Location = New System.Drawing.Point(16, 21)
        Me.LVW_AvailableFluids.MultiSelect = False
        Me.LVW_AvailableFluids.Name = "LVW_AvailableFluids"
        Me.LVW_AvailableFluids.Size = New System.Drawing.Size(608, 146)
        Me.LVW_AvailableFluids.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LVW_AvailableFluids.TabIndex = 0
        Me.LVW_AvailableFluids.UseCompatibleStateImageBehavior = False
        Me.LVW_AvailableFluids.View = System.Windows.Forms.View.Details
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(323, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(45, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "%"
        '
        'LBL_Fraction
        '
        Me.LBL_Fraction.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Fraction.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Fraction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Fraction.Location = New System.Drawing.Point(159, 180)
        Me.LBL_Fraction.Name = "LBL_Fraction"
        Me.LBL_Fraction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Fraction.Size = New System.Drawing.Size(94, 17)
        Me.LBL_Fraction.TabIndex = 2
        Me.LBL_Fraction.Text = "&Fraction:"
        Me.LBL_Fraction.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(564, 516)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 4
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.Enabled = False
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(364, 516)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 2
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(460, 516)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'CreateMixture_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(667, 548)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateMixture_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create/Edit Mixture"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
