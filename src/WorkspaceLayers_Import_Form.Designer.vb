<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkspaceLayers_Import_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkspaceLayers_Import_Form))
        Me.LBL_DefinedScenarios = New System.Windows.Forms.Label()
        Me.PNL_ScenarioTreeOptions = New System.Windows.Forms.Panel()
        Me.CHK_Clear = New System.Windows.Forms.CheckBox()
        Me.BTN_ShowSelected = New System.Windows.Forms.Button()
        Me.BTN_ShowAll = New System.Windows.Forms.Button()
        Me.LBL_NumCreatedLayers = New System.Windows.Forms.Label()
        Me.LBL_NumSelected = New System.Windows.Forms.Label()
        Me.BTN_Collapse = New System.Windows.Forms.Button()
        Me.BTN_Expand = New System.Windows.Forms.Button()
        Me.BTN_ExpandAll = New System.Windows.Forms.Button()
        Me.BTN_Invert = New System.Windows.Forms.Button()
        Me.BTN_None = New System.Windows.Forms.Button()
        Me.BTN_All = New System.Windows.Forms.Button()
        Me.BTN_CancelImport = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SeparatorControl2 = New DevExpress.XtraEditors.SeparatorControl()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.PNL_ScenarioSelectionPage = New System.Windows.Forms.Panel()
        Me.GRD_SelectScenarios = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_ImportPage = New System.Windows.Forms.Label()
        Me.BTN_Previous = New System.Windows.Forms.Button()
        Me.BTN_Next = New System.Windows.Forms.Button()
        Me.BTN_Done = New System.Windows.Forms.Button()
        Me.PNL_IntroPage = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LBL_IntroDesc = New System.Windows.Forms.LinkLabel()
        Me.LBL_IntroTitle = New System.Windows.Forms.Label()
        Me.PNL_ReviewPage = New System.Windows.Forms.Panel()
        Me.LBL_WhatNowDesc = New System.Windows.Forms.Label()
        Me.LBL_WhatNow = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LBL_TotalLayers = New System.Windows.Forms.Label()
        Me.LBL_NumPresets = New System.Windows.Forms.Label()
        Me.LBL_VRLayers = New System.Windows.Forms.Label()
        Me.LBL_ColorMaps = New System.Windows.Forms.Label()
        Me.LBL_NumStandard = New System.Windows.Forms.Label()
        Me.LBL_ReviewDesc = New System.Windows.Forms.Label()
        Me.PNL_ImportInfoPage = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PNL_ImportPreviewPage = New System.Windows.Forms.Panel()
        Me.LBL_ImportConfirm = New System.Windows.Forms.Label()
        Me.BTN_ImportLayers = New System.Windows.Forms.Button()
        Me.LBL_PreviewTotal = New System.Windows.Forms.Label()
        Me.LBL_PreviewPresets = New System.Windows.Forms.Label()
        Me.LBL_PreviewVR = New System.Windows.Forms.Label()
        Me.LBL_PreviewColorMaps = New System.Windows.Forms.Label()
        Me.LBL_PreviewStandard = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PNL_ScenarioTreeOptions.SuspendLayout()
        CType(Me.SeparatorControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ScenarioSelectionPage.SuspendLayout()
        CType(Me.GRD_SelectScenarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_IntroPage.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ReviewPage.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ImportInfoPage.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ImportPreviewPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'LBL_DefinedScenarios
        '
        Me.LBL_DefinedScenarios.AutoSize = True
        Me.LBL_DefinedScenarios.Location = New System.Drawing.Point(3, 8)
        Me.LBL_DefinedScenarios.Name = "LBL_DefinedScenarios"
        Me.LBL_DefinedScenarios.Size = New System.Drawing.Size(246, 13)
        Me.LBL_DefinedScenarios.TabIndex = 0
        Me.LBL_DefinedScenarios.Text = "Select Scenarios to Import into Workspace Layers:"
        '
        'PNL_ScenarioTreeOptions
        '
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.CHK_Clear)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_ShowSelected)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_ShowAll)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.LBL_NumCreatedLayers)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.LBL_NumSelected)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_Collapse)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_Expand)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_ExpandAll)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_Invert)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_None)
        Me.PNL_ScenarioTreeOptions.Controls.Add(Me.BTN_All)
        Me.PNL_ScenarioTreeOptions.Location = New System.Drawing.Point(3, 292)
        Me.PNL_ScenarioTreeOptions.Name = "PNL_ScenarioTreeOptions"
        Me.PNL_ScenarioTreeOptions.Size = New System.Drawing.Size(652, 59)
        Me.PNL_ScenarioTreeOptions.TabIndex = 4
        '
        'CHK_Clear
        '
        Me.CHK_Clear.AutoSize = True
        Me.CHK_Clear.Location = New System.Drawing.Point(246, 9)
        Me.CHK_Clear.Name = "CHK_Clear"
        Me.CHK_Clear.Size = New System.Drawing.Size(219, 17)
        Me.CHK_Clear.TabIndex = 12
        Me.CHK_Clear.Text = "Clear existing custom layers before import"
        Me.CHK_Clear.UseVisualStyleBackColor = True
        '
        'BTN_ShowSelected
        '
        Me.BTN_ShowSelected.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ShowSelected.Image = My.Resources.Resources.aft16_showSelected
        Me.BTN_ShowSelected.Location = New System.Drawing.Point(124, 29)
        Me.BTN_ShowSelected.Name = "BTN_ShowSelected"
        Me.BTN_ShowSelected.Size = New System.Drawing.Size(25, 23)
        Me.BTN_ShowSelected.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.BTN_ShowSelected, "Show Only Selected Scenarios")
        Me.BTN_ShowSelected.UseVisualStyleBackColor = False
        '
        'BTN_ShowAll
        '
        Me.BTN_ShowAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ShowAll.Image = My.Resources.Resources.aft16_showAll
        Me.BTN_ShowAll.Location = New System.Drawing.Point(97, 29)
        Me.BTN_ShowAll.Name = "BTN_ShowAll"
        Me.BTN_ShowAll.Size = New System.Drawing.Size(25, 23)
        Me.BTN_ShowAll.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.BTN_ShowAll, "Show All Scenarios")
        Me.BTN_ShowAll.UseVisualStyleBackColor = False
        '
        'LBL_NumCreatedLayers
        '
        Me.LBL_NumCreatedLayers.ForeColor = System.Drawing.Color.Blue
        Me.LBL_NumCreatedLayers.Location = New System.Drawing.Point(155, 34)
        Me.LBL_NumCreatedLayers.Name = "LBL_NumCreatedLayers"
        Me.LBL_NumCreatedLayers.Size = New System.Drawing.Size(358, 39)
        Me.LBL_NumCreatedLayers.TabIndex = 11
        Me.LBL_NumCreatedLayers.Text = "Up to x total layers will be created for each selected Scenario."
        Me.LBL_NumCreatedLayers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LBL_NumCreatedLayers.Visible = False
        '
        'LBL_NumSelected
        '
        Me.LBL_NumSelected.AutoSize = True
        Me.LBL_NumSelected.ForeColor = System.Drawing.Color.Blue
        Me.LBL_NumSelected.Location = New System.Drawing.Point(7, 34)
        Me.LBL_NumSelected.Name = "LBL_NumSelected"
        Me.LBL_NumSelected.Size = New System.Drawing.Size(82, 13)
        Me.LBL_NumSelected.TabIndex = 8
        Me.LBL_NumSelected.Text = "m of n selected."
        '
        'BTN_Collapse
        '
        Me.BTN_Collapse.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Collapse.Image = My.Resources.Resources.tb_CollapseTree
        Me.BTN_Collapse.Location = New System.Drawing.Point(624, 3)
        Me.BTN_Collapse.Name = "BTN_Collapse"
        Me.BTN_Collapse.Size = New System.Drawing.Size(25, 23)
        Me.BTN_Collapse.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.BTN_Collapse, "Contract All")
        Me.BTN_Collapse.UseVisualStyleBackColor = False
        '
        'BTN_Expand
        '
        Me.BTN_Expand.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Expand.Image = My.Resources.Resources.tb_ExpandTree
        Me.BTN_Expand.Location = New System.Drawing.Point(598, 3)
        Me.BTN_Expand.Name = "BTN_Expand"
        Me.BTN_Expand.Size = New System.Drawing.Size(25, 23)
        Me.BTN_Expand.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.BTN_Expand, "Expand Selected Scenario")
        Me.BTN_Expand.UseVisualStyleBackColor = False
        '
        'BTN_ExpandAll
        '
        Me.BTN_ExpandAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ExpandAll.Image = My.Resources.Resources.tb_ExpandAllTree
        Me.BTN_ExpandAll.Location = New System.Drawing.Point(572, 3)
        Me.BTN_ExpandAll.Name = "BTN_ExpandAll"
        Me.BTN_ExpandAll.Size = New System.Drawing.Size(25, 23)
        Me.BTN_ExpandAll.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandAll, "Expand All")
        Me.BTN_ExpandAll.UseVisualStyleBackColor = False
        '
        'BTN_Invert
        '
        Me.BTN_Invert.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Invert.Location = New System.Drawing.Point(95, 3)
        Me.BTN_Invert.Name = "BTN_Invert"
        Me.BTN_Invert.Size = New System.Drawing.Size(56, 23)
        Me.BTN_Invert.TabIndex = 2
        Me.BTN_Invert.Text = "Invert"
        Me.BTN_Invert.UseVisualStyleBackColor = False
        '
        'BTN_None
        '
        Me.BTN_None.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_None.Location = New System.Drawing.Point(45, 3)
        Me.BTN_None.Name = "BTN_None"
        Me.BTN_None.Size = New System.Drawing.Size(48, 23)
        Me.BTN_None.TabIndex = 1
        Me.BTN_None.Text = "&None"
        Me.BTN_None.UseVisualStyleBackColor = False
        '
        'BTN_All
        '
        Me.BTN_All.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_All.Location = New System.Drawing.Point(3, 3)
        Me.BTN_All.Name = "BTN_All"
        Me.BTN_All.Size = New System.Drawing.Size(40, 23)
        Me.BTN_All.TabIndex = 0
        Me.BTN_All.Text = "&All"
        Me.BTN_All.UseVisualStyleBackColor = False
        '
        'BTN_CancelImport
        '
        Me.BTN_CancelImport.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_CancelImport.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_CancelImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_CancelImport.Location = New System.Drawing.Point(563, 404)
        Me.BTN_CancelImport.Name = "BTN_CancelImport"
        Me.BTN_CancelImport.Size = New System.Drawing.Size(105, 25)
        Me.BTN_CancelImport.TabIndex = 10
        Me.BTN_CancelImport.Text = "     Cancel Import"
        Me.BTN_CancelImport.UseVisualStyleBackColor = False
        '
        'SeparatorControl2
        '
        Me.SeparatorControl2.BackColor = System.Drawing.SystemColors.Control
        Me.SeparatorControl2.LineColor = System.Drawing.Color.Gray
        Me.SeparatorControl2.LineThickness = 3
        Me.SeparatorControl2.Location = New System.Drawing.Point(-8, 26)
        Me.SeparatorControl2.Name = "SeparatorControl2"
        Me.SeparatorControl2.Size = New System.Drawing.Size(695, 23)
        Me.SeparatorControl2.TabIndex = 25
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 60000
        '
        'PNL_ScenarioSelectionPage
        '
        Me.PNL_ScenarioSelectionPage.Controls.Add(Me.GRD_SelectScenarios)
        Me.PNL_ScenarioSelectionPage.Controls.Add(Me.LBL_DefinedScenarios)
        Me.PNL_ScenarioSelectionPage.Controls.Add(Me.PNL_ScenarioTreeOptions)
        Me.PNL_ScenarioSelectionPage.Location = New System.Drawing.Point(9, 45)
        Me.PNL_ScenarioSelectionPage.Name = "PNL_ScenarioSelectionPage"
        Me.PNL_ScenarioSelectionPage.Size = New System.Drawing.Size(659, 354)
        Me.PNL_ScenarioSelectionPage.TabIndex = 26
        '
        'GRD_SelectScenarios
        '
        Me.GRD_SelectScenarios.Cols = 2
        Me.GRD_SelectScenarios.ColumnInfo = resources.GetString("GRD_SelectScenarios.ColumnInfo")
        Me.GRD_SelectScenarios.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_SelectScenarios.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_SelectScenarios.ExtendLastCol = True
        Me.GRD_SelectScenarios.FixedCols = 0
        Me.GRD_SelectScenarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_SelectScenarios.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_SelectScenarios.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_SelectScenarios.Location = New System.Drawing.Point(0, 26)
        Me.GRD_SelectScenarios.Name = "GRD_SelectScenarios"
        Me.GRD_SelectScenarios.NodeClosedPicture = Nothing
        Me.GRD_SelectScenarios.NodeOpenPicture = Nothing
        Me.GRD_SelectScenarios.OutlineCol = 1
        Me.GRD_SelectScenarios.Rows = 1
        Me.GRD_SelectScenarios.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.GRD_SelectScenarios.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_SelectScenarios.Size = New System.Drawing.Size(659, 263)
        Me.GRD_SelectScenarios.StyleInfo = resources.GetString("GRD_SelectScenarios.StyleInfo")
        Me.GRD_SelectScenarios.TabIndex = 5
        Me.GRD_SelectScenarios.Tree.Column = 1
        Me.GRD_SelectScenarios.Tree.Indent = 22
        Me.GRD_SelectScenarios.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_ImportPage
        '
        Me.LBL_ImportPage.AutoSize = True
        Me.LBL_ImportPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ImportPage.Location = New System.Drawing.Point(12, 9)
        Me.LBL_ImportPage.Name = "LBL_ImportPage"
        Me.LBL_ImportPage.Size = New System.Drawing.Size(337, 20)
        Me.LBL_ImportPage.TabIndex = 27
        Me.LBL_ImportPage.Text = "Introduction: Workspace Layers && Import"
        '
        'BTN_Previous
        '
        Me.BTN_Previous.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Previous.Location = New System.Drawing.Point(262, 404)
        Me.BTN_Previous.Name = "BTN_Previous"
        Me.BTN_Previous.Size = New System.Drawing.Size(75, 25)
        Me.BTN_Previous.TabIndex = 28
        Me.BTN_Previous.Text = "< Previous"
        Me.BTN_Previous.UseVisualStyleBackColor = False
        '
        'BTN_Next
        '
        Me.BTN_Next.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Next.Location = New System.Drawing.Point(343, 404)
        Me.BTN_Next.Name = "BTN_Next"
        Me.BTN_Next.Size = New System.Drawing.Size(75, 25)
        Me.BTN_Next.TabIndex = 29
        Me.BTN_Next.Text = "Next >"
        Me.BTN_Next.UseVisualStyleBackColor = False
        '
        'BTN_Done
        '
        Me.BTN_Done.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Done.Image = My.Resources.Resources.checktick
        Me.BTN_Done.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Done.Location = New System.Drawing.Point(482, 404)
        Me.BTN_Done.Name = "BTN_Done"
        Me.BTN_Done.Size = New System.Drawing.Size(75, 25)
        Me.BTN_Done.TabIndex = 30
        Me.BTN_Done.Text = "    Done"
        Me.BTN_Done.UseVisualStyleBackColor = False
        Me.BTN_Done.Visible = False
        '
        'PNL_IntroPage
        '
        Me.PNL_IntroPage.Controls.Add(Me.PictureBox2)
        Me.PNL_IntroPage.Controls.Add(Me.LBL_IntroDesc)
        Me.PNL_IntroPage.Controls.Add(Me.LBL_IntroTitle)
        Me.PNL_IntroPage.Location = New System.Drawing.Point(693, 45)
        Me.PNL_IntroPage.Name = "PNL_IntroPage"
        Me.PNL_IntroPage.Size = New System.Drawing.Size(659, 354)
        Me.PNL_IntroPage.TabIndex = 31
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(306, 82)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(344, 226)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 36
        Me.PictureBox2.TabStop = False
        '
        'LBL_IntroDesc
        '
        Me.LBL_IntroDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_IntroDesc.LinkArea = New System.Windows.Forms.LinkArea(412, 13)
        Me.LBL_IntroDesc.Location = New System.Drawing.Point(6, 105)
        Me.LBL_IntroDesc.Name = "LBL_IntroDesc"
        Me.LBL_IntroDesc.Size = New System.Drawing.Size(306, 197)
        Me.LBL_IntroDesc.TabIndex = 35
        Me.LBL_IntroDesc.TabStop = True
        Me.LBL_IntroDesc.Text = resources.GetString("LBL_IntroDesc.Text")
        Me.LBL_IntroDesc.UseCompatibleTextRendering = True
        '
        'LBL_IntroTitle
        '
        Me.LBL_IntroTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_IntroTitle.Location = New System.Drawing.Point(108, 19)
        Me.LBL_IntroTitle.Name = "LBL_IntroTitle"
        Me.LBL_IntroTitle.Size = New System.Drawing.Size(440, 28)
        Me.LBL_IntroTitle.TabIndex = 33
        Me.LBL_IntroTitle.Text = "What Is The Layers Import Assistant?"
        Me.LBL_IntroTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PNL_ReviewPage
        '
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_WhatNowDesc)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_WhatNow)
        Me.PNL_ReviewPage.Controls.Add(Me.PictureBox1)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_TotalLayers)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_NumPresets)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_VRLayers)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_ColorMaps)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_NumStandard)
        Me.PNL_ReviewPage.Controls.Add(Me.LBL_ReviewDesc)
        Me.PNL_ReviewPage.Location = New System.Drawing.Point(1375, 45)
        Me.PNL_ReviewPage.Name = "PNL_ReviewPage"
        Me.PNL_ReviewPage.Size = New System.Drawing.Size(659, 354)
        Me.PNL_ReviewPage.TabIndex = 32
        '
        'LBL_WhatNowDesc
        '
        Me.LBL_WhatNowDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_WhatNowDesc.Location = New System.Drawing.Point(23, 205)
        Me.LBL_WhatNowDesc.Name = "LBL_WhatNowDesc"
        Me.LBL_WhatNowDesc.Size = New System.Drawing.Size(263, 120)
        Me.LBL_WhatNowDesc.TabIndex = 9
        Me.LBL_WhatNowDesc.Text = resources.GetString("LBL_WhatNowDesc.Text")
        '
        'LBL_WhatNow
        '
        Me.LBL_WhatNow.AutoSize = True
        Me.LBL_WhatNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_WhatNow.Location = New System.Drawing.Point(101, 174)
        Me.LBL_WhatNow.Name = "LBL_WhatNow"
        Me.LBL_WhatNow.Size = New System.Drawing.Size(100, 20)
        Me.LBL_WhatNow.TabIndex = 8
        Me.LBL_WhatNow.Text = "What Now?"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(292, 186)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(351, 139)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'LBL_TotalLayers
        '
        Me.LBL_TotalLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_TotalLayers.ForeColor = System.Drawing.Color.Blue
        Me.LBL_TotalLayers.Location = New System.Drawing.Point(59, 64)
        Me.LBL_TotalLayers.Name = "LBL_TotalLayers"
        Me.LBL_TotalLayers.Size = New System.Drawing.Size(131, 23)
        Me.LBL_TotalLayers.TabIndex = 6
        Me.LBL_TotalLayers.Text = "8 Total Layers"
        '
        'LBL_NumPresets
        '
        Me.LBL_NumPresets.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_NumPresets.ForeColor = System.Drawing.Color.Blue
        Me.LBL_NumPresets.Location = New System.Drawing.Point(59, 134)
        Me.LBL_NumPresets.Name = "LBL_NumPresets"
        Me.LBL_NumPresets.Size = New System.Drawing.Size(139, 23)
        Me.LBL_NumPresets.TabIndex = 5
        Me.LBL_NumPresets.Text = "3 Layer Presets"
        '
        'LBL_VRLayers
        '
        Me.LBL_VRLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_VRLayers.ForeColor = System.Drawing.Color.Blue
        Me.LBL_VRLayers.Location = New System.Drawing.Point(266, 98)
        Me.LBL_VRLayers.Name = "LBL_VRLayers"
        Me.LBL_VRLayers.Size = New System.Drawing.Size(171, 23)
        Me.LBL_VRLayers.TabIndex = 4
        Me.LBL_VRLayers.Text = "1 Visual Report Layers"
        '
        'LBL_ColorMaps
        '
        Me.LBL_ColorMaps.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ColorMaps.ForeColor = System.Drawing.Color.Blue
        Me.LBL_ColorMaps.Location = New System.Drawing.Point(464, 98)
        Me.LBL_ColorMaps.Name = "LBL_ColorMaps"
        Me.LBL_ColorMaps.Size = New System.Drawing.Size(156, 23)
        Me.LBL_ColorMaps.TabIndex = 3
        Me.LBL_ColorMaps.Text = "1 Color Map Layers"
        '
        'LBL_NumStandard
        '
        Me.LBL_NumStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_NumStandard.ForeColor = System.Drawing.Color.Blue
        Me.LBL_NumStandard.Location = New System.Drawing.Point(102, 98)
        Me.LBL_NumStandard.Name = "LBL_NumStandard"
        Me.LBL_NumStandard.Size = New System.Drawing.Size(149, 23)
        Me.LBL_NumStandard.TabIndex = 2
        Me.LBL_NumStandard.Text = "6 Standard Layers"
        '
        'LBL_ReviewDesc
        '
        Me.LBL_ReviewDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ReviewDesc.Location = New System.Drawing.Point(133, 7)
        Me.LBL_ReviewDesc.Name = "LBL_ReviewDesc"
        Me.LBL_ReviewDesc.Size = New System.Drawing.Size(394, 57)
        Me.LBL_ReviewDesc.TabIndex = 1
        Me.LBL_ReviewDesc.Text = "Workspace Layers Import has completed, producing the following layers and Layer P" &
    "resets:"
        Me.LBL_ReviewDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PNL_ImportInfoPage
        '
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label2)
        Me.PNL_ImportInfoPage.Controls.Add(Me.PictureBox3)
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label4)
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label7)
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label6)
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label5)
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label3)
        Me.PNL_ImportInfoPage.Controls.Add(Me.Label1)
        Me.PNL_ImportInfoPage.Location = New System.Drawing.Point(2040, 45)
        Me.PNL_ImportInfoPage.Name = "PNL_ImportInfoPage"
        Me.PNL_ImportInfoPage.Size = New System.Drawing.Size(659, 354)
        Me.PNL_ImportInfoPage.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(102, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(297, 17)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "- The visual settings of only specific scenarios"
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(360, 166)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(283, 180)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 44
        Me.PictureBox3.TabStop = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(23, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(320, 146)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(102, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(366, 17)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "- Unique Visual Reports/Color Maps of multiple scenarios"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(102, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(482, 17)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "- Unique workspace object colors and/or label settings of multiple scenarios"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(53, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(435, 20)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "We recommend the use of this tool if you want to preserve:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 166)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(341, 28)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "What Should You Expect?"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(131, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(409, 28)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "When Should You Use This Tool?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PNL_ImportPreviewPage
        '
        Me.PNL_ImportPreviewPage.Controls.Add(Me.LBL_ImportConfirm)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.BTN_ImportLayers)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.LBL_PreviewTotal)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.LBL_PreviewPresets)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.LBL_PreviewVR)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.LBL_PreviewColorMaps)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.LBL_PreviewStandard)
        Me.PNL_ImportPreviewPage.Controls.Add(Me.Label15)
        Me.PNL_ImportPreviewPage.Location = New System.Drawing.Point(2705, 45)
        Me.PNL_ImportPreviewPage.Name = "PNL_ImportPreviewPage"
        Me.PNL_ImportPreviewPage.Size = New System.Drawing.Size(659, 354)
        Me.PNL_ImportPreviewPage.TabIndex = 35
        '
        'LBL_ImportConfirm
        '
        Me.LBL_ImportConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ImportConfirm.Location = New System.Drawing.Point(59, 260)
        Me.LBL_ImportConfirm.Name = "LBL_ImportConfirm"
        Me.LBL_ImportConfirm.Size = New System.Drawing.Size(546, 42)
        Me.LBL_ImportConfirm.TabIndex = 11
        Me.LBL_ImportConfirm.Text = "Press ""Import Layers"" below to proceed with the import and create these layers. I" &
    "f you would like to make any changes, click ""Previous"" to return to Scenario sel" &
    "ection."
        Me.LBL_ImportConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BTN_ImportLayers
        '
        Me.BTN_ImportLayers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_ImportLayers.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ImportLayers.Image = My.Resources.Resources.aft16_load2
        Me.BTN_ImportLayers.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_ImportLayers.Location = New System.Drawing.Point(276, 319)
        Me.BTN_ImportLayers.Name = "BTN_ImportLayers"
        Me.BTN_ImportLayers.Size = New System.Drawing.Size(105, 25)
        Me.BTN_ImportLayers.TabIndex = 10
        Me.BTN_ImportLayers.Text = "       Import Layers"
        Me.BTN_ImportLayers.UseVisualStyleBackColor = False
        '
        'LBL_PreviewTotal
        '
        Me.LBL_PreviewTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PreviewTotal.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PreviewTotal.Location = New System.Drawing.Point(59, 115)
        Me.LBL_PreviewTotal.Name = "LBL_PreviewTotal"
        Me.LBL_PreviewTotal.Size = New System.Drawing.Size(131, 23)
        Me.LBL_PreviewTotal.TabIndex = 6
        Me.LBL_PreviewTotal.Text = "8 Total Layers"
        '
        'LBL_PreviewPresets
        '
        Me.LBL_PreviewPresets.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PreviewPresets.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PreviewPresets.Location = New System.Drawing.Point(59, 185)
        Me.LBL_PreviewPresets.Name = "LBL_PreviewPresets"
        Me.LBL_PreviewPresets.Size = New System.Drawing.Size(139, 23)
        Me.LBL_PreviewPresets.TabIndex = 5
        Me.LBL_PreviewPresets.Text = "3 Layer Presets"
        '
        'LBL_PreviewVR
        '
        Me.LBL_PreviewVR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PreviewVR.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PreviewVR.Location = New System.Drawing.Point(266, 149)
        Me.LBL_PreviewVR.Name = "LBL_PreviewVR"
        Me.LBL_PreviewVR.Size = New System.Drawing.Size(171, 23)
        Me.LBL_PreviewVR.TabIndex = 4
        Me.LBL_PreviewVR.Text = "1 Visual Report Layers"
        '
        'LBL_PreviewColorMaps
        '
        Me.LBL_PreviewColorMaps.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PreviewColorMaps.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PreviewColorMaps.Location = New System.Drawing.Point(464, 149)
        Me.LBL_PreviewColorMaps.Name = "LBL_PreviewColorMaps"
        Me.LBL_PreviewColorMaps.Size = New System.Drawing.Size(156, 23)
        Me.LBL_PreviewColorMaps.TabIndex = 3
        Me.LBL_PreviewColorMaps.Text = "1 Color Map Layers"
        '
        'LBL_PreviewStandard
        '
        Me.LBL_PreviewStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_PreviewStandard.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PreviewStandard.Location = New System.Drawing.Point(102, 149)
        Me.LBL_PreviewStandard.Name = "LBL_PreviewStandard"
        Me.LBL_PreviewStandard.Size = New System.Drawing.Size(149, 23)
        Me.LBL_PreviewStandard.TabIndex = 2
        Me.LBL_PreviewStandard.Text = "6 Standard Layers"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(121, 34)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(437, 57)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "The selected Scenarios have been analyzed, and the Layers Import tool will produc" &
    "e the following imported layers:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WorkspaceLayers_Import_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(676, 433)
        Me.ControlBox = False
        Me.Controls.Add(Me.PNL_ImportPreviewPage)
        Me.Controls.Add(Me.PNL_ImportInfoPage)
        Me.Controls.Add(Me.PNL_ReviewPage)
        Me.Controls.Add(Me.PNL_IntroPage)
        Me.Controls.Add(Me.BTN_Done)
        Me.Controls.Add(Me.BTN_Next)
        Me.Controls.Add(Me.BTN_Previous)
        Me.Controls.Add(Me.BTN_CancelImport)
        Me.Controls.Add(Me.LBL_ImportPage)
        Me.Controls.Add(Me.PNL_ScenarioSelectionPage)
        Me.Controls.Add(Me.SeparatorControl2)
        Me.MaximumSize = New System.Drawing.Size(692, 472)
        Me.MinimumSize = New System.Drawing.Size(692, 472)
        Me.Name = "WorkspaceLayers_Import_Form"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Workspace Layers Import Assistant"
        Me.PNL_ScenarioTreeOptions.ResumeLayout(False)
        Me.PNL_ScenarioTreeOptions.PerformLayout()
        CType(Me.SeparatorControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ScenarioSelectionPage.ResumeLayout(False)
        Me.PNL_ScenarioSelectionPage.PerformLayout()
        CType(Me.GRD_SelectScenarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_IntroPage.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ReviewPage.ResumeLayout(False)
        Me.PNL_ReviewPage.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ImportInfoPage.ResumeLayout(False)
        Me.PNL_ImportInfoPage.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ImportPreviewPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LBL_DefinedScenarios As System.Windows.Forms.Label
    Friend WithEvents PNL_ScenarioTreeOptions As System.Windows.Forms.Panel
    Friend WithEvents BTN_ExpandAll As System.Windows.Forms.Button
    Friend WithEvents BTN_Invert As System.Windows.Forms.Button
    Friend WithEvents BTN_None As System.Windows.Forms.Button
    Friend WithEvents BTN_All As System.Windows.Forms.Button
    Friend WithEvents BTN_ShowSelected As System.Windows.Forms.Button
    Friend WithEvents BTN_ShowAll As System.Windows.Forms.Button
    Friend WithEvents LBL_NumSelected As System.Windows.Forms.Label
    Friend WithEvents BTN_Collapse As System.Windows.Forms.Button
    Friend WithEvents BTN_Expand As System.Windows.Forms.Button
    Friend WithEvents BTN_CancelImport As System.Windows.Forms.Button
    Friend WithEvents LBL_NumCreatedLayers As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SeparatorControl2 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents PNL_ScenarioSelectionPage As System.Windows.Forms.Panel
    Friend WithEvents LBL_ImportPage As System.Windows.Forms.Label
    Friend WithEvents BTN_Previous As System.Windows.Forms.Button
    Friend WithEvents BTN_Next As System.Windows.Forms.Button
    Friend WithEvents BTN_Done As System.Windows.Forms.Button
    Friend WithEvents PNL_IntroPage As System.Windows.Forms.Panel
    Friend WithEvents PNL_ReviewPage As System.Windows.Forms.Panel
    Friend WithEvents LBL_IntroDesc As System.Windows.Forms.LinkLabel
    Friend WithEvents LBL_IntroTitle As System.Windows.Forms.Label
    Friend WithEvents LBL_TotalLayers As System.Windows.Forms.Label
    Friend WithEvents LBL_NumPresets As System.Windows.Forms.Label
    Friend WithEvents LBL_VRLayers As System.Windows.Forms.Label
    Friend WithEvents LBL_ColorMaps As System.Windows.Forms.Label
    Friend WithEvents LBL_NumStandard As System.Windows.Forms.Label
    Friend WithEvents LBL_ReviewDesc As System.Windows.Forms.Label
    Friend WithEvents LBL_WhatNowDesc As System.Windows.Forms.Label
    Friend WithEvents LBL_WhatNow As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents GRD_SelectScenarios As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents PNL_ImportInfoPage As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PNL_ImportPreviewPage As System.Windows.Forms.Panel
    Friend WithEvents LBL_PreviewTotal As System.Windows.Forms.Label
    Friend WithEvents LBL_PreviewPresets As System.Windows.Forms.Label
    Friend WithEvents LBL_PreviewVR As System.Windows.Forms.Label
    Friend WithEvents LBL_PreviewColorMaps As System.Windows.Forms.Label
    Friend WithEvents LBL_PreviewStandard As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LBL_ImportConfirm As System.Windows.Forms.Label
    Friend WithEvents BTN_ImportLayers As System.Windows.Forms.Button
    Friend WithEvents CHK_Clear As System.Windows.Forms.CheckBox
End Class
