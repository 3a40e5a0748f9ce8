Partial Class ModelDataControl_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BTN_SelectJcts_Workspace = New System.Windows.Forms.Button
        Me.BTN_SelectSpecialJcts = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_Workspace = New System.Windows.Forms.Button
        Me.BTN_SelectSpecialPipes = New System.Windows.Forms.Button
        Me.BTN_UserDefault = New System.Windows.Forms.Button
        Me.BTN_SaveAsDefaults = New System.Windows.Forms.Button
        Me.BTN_AppDefaults = New System.Windows.Forms.Button
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.BTN_LoadControlFormat = New System.Windows.Forms.Button
        Me.BTN_SaveControlFormat = New System.Windows.Forms.Button
        Me.CHK_DB = New System.Windows.Forms.CheckBox
        Me.TAB_Input = New RENVEVIATab
        Me.TAB_Parameters = New RENVEVIATabPage
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel
        Me.LBL_JctParamCount = New System.Windows.Forms.Label
        Me.LBL_PipeParamCount = New System.Windows.Forms.Label
        Me.BTN_SetCommon = New System.Windows.Forms.Button
        Me.LST_PipeInputs = New RENVEVIACheckedListBox
        Me.LST_JctInputs = New RENVEVIACheckedListBox
        Me.CMB_JunctionTypes = New RENVEVIAComboBox
        Me.BTN_SelectJctParameters_None = New System.Windows.Forms.Button
        Me.BTN_SelectJctParameters_All = New System.Windows.Forms.Button
        Me.BTN_SelectPipeParameters_All = New System.Windows.Forms.Button
        Me.BTN_SelectPipeParameters_None = New System.Windows.Forms.Button
        Me.BTN_SelectPipeParameters_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectJctParameters_Invert = New System.Windows.Forms.Button
        Me.LBL_PipeInputs = New System.Windows.Forms.Label
        Me.LBL_JctInputs = New System.Windows.Forms.Label
        Me.TAB_ShowSelected = New RENVEVIATabPage
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
        Me.FRA_ShowJcts = New System.Windows.Forms.GroupBox
        Me.LST_ShowJcts = New RENVEVIACheckedListBox
        Me.LBL_JctCount = New System.Windows.Forms.Label
        Me.BTN_SelectJcts_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_All = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_None = New System.Windows.Forms.Button
        Me.FRA_ShowPipes = New System.Windows.Forms.GroupBox
        Me.LST_ShowPipes = New RENVEVIACheckedListBox
        Me.CHK_ShowJctConnectors = New System.Windows.Forms.CheckBox
        Me.LBL_PipeCount = New System.Windows.Forms.Label
        Me.BTN_SelectPipes_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_All = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_None = New System.Windows.Forms.Button
        Me.TAB_ScenarioFormat = New RENVEVIATabPage
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel
        Me.FRM_GridHeaderColor = New System.Windows.Forms.GroupBox
        Me.BTN_SetGridHeaderColor = New System.Windows.Forms.Button
        Me.TXT_GridHeaderColor = New System.Windows.Forms.TextBox
        Me.OPT_GridHeaderColor = New System.Windows.Forms.RadioButton
        Me.OPT_GridHeaderBW = New System.Windows.Forms.RadioButton
        Me.FRM_DataChange = New System.Windows.Forms.GroupBox
        Me.GRD_DataChangeFormat = New RENVEVIAGrid
        Me.BTN_SelectHighlightColor = New System.Windows.Forms.Button
        Me.CMB_DataChangeType = New RENVEVIAComboBox
        Me.LBL_DataChangeType = New System.Windows.Forms.Label
        Me.BTN_ChangeColor = New System.Windows.Forms.Button
        Me.FRM_DisplayType = New System.Windows.Forms.GroupBox
        Me.OPT_DisplayType_AllAncestors = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayType_CurrentScenario = New System.Windows.Forms.RadioButton
        Me.BTN_AddColor = New System.Windows.Forms.Button
        Me.BTN_RemoveColor = New System.Windows.Forms.Button
        Me.BTN_ClearAllColor = New System.Windows.Forms.Button
        Me.GRD_ScenarioColors = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_AncestorColor = New System.Windows.Forms.Label
        Me.TAB_Other = New RENVEVIATabPage
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel
        Me.CHK_BillOfMaterials = New System.Windows.Forms.CheckBox
        Me.CHK_ShowForceSets = New System.Windows.Forms.CheckBox
        Me.CHK_ShowDesignAlerts = New System.Windows.Forms.CheckBox
        Me.CHK_ShowJctRawData = New System.Windows.Forms.CheckBox
        Me.CHK_ShowPipeElev = New System.Windows.Forms.CheckBox
        Me.FRM_PipeElevations = New System.Windows.Forms.GroupBox
        Me.OPT_ShowPipeElev_All = New System.Windows.Forms.RadioButton
        Me.OPT_ShowPipeElev_NonHorizontalOnly = New System.Windows.Forms.RadioButton
        Me.OPT_ShowPipeElev_IntermediateOnly = New System.Windows.Forms.RadioButton
        CType(Me.TAB_Input, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Input.SuspendLayout()
        Me.TAB_Parameters.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.TAB_ShowSelected.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRA_ShowJcts.SuspendLayout()
        Me.FRA_ShowPipes.SuspendLayout()
        Me.TAB_ScenarioFormat.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_GridHeaderColor.SuspendLayout()
        Me.FRM_DataChange.SuspendLayout()
        CType(Me.GRD_DataChangeFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_DisplayType.SuspendLayout()
        CType(Me.GRD_ScenarioColors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Other.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.FRM_PipeElevations.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_SelectJcts_Workspace
        '
        Me.BTN_SelectJcts_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Workspace.Location = New System.Drawing.Point(132, 264)
        Me.BTN_SelectJcts_Workspace.Name = "BTN_SelectJcts_Workspace"
        Me.BTN_SelectJcts_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectJcts_Workspace.TabIndex = 4
        Me.BTN_SelectJcts_Workspace.Text = "Workspace"
        Me.ToolTip1.SetToolTip(Me.BTN_SelectJcts_Workspace, "Selects In List Only What Is Selected On the Workspace")
        Me.BTN_SelectJcts_Workspace.UseVisualStyleBackColor = False
        '
        'BTN_SelectSpecialJcts
        '
        Me.BTN_SelectSpecialJcts.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialJcts.Location = New System.Drawing.Point(202, 264)
        Me.BTN_SelectSpecialJcts.Name = "BTN_SelectSpecialJcts"
        Me.BTN_SelectSpecialJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialJcts.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialJcts.TabIndex = 5
        Me.BTN_SelectSpecialJcts.Text = "Spe&cial..."
        Me.ToolTip1.SetToolTip(Me.BTN_SelectSpecialJcts, "Opens Select Special Window")
        Me.BTN_SelectSpecialJcts.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Workspace
        '
        Me.BTN_SelectPipes_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Workspace.Location = New System.Drawing.Point(123, 264)
        Me.BTN_SelectPipes_Workspace.Name = "BTN_SelectPipes_Workspace"
        Me.BTN_SelectPipes_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectPipes_Workspace.TabIndex = 4
        Me.BTN_SelectPipes_Workspace.Text = "Workspace"
        Me.ToolTip1.SetToolTip(Me.BTN_SelectPipes_Workspace, "Selects In List Only What Is Selected On the Workspace")
        Me.BTN_SelectPipes_Workspace.UseVisualStyleBackColor = False
        '
        'BTN_SelectSpecialPipes
        '
        Me.BTN_SelectSpecialPipes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialPipes.Location = New System.Drawing.Point(193, 264)
        Me.BTN_SelectSpecialPipes.Name = "BTN_SelectSpecialPipes"
        Me.BTN_SelectSpecialPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialPipes.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialPipes.TabIndex = 5
        Me.BTN_SelectSpecialPipes.Text = "Spe&cial..."
        Me.ToolTip1.SetToolTip(Me.BTN_SelectSpecialPipes, "Opens Select Special Window")
        Me.BTN_SelectSpecialPipes.UseVisualStyleBackColor = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Location = New System.Drawing.Point(249, 381)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 25)
        Me.BTN_UserDefault.TabIndex = 4
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'BTN_SaveAsDefaults
        '
        Me.BTN_SaveAsDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SaveAsDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SaveAsDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SaveAsDefaults.Location = New System.Drawing.Point(249, 409)
        Me.BTN_SaveAsDefaults.Name = "BTN_SaveAsDefaults"
        Me.BTN_SaveAsDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SaveAsDefaults.Size = New System.Drawing.Size(110, 25)
        Me.BTN_SaveAsDefaults.TabIndex = 5
        Me.BTN_SaveAsDefaults.Text = "&Set as Default"
        Me.BTN_SaveAsDefaults.UseVisualStyleBackColor = False
        '
        'BTN_AppDefaults
        '
        Me.BTN_AppDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AppDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AppDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AppDefaults.Location = New System.Drawing.Point(367, 381)
        Me.BTN_AppDefaults.Name = "BTN_AppDefaults"
        Me.BTN_AppDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AppDefaults.Size = New System.Drawing.Size(110, 25)
        Me.BTN_AppDefaults.TabIndex = 6
        Me.BTN_AppDefaults.Text = "Fathom &Default"
        Me.BTN_AppDefaults.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(367, 409)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(110, 25)
        Me.BTN_Help.TabIndex = 7
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(495, 409)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(110, 25)
        Me.BTN_Cancel.TabIndex = 9
        Me.BTN_Cancel.Text = "      Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(495, 381)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(110, 25)
        Me.BTN_OK.TabIndex = 8
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_LoadControlFormat
        '
        Me.BTN_LoadControlFormat.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LoadControlFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LoadControlFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LoadControlFormat.Location = New System.Drawing.Point(83, 381)
        Me.BTN_LoadControlFormat.Name = "BTN_LoadControlFormat"
        Me.BTN_LoadControlFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LoadControlFormat.Size = New System.Drawing.Size(148, 25)
        Me.BTN_LoadControlFormat.TabIndex = 2
        Me.BTN_LoadControlFormat.Text = "Load Cont&rol Format..."
        Me.BTN_LoadControlFormat.UseVisualStyleBackColor = False
        '
        'BTN_SaveControlFormat
        '
        Me.BTN_SaveControlFormat.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SaveControlFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SaveControlFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SaveControlFormat.Location = New System.Drawing.Point(83, 409)
        Me.BTN_SaveControlFormat.Name = "BTN_SaveControlFormat"
        Me.BTN_SaveControlFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SaveControlFormat.Size = New System.Drawing.Size(148, 25)
        Me.BTN_SaveControlFormat.TabIndex = 3
        Me.BTN_SaveControlFormat.Text = "Sa&ve Control Format..."
        Me.BTN_SaveControlFormat.UseVisualStyleBackColor = False
        '
        'CHK_DB
        '
        Me.CHK_DB.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DB.Location = New System.Drawing.Point(16, 364)
        Me.CHK_DB.Name = "CHK_DB"
        Me.CHK_DB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DB.Size = New System.Drawing.Size(383, 17)
        Me.CHK_DB.TabIndex = 1
        Me.CHK_DB.Text = "&Library"
        Me.CHK_DB.UseVisualStyleBackColor = False
        '
        'TAB_Input
        '
        Me.TAB_Input.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Input.Controls.Add(TAB_Parameters)
        Me.TAB_Input.Controls.Add(TAB_ShowSelected)
        Me.TAB_Input.Controls.Add(TAB_ScenarioFormat)
        Me.TAB_Input.Controls.Add(TAB_Other)
        Me.TAB_Input.ImageList = Nothing
        Me.TAB_Input.Location = New System.Drawing.Point(12, 9)
        Me.TAB_Input.Name = "TAB_Input"
        Me.TAB_Input.SelectedIndex = 0
        Me.TAB_Input.SelectedTab = Me.TAB_Parameters
        Me.TAB_Input.SelectedTabPage = Me.TAB_Parameters
        Me.TAB_Input.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
        Me.TAB_Input.ShowTabs = True
        Me.TAB_Input.Size = New System.Drawing.Size(592, 350)
        Me.TAB_Input.TabIndex = 0
        Me.TAB_Input.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Parameters, Me.TAB_ShowSelected, Me.TAB_ScenarioFormat, Me.TAB_Other})
        Me.TAB_Input.TabsSpacing = 0
        '
        'TAB_Parameters
        '
        Me.TAB_Parameters.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Parameters.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Parameters.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_Parameters.Name = "TAB_Parameters"
        Me.TAB_Parameters.Size = New System.Drawing.Size(590, 325)
        Me.TAB_Parameters.TabVisible = True
        Me.TAB_Parameters.Text = "  Para&meters  "
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_JctParamCount)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_PipeParamCount)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SetCommon)
        Me._FRM_TabFolder_0.Controls.Add(Me.LST_PipeInputs)
        Me._FRM_TabFolder_0.Controls.Add(Me.LST_JctInputs)
        Me._FRM_TabFolder_0.Controls.Add(Me.CMB_JunctionTypes)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectJctParameters_None)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectJctParameters_All)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectPipeParameters_All)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectPipeParameters_None)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectPipeParameters_Invert)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectJctParameters_Invert)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_PipeInputs)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_JctInputs)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(590, 325)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'LBL_JctParamCount
        '
        Me.LBL_JctParamCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_JctParamCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctParamCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctParamCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_JctParamCount.Location = New System.Drawing.Point(301, 298)
        Me.LBL_JctParamCount.Name = "LBL_JctParamCount"
        Me.LBL_JctParamCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctParamCount.Size = New System.Drawing.Size(261, 15)
        Me.LBL_JctParamCount.TabIndex = 13
        Me.LBL_JctParamCount.Text = "Selected:"
        '
        'LBL_PipeParamCount
        '
        Me.LBL_PipeParamCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_PipeParamCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeParamCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeParamCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeParamCount.Location = New System.Drawing.Point(17, 298)
        Me.LBL_PipeParamCount.Name = "LBL_PipeParamCount"
        Me.LBL_PipeParamCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeParamCount.Size = New System.Drawing.Size(261, 15)
        Me.LBL_PipeParamCount.TabIndex = 6
        Me.LBL_PipeParamCount.Text = "Selected:"
        '
        'BTN_SetCommon
        '
        Me.BTN_SetCommon.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetCommon.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetCommon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetCommon.Location = New System.Drawing.Point(476, 271)
        Me.BTN_SetCommon.Name = "BTN_SetCommon"
        Me.BTN_SetCommon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetCommon.Size = New System.Drawing.Size(87, 22)
        Me.BTN_SetCommon.TabIndex = 12
        Me.BTN_SetCommon.Text = "Set &Common"
        Me.BTN_SetCommon.UseVisualStyleBackColor = False
        '
        'LST_PipeInputs
        '
        Me.LST_PipeInputs.BackColor = System.Drawing.SystemColors.Window
        Me.LST_PipeInputs.CheckOnClick = True
        Me.LST_PipeInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_PipeInputs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_PipeInputs.Location = New System.Drawing.Point(16, 60)
        Me.LST_PipeInputs.Name = "LST_PipeInputs"
        Me.LST_PipeInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_PipeInputs.SelectedIndexLast = 0
        Me.LST_PipeInputs.Size = New System.Drawing.Size(261, 199)
        Me.LST_PipeInputs.TabIndex = 2
        '
        'LST_JctInputs
        '
        Me.LST_JctInputs.BackColor = System.Drawing.SystemColors.Window
        Me.LST_JctInputs.CheckOnClick = True
        Me.LST_JctInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_JctInputs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_JctInputs.Location = New System.Drawing.Point(303, 60)
        Me.LST_JctInputs.Name = "LST_JctInputs"
        Me.LST_JctInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_JctInputs.SelectedIndexLast = 0
        Me.LST_JctInputs.Size = New System.Drawing.Size(261, 199)
        Me.LST_JctInputs.TabIndex = 8
        '
        'CMB_JunctionTypes
        '
        Me.CMB_JunctionTypes.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_JunctionTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_JunctionTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_JunctionTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_JunctionTypes.Location = New System.Drawing.Point(303, 14)
        Me.CMB_JunctionTypes.Name = "CMB_JunctionTypes"
        Me.CMB_JunctionTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_JunctionTypes.Size = New System.Drawing.Size(261, 21)
        Me.CMB_JunctionTypes.Sorted = True
        Me.CMB_JunctionTypes.TabIndex = 0
        '
        'BTN_SelectJctParameters_None
        '
        Me.BTN_SelectJctParameters_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJctParameters_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJctParameters_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJctParameters_None.Location = New System.Drawing.Point(347, 271)
        Me.BTN_SelectJctParameters_None.Name = "BTN_SelectJctParameters_None"
        Me.BTN_SelectJctParameters_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJctParameters_None.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectJctParameters_None.TabIndex = 10
        Me.BTN_SelectJctParameters_None.Text = "Non&e"
        Me.BTN_SelectJctParameters_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectJctParameters_All
        '
        Me.BTN_SelectJctParameters_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJctParameters_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJctParameters_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJctParameters_All.Location = New System.Drawing.Point(303, 271)
        Me.BTN_SelectJctParameters_All.Name = "BTN_SelectJctParameters_All"
        Me.BTN_SelectJctParameters_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJctParameters_All.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectJctParameters_All.TabIndex = 9
        Me.BTN_SelectJctParameters_All.Text = "All"
        Me.BTN_SelectJctParameters_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipeParameters_All
        '
        Me.BTN_SelectPipeParameters_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipeParameters_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipeParameters_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipeParameters_All.Location = New System.Drawing.Point(16, 271)
        Me.BTN_SelectPipeParameters_All.Name = "BTN_SelectPipeParameters_All"
        Me.BTN_SelectPipeParameters_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipeParameters_All.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectPipeParameters_All.TabIndex = 3
        Me.BTN_SelectPipeParameters_All.Text = "&All"
        Me.BTN_SelectPipeParameters_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipeParameters_None
        '
        Me.BTN_SelectPipeParameters_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipeParameters_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipeParameters_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipeParameters_None.Location = New System.Drawing.Point(60, 271)
        Me.BTN_SelectPipeParameters_None.Name = "BTN_SelectPipeParameters_None"
        Me.BTN_SelectPipeParameters_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipeParameters_None.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectPipeParameters_None.TabIndex = 4
        Me.BTN_SelectPipeParameters_None.Text = "&None"
        Me.BTN_SelectPipeParameters_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipeParameters_Invert
        '
        Me.BTN_SelectPipeParameters_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipeParameters_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipeParameters_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipeParameters_Invert.Location = New System.Drawing.Point(104, 271)
        Me.BTN_SelectPipeParameters_Invert.Name = "BTN_SelectPipeParameters_Invert"
        Me.BTN_SelectPipeParameters_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipeParameters_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectPipeParameters_Invert.TabIndex = 5
        Me.BTN_SelectPipeParameters_Invert.Text = "Invert"
        Me.BTN_SelectPipeParameters_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectJctParameters_Invert
        '
        Me.BTN_SelectJctParameters_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJctParameters_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJctParameters_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJctParameters_Invert.Location = New System.Drawing.Point(391, 271)
        Me.BTN_SelectJctParameters_Invert.Name = "BTN_SelectJctParameters_Invert"
        Me.BTN_SelectJctParameters_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJctParameters_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectJctParameters_Invert.TabIndex = 11
        Me.BTN_SelectJctParameters_Invert.Text = "Invert"
        Me.BTN_SelectJctParameters_Invert.UseVisualStyleBackColor = False
        '
        'LBL_PipeInputs
        '
        Me.LBL_PipeInputs.AutoSize = True
        Me.LBL_PipeInputs.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeInputs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PipeInputs.Location = New System.Drawing.Point(16, 44)
        Me.LBL_PipeInputs.Name = "LBL_PipeInputs"
        Me.LBL_PipeInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeInputs.Size = New System.Drawing.Size(148, 13)
        Me.LBL_PipeInputs.TabIndex = 1
        Me.LBL_PipeInputs.Text = "&Pipe Input Parameter to Show"
        '
        'LBL_JctInputs
        '
        Me.LBL_JctInputs.AutoSize = True
        Me.LBL_JctInputs.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctInputs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_JctInputs.Location = New System.Drawing.Point(303, 44)
        Me.LBL_JctInputs.Name = "LBL_JctInputs"
        Me.LBL_JctInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctInputs.Size = New System.Drawing.Size(172, 13)
        Me.LBL_JctInputs.TabIndex = 7
        Me.LBL_JctInputs.Text = "&Junction Input Parameters to Show"
        '
        'TAB_ShowSelected
        '
        Me.TAB_ShowSelected.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ShowSelected.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ShowSelected.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_ShowSelected.Name = "TAB_ShowSelected"
        Me.TAB_ShowSelected.Size = New System.Drawing.Size(590, 325)
        Me.TAB_ShowSelected.TabVisible = True
        Me.TAB_ShowSelected.Text = "  Sho&w Selected Pipes/Junctions  "
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRA_ShowJcts)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRA_ShowPipes)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(590, 325)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'FRA_ShowJcts
        '
        Me.FRA_ShowJcts.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowJcts.Controls.Add(Me.LST_ShowJcts)
        Me.FRA_ShowJcts.Controls.Add(Me.LBL_JctCount)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Workspace)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Invert)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectSpecialJcts)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_All)
        Me.FRA_ShowJcts.Controls.Add(Me.BTN_SelectJcts_None)
        Me.FRA_ShowJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowJcts.Location = New System.Drawing.Point(307, 8)
        Me.FRA_ShowJcts.Name = "FRA_ShowJcts"
        Me.FRA_ShowJcts.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowJcts.Size = New System.Drawing.Size(264, 312)
        Me.FRA_ShowJcts.TabIndex = 1
        Me.FRA_ShowJcts.TabStop = False
        Me.FRA_ShowJcts.Text = "&Junction Selections"
        '
        'LST_ShowJcts
        '
        Me.LST_ShowJcts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.LST_ShowJcts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowJcts.CheckOnClick = True
        Me.LST_ShowJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowJcts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowJcts.Location = New System.Drawing.Point(14, 17)
        Me.LST_ShowJcts.Name = "LST_ShowJcts"
        Me.LST_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowJcts.SelectedIndexLast = 0
        Me.LST_ShowJcts.Size = New System.Drawing.Size(238, 229)
        Me.LST_ShowJcts.TabIndex = 7
        '
        'LBL_JctCount
        '
        Me.LBL_JctCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_JctCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_JctCount.Location = New System.Drawing.Point(11, 288)
        Me.LBL_JctCount.Name = "LBL_JctCount"
        Me.LBL_JctCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctCount.Size = New System.Drawing.Size(241, 17)
        Me.LBL_JctCount.TabIndex = 6
        Me.LBL_JctCount.Text = "Selected:"
        '
        'BTN_SelectJcts_Invert
        '
        Me.BTN_SelectJcts_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Invert.Location = New System.Drawing.Point(90, 264)
        Me.BTN_SelectJcts_Invert.Name = "BTN_SelectJcts_Invert"
        Me.BTN_SelectJcts_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectJcts_Invert.TabIndex = 3
        Me.BTN_SelectJcts_Invert.Text = "Invert"
        Me.BTN_SelectJcts_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_All
        '
        Me.BTN_SelectJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_All.Location = New System.Drawing.Point(12, 264)
        Me.BTN_SelectJcts_All.Name = "BTN_SelectJcts_All"
        Me.BTN_SelectJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_All.Size = New System.Drawing.Size(36, 22)
        Me.BTN_SelectJcts_All.TabIndex = 1
        Me.BTN_SelectJcts_All.Text = "All"
        Me.BTN_SelectJcts_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_None
        '
        Me.BTN_SelectJcts_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_None.Location = New System.Drawing.Point(48, 264)
        Me.BTN_SelectJcts_None.Name = "BTN_SelectJcts_None"
        Me.BTN_SelectJcts_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectJcts_None.TabIndex = 2
        Me.BTN_SelectJcts_None.Text = "N&one"
        Me.BTN_SelectJcts_None.UseVisualStyleBackColor = False
        '
        'FRA_ShowPipes
        '
        Me.FRA_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowPipes.Controls.Add(Me.LST_ShowPipes)
        Me.FRA_ShowPipes.Controls.Add(Me.CHK_ShowJctConnectors)
        Me.FRA_ShowPipes.Controls.Add(Me.LBL_PipeCount)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Workspace)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Invert)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectSpecialPipes)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_All)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_None)
        Me.FRA_ShowPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowPipes.Location = New System.Drawing.Point(15, 8)
        Me.FRA_ShowPipes.Name = "FRA_ShowPipes"
        Me.FRA_ShowPipes.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowPipes.Size = New System.Drawing.Size(264, 311)
        Me.FRA_ShowPipes.TabIndex = 0
        Me.FRA_ShowPipes.TabStop = False
        Me.FRA_ShowPipes.Text = "&Pipe Selections"
        '
        'LST_ShowPipes
        '
        Me.LST_ShowPipes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.LST_ShowPipes.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowPipes.CheckOnClick = True
        Me.LST_ShowPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowPipes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowPipes.Location = New System.Drawing.Point(11, 17)
        Me.LST_ShowPipes.Name = "LST_ShowPipes"
        Me.LST_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowPipes.SelectedIndexLast = 0
        Me.LST_ShowPipes.Size = New System.Drawing.Size(241, 214)
        Me.LST_ShowPipes.TabIndex = 8
        '
        'CHK_ShowJctConnectors
        '
        Me.CHK_ShowJctConnectors.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowJctConnectors.Checked = True
        Me.CHK_ShowJctConnectors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_ShowJctConnectors.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowJctConnectors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowJctConnectors.Location = New System.Drawing.Point(11, 245)
        Me.CHK_ShowJctConnectors.Name = "CHK_ShowJctConnectors"
        Me.CHK_ShowJctConnectors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowJctConnectors.Size = New System.Drawing.Size(241, 17)
        Me.CHK_ShowJctConnectors.TabIndex = 7
        Me.CHK_ShowJctConnectors.Text = "Show Zero-Length Connectors"
        Me.CHK_ShowJctConnectors.UseVisualStyleBackColor = False
        '
        'LBL_PipeCount
        '
        Me.LBL_PipeCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_PipeCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeCount.Location = New System.Drawing.Point(11, 289)
        Me.LBL_PipeCount.Name = "LBL_PipeCount"
        Me.LBL_PipeCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeCount.Size = New System.Drawing.Size(241, 15)
        Me.LBL_PipeCount.TabIndex = 6
        Me.LBL_PipeCount.Text = "Selected:"
        '
        'BTN_SelectPipes_Invert
        '
        Me.BTN_SelectPipes_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Invert.Location = New System.Drawing.Point(81, 264)
        Me.BTN_SelectPipes_Invert.Name = "BTN_SelectPipes_Invert"
        Me.BTN_SelectPipes_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectPipes_Invert.TabIndex = 3
        Me.BTN_SelectPipes_Invert.Text = "Invert"
        Me.BTN_SelectPipes_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_All
        '
        Me.BTN_SelectPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_All.Location = New System.Drawing.Point(3, 264)
        Me.BTN_SelectPipes_All.Name = "BTN_SelectPipes_All"
        Me.BTN_SelectPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_All.Size = New System.Drawing.Size(36, 22)
        Me.BTN_SelectPipes_All.TabIndex = 1
        Me.BTN_SelectPipes_All.Text = "All"
        Me.BTN_SelectPipes_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_None
        '
        Me.BTN_SelectPipes_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_None.Location = New System.Drawing.Point(39, 264)
        Me.BTN_SelectPipes_None.Name = "BTN_SelectPipes_None"
        Me.BTN_SelectPipes_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectPipes_None.TabIndex = 2
        Me.BTN_SelectPipes_None.Text = "N&one"
        Me.BTN_SelectPipes_None.UseVisualStyleBackColor = False
        '
        'TAB_ScenarioFormat
        '
        Me.TAB_ScenarioFormat.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ScenarioFormat.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ScenarioFormat.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_ScenarioFormat.Name = "TAB_ScenarioFormat"
        Me.TAB_ScenarioFormat.Size = New System.Drawing.Size(590, 325)
        Me.TAB_ScenarioFormat.TabVisible = True
        Me.TAB_ScenarioFormat.Text = "  Scenario &Format  "
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_GridHeaderColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_DataChange)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_ChangeColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_DisplayType)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_AddColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_RemoveColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_ClearAllColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.GRD_ScenarioColors)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_AncestorColor)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(590, 325)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'FRM_GridHeaderColor
        '
        Me.FRM_GridHeaderColor.Controls.Add(Me.BTN_SetGridHeaderColor)
        Me.FRM_GridHeaderColor.Controls.Add(Me.TXT_GridHeaderColor)
        Me.FRM_GridHeaderColor.Controls.Add(Me.OPT_GridHeaderColor)
        Me.FRM_GridHeaderColor.Controls.Add(Me.OPT_GridHeaderBW)
        Me.FRM_GridHeaderColor.Location = New System.Drawing.Point(276, 13)
        Me.FRM_GridHeaderColor.Name = "FRM_GridHeaderColor"
        Me.FRM_GridHeaderColor.Size = New System.Drawing.Size(293, 73)
        Me.FRM_GridHeaderColor.TabIndex = 1
        Me.FRM_GridHeaderColor.TabStop = False
        Me.FRM_GridHeaderColor.Text = "Grid Headers"
        '
        'BTN_SetGridHeaderColor
        '
        Me.BTN_SetGridHeaderColor.Location = New System.Drawing.Point(187, 19)
        Me.BTN_SetGridHeaderColor.Name = "BTN_SetGridHeaderColor"
        Me.BTN_SetGridHeaderColor.Size = New System.Drawing.Size(80, 21)
        Me.BTN_SetGridHeaderColor.TabIndex = 2
        Me.BTN_SetGridHeaderColor.Text = "Set Color..."
        Me.BTN_SetGridHeaderColor.UseVisualStyleBackColor = True
        '
        'TXT_GridHeaderColor
        '
        Me.TXT_GridHeaderColor.Location = New System.Drawing.Point(129, 20)
        Me.TXT_GridHeaderColor.Name = "TXT_GridHeaderColor"
        Me.TXT_GridHeaderColor.ReadOnly = True
        Me.TXT_GridHeaderColor.Size = New System.Drawing.Size(52, 20)
        Me.TXT_GridHeaderColor.TabIndex = 1
        '
        'OPT_GridHeaderColor
        '
        Me.OPT_GridHeaderColor.AutoSize = True
        Me.OPT_GridHeaderColor.Location = New System.Drawing.Point(13, 20)
        Me.OPT_GridHeaderColor.Name = "OPT_GridHeaderColor"
        Me.OPT_GridHeaderColor.Size = New System.Drawing.Size(110, 17)
        Me.OPT_GridHeaderColor.TabIndex = 0
        Me.OPT_GridHeaderColor.TabStop = True
        Me.OPT_GridHeaderColor.Text = "Background Color"
        Me.OPT_GridHeaderColor.UseVisualStyleBackColor = True
        '
        'OPT_GridHeaderBW
        '
        Me.OPT_GridHeaderBW.AutoSize = True
        Me.OPT_GridHeaderBW.Location = New System.Drawing.Point(13, 43)
        Me.OPT_GridHeaderBW.Name = "OPT_GridHeaderBW"
        Me.OPT_GridHeaderBW.Size = New System.Drawing.Size(92, 17)
        Me.OPT_GridHeaderBW.TabIndex = 3
        Me.OPT_GridHeaderBW.TabStop = True
        Me.OPT_GridHeaderBW.Text = "Black && White"
        Me.OPT_GridHeaderBW.UseVisualStyleBackColor = True
        '
        'FRM_DataChange
        '
        Me.FRM_DataChange.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DataChange.Controls.Add(Me.GRD_DataChangeFormat)
        Me.FRM_DataChange.Controls.Add(Me.BTN_SelectHighlightColor)
        Me.FRM_DataChange.Controls.Add(Me.CMB_DataChangeType)
        Me.FRM_DataChange.Controls.Add(Me.LBL_DataChangeType)
        Me.FRM_DataChange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_DataChange.Location = New System.Drawing.Point(276, 92)
        Me.FRM_DataChange.Name = "FRM_DataChange"
        Me.FRM_DataChange.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_DataChange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_DataChange.Size = New System.Drawing.Size(293, 195)
        Me.FRM_DataChange.TabIndex = 0
        Me.FRM_DataChange.TabStop = False
        Me.FRM_DataChange.Text = "Highlight Changes In Data"
        '
        'GRD_DataChangeFormat
        '
        Me.GRD_DataChangeFormat.Cols = 3
        Me.GRD_DataChangeFormat.ColumnInfo = "3,0,0,0,0,95,Columns:"
        Me.GRD_DataChangeFormat.FixedCols = 0
        Me.GRD_DataChangeFormat.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_DataChangeFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_DataChangeFormat.GridCollapsed = True
        Me.GRD_DataChangeFormat.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_DataChangeFormat.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_DataChangeFormat.Location = New System.Drawing.Point(16, 68)
        Me.GRD_DataChangeFormat.MouseDownCol = 0
        Me.GRD_DataChangeFormat.MouseDownRow = 0
        Me.GRD_DataChangeFormat.Name = "GRD_DataChangeFormat"
        Me.GRD_DataChangeFormat.NodeClosedPicture = Nothing
        Me.GRD_DataChangeFormat.NodeOpenPicture = Nothing
        Me.GRD_DataChangeFormat.OutlineCol = -1
        Me.GRD_DataChangeFormat.Rows = 4
        Me.GRD_DataChangeFormat.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_DataChangeFormat.Size = New System.Drawing.Size(207, 90)
        Me.GRD_DataChangeFormat.TabIndex = 1
        Me.GRD_DataChangeFormat.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_SelectHighlightColor
        '
        Me.BTN_SelectHighlightColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectHighlightColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectHighlightColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectHighlightColor.Location = New System.Drawing.Point(52, 164)
        Me.BTN_SelectHighlightColor.Name = "BTN_SelectHighlightColor"
        Me.BTN_SelectHighlightColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectHighlightColor.Size = New System.Drawing.Size(129, 21)
        Me.BTN_SelectHighlightColor.TabIndex = 0
        Me.BTN_SelectHighlightColor.Text = "Select Highlight Color..."
        Me.BTN_SelectHighlightColor.UseVisualStyleBackColor = False
        '
        'CMB_DataChangeType
        '
        Me.CMB_DataChangeType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DataChangeType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DataChangeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DataChangeType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DataChangeType.Location = New System.Drawing.Point(16, 41)
        Me.CMB_DataChangeType.Name = "CMB_DataChangeType"
        Me.CMB_DataChangeType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DataChangeType.Size = New System.Drawing.Size(257, 21)
        Me.CMB_DataChangeType.TabIndex = 50
        '
        'LBL_DataChangeType
        '
        Me.LBL_DataChangeType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DataChangeType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DataChangeType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DataChangeType.Location = New System.Drawing.Point(16, 23)
        Me.LBL_DataChangeType.Name = "LBL_DataChangeType"
        Me.LBL_DataChangeType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DataChangeType.Size = New System.Drawing.Size(139, 15)
        Me.LBL_DataChangeType.TabIndex = 49
        Me.LBL_DataChangeType.Text = "Highlight Type:"
        '
        'BTN_ChangeColor
        '
        Me.BTN_ChangeColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ChangeColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ChangeColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ChangeColor.Location = New System.Drawing.Point(78, 265)
        Me.BTN_ChangeColor.Name = "BTN_ChangeColor"
        Me.BTN_ChangeColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ChangeColor.Size = New System.Drawing.Size(61, 22)
        Me.BTN_ChangeColor.TabIndex = 4
        Me.BTN_ChangeColor.Text = "Change..."
        Me.BTN_ChangeColor.UseVisualStyleBackColor = False
        '
        'FRM_DisplayType
        '
        Me.FRM_DisplayType.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DisplayType.Controls.Add(Me.OPT_DisplayType_AllAncestors)
        Me.FRM_DisplayType.Controls.Add(Me.OPT_DisplayType_CurrentScenario)
        Me.FRM_DisplayType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_DisplayType.Location = New System.Drawing.Point(16, 13)
        Me.FRM_DisplayType.Name = "FRM_DisplayType"
        Me.FRM_DisplayType.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_DisplayType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_DisplayType.Size = New System.Drawing.Size(245, 63)
        Me.FRM_DisplayType.TabIndex = 0
        Me.FRM_DisplayType.TabStop = False
        Me.FRM_DisplayType.Text = "Display Type"
        '
        'OPT_DisplayType_AllAncestors
        '
        Me.OPT_DisplayType_AllAncestors.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayType_AllAncestors.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayType_AllAncestors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayType_AllAncestors.Location = New System.Drawing.Point(12, 36)
        Me.OPT_DisplayType_AllAncestors.Name = "OPT_DisplayType_AllAncestors"
        Me.OPT_DisplayType_AllAncestors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayType_AllAncestors.Size = New System.Drawing.Size(207, 19)
        Me.OPT_DisplayType_AllAncestors.TabIndex = 1
        Me.OPT_DisplayType_AllAncestors.TabStop = True
        Me.OPT_DisplayType_AllAncestors.Tag = "1"
        Me.OPT_DisplayType_AllAncestors.Text = "All Ancestors of Current Scenario"
        Me.OPT_DisplayType_AllAncestors.UseVisualStyleBackColor = False
        '
        'OPT_DisplayType_CurrentScenario
        '
        Me.OPT_DisplayType_CurrentScenario.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayType_CurrentScenario.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayType_CurrentScenario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayType_CurrentScenario.Location = New System.Drawing.Point(12, 18)
        Me.OPT_DisplayType_CurrentScenario.Name = "OPT_DisplayType_CurrentScenario"
        Me.OPT_DisplayType_CurrentScenario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayType_CurrentScenario.Size = New System.Drawing.Size(207, 19)
        Me.OPT_DisplayType_CurrentScenario.TabIndex = 0
        Me.OPT_DisplayType_CurrentScenario.TabStop = True
        Me.OPT_DisplayType_CurrentScenario.Tag = "0"
        Me.OPT_DisplayType_CurrentScenario.Text = "From Current Scenario Only"
        Me.OPT_DisplayType_CurrentScenario.UseVisualStyleBackColor = False
        '
        'BTN_AddColor
        '
        Me.BTN_AddColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddColor.Location = New System.Drawing.Point(15, 265)
        Me.BTN_AddColor.Name = "BTN_AddColor"
        Me.BTN_AddColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddColor.Size = New System.Drawing.Size(61, 22)
        Me.BTN_AddColor.TabIndex = 3
        Me.BTN_AddColor.Text = "Add..."
        Me.BTN_AddColor.UseVisualStyleBackColor = False
        '
        'BTN_RemoveColor
        '
        Me.BTN_RemoveColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RemoveColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RemoveColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RemoveColor.Location = New System.Drawing.Point(142, 265)
        Me.BTN_RemoveColor.Name = "BTN_RemoveColor"
        Me.BTN_RemoveColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RemoveColor.Size = New System.Drawing.Size(58, 22)
        Me.BTN_RemoveColor.TabIndex = 5
        Me.BTN_RemoveColor.Text = "Remove"
        Me.BTN_RemoveColor.UseVisualStyleBackColor = False
        '
        'BTN_ClearAllColor
        '
        Me.BTN_ClearAllColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearAllColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearAllColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearAllColor.Location = New System.Drawing.Point(202, 265)
        Me.BTN_ClearAllColor.Name = "BTN_ClearAllColor"
        Me.BTN_ClearAllColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearAllColor.Size = New System.Drawing.Size(58, 22)
        Me.BTN_ClearAllColor.TabIndex = 6
        Me.BTN_ClearAllColor.Text = "Clear All"
        Me.BTN_ClearAllColor.UseVisualStyleBackColor = False
        '
        'GRD_ScenarioColors
        '
        Me.GRD_ScenarioColors.Cols = 2
        Me.GRD_ScenarioColors.ColumnInfo = "2,1,0,0,0,95,Columns:"
        Me.GRD_ScenarioColors.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ScenarioColors.ExtendLastCol = True
        Me.GRD_ScenarioColors.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_ScenarioColors.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ScenarioColors.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_ScenarioColors.Location = New System.Drawing.Point(16, 99)
        Me.GRD_ScenarioColors.Name = "GRD_ScenarioColors"
        Me.GRD_ScenarioColors.NodeClosedPicture = Nothing
        Me.GRD_ScenarioColors.NodeOpenPicture = Nothing
        Me.GRD_ScenarioColors.OutlineCol = -1
        Me.GRD_ScenarioColors.Rows = 4
        Me.GRD_ScenarioColors.ShowButtons = CType(2, C1.Win.C1FlexGrid.ShowButtonsEnum)
        Me.GRD_ScenarioColors.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_ScenarioColors.Size = New System.Drawing.Size(245, 160)
        Me.GRD_ScenarioColors.TabIndex = 7
        Me.GRD_ScenarioColors.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_AncestorColor
        '
        Me.LBL_AncestorColor.AutoSize = True
        Me.LBL_AncestorColor.BackColor = System.Drawing.Color.Transparent
        Me.LBL_AncestorColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AncestorColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AncestorColor.Location = New System.Drawing.Point(16, 84)
        Me.LBL_AncestorColor.Name = "LBL_AncestorColor"
        Me.LBL_AncestorColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AncestorColor.Size = New System.Drawing.Size(107, 13)
        Me.LBL_AncestorColor.TabIndex = 2
        Me.LBL_AncestorColor.Text = "Colors For Ancestors:"
        '
        'TAB_Other
        '
        Me.TAB_Other.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Other.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Other.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_Other.Name = "TAB_Other"
        Me.TAB_Other.Size = New System.Drawing.Size(590, 325)
        Me.TAB_Other.TabVisible = True
        Me.TAB_Other.Text = "  O&ther  "
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.CHK_BillOfMaterials)
        Me._FRM_TabFolder_3.Controls.Add(Me.CHK_ShowForceSets)
        Me._FRM_TabFolder_3.Controls.Add(Me.CHK_ShowDesignAlerts)
        Me._FRM_TabFolder_3.Controls.Add(Me.CHK_ShowJctRawData)
        Me._FRM_TabFolder_3.Controls.Add(Me.CHK_ShowPipeElev)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_PipeElevations)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(590, 325)
        Me._FRM_TabFolder_3.TabIndex = 0
        Me._FRM_TabFolder_3.Text = "Frame1"
        '
        'CHK_BillOfMaterials
        '
        Me.CHK_BillOfMaterials.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_BillOfMaterials.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_BillOfMaterials.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_BillOfMaterials.Location = New System.Drawing.Point(20, 202)
        Me.CHK_BillOfMaterials.Name = "CHK_BillOfMaterials"
        Me.CHK_BillOfMaterials.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_BillOfMaterials.Size = New System.Drawing.Size(188, 18)
        Me.CHK_BillOfMaterials.TabIndex = 5
        Me.CHK_BillOfMaterials.Text = "Include Bill of Materials"
        Me.CHK_BillOfMaterials.UseVisualStyleBackColor = False
        '
        'CHK_ShowForceSets
        '
        Me.CHK_ShowForceSets.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowForceSets.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowForceSets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowForceSets.Location = New System.Drawing.Point(20, 175)
        Me.CHK_ShowForceSets.Name = "CHK_ShowForceSets"
        Me.CHK_ShowForceSets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowForceSets.Size = New System.Drawing.Size(277, 21)
        Me.CHK_ShowForceSets.TabIndex = 4
        Me.CHK_ShowForceSets.Text = "Show Force Sets"
        Me.CHK_ShowForceSets.UseVisualStyleBackColor = False
        '
        'CHK_ShowDesignAlerts
        '
        Me.CHK_ShowDesignAlerts.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowDesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowDesignAlerts.Location = New System.Drawing.Point(20, 148)
        Me.CHK_ShowDesignAlerts.Name = "CHK_ShowDesignAlerts"
        Me.CHK_ShowDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowDesignAlerts.Size = New System.Drawing.Size(277, 21)
        Me.CHK_ShowDesignAlerts.TabIndex = 3
        Me.CHK_ShowDesignAlerts.Text = "Show Design Alerts"
        Me.CHK_ShowDesignAlerts.UseVisualStyleBackColor = False
        '
        'CHK_ShowJctRawData
        '
        Me.CHK_ShowJctRawData.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowJctRawData.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowJctRawData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowJctRawData.Location = New System.Drawing.Point(20, 121)
        Me.CHK_ShowJctRawData.Name = "CHK_ShowJctRawData"
        Me.CHK_ShowJctRawData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowJctRawData.Size = New System.Drawing.Size(277, 21)
        Me.CHK_ShowJctRawData.TabIndex = 2
        Me.CHK_ShowJctRawData.Text = "Show Junction Curve Data"
        Me.CHK_ShowJctRawData.UseVisualStyleBackColor = False
        '
        'CHK_ShowPipeElev
        '
        Me.CHK_ShowPipeElev.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ShowPipeElev.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ShowPipeElev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ShowPipeElev.Location = New System.Drawing.Point(30, 18)
        Me.CHK_ShowPipeElev.Name = "CHK_ShowPipeElev"
        Me.CHK_ShowPipeElev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ShowPipeElev.Size = New System.Drawing.Size(151, 19)
        Me.CHK_ShowPipeElev.TabIndex = 0
        Me.CHK_ShowPipeElev.Text = "Show Pipe Elevation Data"
        Me.CHK_ShowPipeElev.UseVisualStyleBackColor = False
        '
        'FRM_PipeElevations
        '
        Me.FRM_PipeElevations.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_PipeElevations.Controls.Add(Me.OPT_ShowPipeElev_All)
        Me.FRM_PipeElevations.Controls.Add(Me.OPT_ShowPipeElev_NonHorizontalOnly)
        Me.FRM_PipeElevations.Controls.Add(Me.OPT_ShowPipeElev_IntermediateOnly)
        Me.FRM_PipeElevations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_PipeElevations.Location = New System.Drawing.Point(20, 20)
        Me.FRM_PipeElevations.Name = "FRM_PipeElevations"
        Me.FRM_PipeElevations.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_PipeElevations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_PipeElevations.Size = New System.Drawing.Size(277, 83)
        Me.FRM_PipeElevations.TabIndex = 1
        Me.FRM_PipeElevations.TabStop = False
        '
        'OPT_ShowPipeElev_All
        '
        Me.OPT_ShowPipeElev_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowPipeElev_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowPipeElev_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowPipeElev_All.Location = New System.Drawing.Point(22, 58)
        Me.OPT_ShowPipeElev_All.Name = "OPT_ShowPipeElev_All"
        Me.OPT_ShowPipeElev_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowPipeElev_All.Size = New System.Drawing.Size(237, 18)
        Me.OPT_ShowPipeElev_All.TabIndex = 2
        Me.OPT_ShowPipeElev_All.TabStop = True
        Me.OPT_ShowPipeElev_All.Tag = "2"
        Me.OPT_ShowPipeElev_All.Text = "Show All Pipes"
        Me.OPT_ShowPipeElev_All.UseVisualStyleBackColor = False
        '
        'OPT_ShowPipeElev_NonHorizontalOnly
        '
        Me.OPT_ShowPipeElev_NonHorizontalOnly.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowPipeElev_NonHorizontalOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowPipeElev_NonHorizontalOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowPipeElev_NonHorizontalOnly.Location = New System.Drawing.Point(22, 39)
        Me.OPT_ShowPipeElev_NonHorizontalOnly.Name = "OPT_ShowPipeElev_NonHorizontalOnly"
        Me.OPT_ShowPipeElev_NonHorizontalOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowPipeElev_NonHorizontalOnly.Size = New System.Drawing.Size(237, 18)
        Me.OPT_ShowPipeElev_NonHorizontalOnly.TabIndex = 1
        Me.OPT_ShowPipeElev_NonHorizontalOnly.TabStop = True
        Me.OPT_ShowPipeElev_NonHorizontalOnly.Tag = "1"
        Me.OPT_ShowPipeElev_NonHorizontalOnly.Text = "Show Only Non-Horizontal Pipes"
        Me.OPT_ShowPipeElev_NonHorizontalOnly.UseVisualStyleBackColor = False
        '
        'OPT_ShowPipeElev_IntermediateOnly
        '
        Me.OPT_ShowPipeElev_IntermediateOnly.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowPipeElev_IntermediateOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowPipeElev_IntermediateOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowPipeElev_IntermediateOnly.Location = New System.Drawing.Point(22, 20)
        Me.OPT_ShowPipeElev_IntermediateOnly.Name = "OPT_ShowPipeElev_IntermediateOnly"
        Me.OPT_ShowPipeElev_IntermediateOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowPipeElev_IntermediateOnly.Size = New System.Drawing.Size(237, 18)
        Me.OPT_ShowPipeElev_IntermediateOnly.TabIndex = 0
        Me.OPT_ShowPipeElev_IntermediateOnly.TabStop = True
        Me.OPT_ShowPipeElev_IntermediateOnly.Tag = "0"
        Me.OPT_ShowPipeElev_IntermediateOnly.Text = "Show Only Pipes with Intermediate Elevations"
        Me.OPT_ShowPipeElev_IntermediateOnly.UseVisualStyleBackColor = False
        '
        'ModelDataControl_Form
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(616, 442)
        Me.ControlBox = False
        Me.Controls.Add(Me.BTN_UserDefault)
        Me.Controls.Add(Me.BTN_SaveAsDefaults)
        Me.Controls.Add(Me.BTN_AppDefaults)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_LoadControlFormat)
        Me.Controls.Add(Me.BTN_SaveControlFormat)
        Me.Controls.Add(Me.CHK_DB)
        Me.Controls.Add(Me.TAB_Input)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(79, 148)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ModelDataControl_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Model Data Control"
        CType(Me.TAB_Input, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Input.ResumeLayout(False)
        Me.TAB_Parameters.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me._FRM_TabFolder_0.PerformLayout()
        Me.TAB_ShowSelected.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRA_ShowJcts.ResumeLayout(False)
        Me.FRA_ShowPipes.ResumeLayout(False)
        Me.TAB_ScenarioFormat.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me._FRM_TabFolder_2.PerformLayout()
        Me.FRM_GridHeaderColor.ResumeLayout(False)
        Me.FRM_GridHeaderColor.PerformLayout()
        Me.FRM_DataChange.ResumeLayout(False)
        CType(Me.GRD_DataChangeFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_DisplayType.ResumeLayout(False)
        CType(Me.GRD_ScenarioColors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Other.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.FRM_PipeElevations.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
