Partial Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    ' Designer code for the controls this form declares: each is created, put in its
    ' container and placed in a plain top-to-bottom layout.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TVW_Junctions = New System.Windows.Forms.TreeView()
        Me.TVW_Summary = New System.Windows.Forms.TreeView()
        Me.BTN_DeleteJctCost = New System.Windows.Forms.Button()
        Me.GRD_JctCosts = New RENVEVIAGrid()
        Me.LBL_CurrentJunction = New System.Windows.Forms.Label()
        Me.LBL_JctList = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.TAB_Junctions = New RENVEVIATabPage()
        Me.BTN_ExpandTree_FittingsLosses = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree_FittingsLosses = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode_FittingsLosses = New System.Windows.Forms.Button()
        Me.BTN_DeleteAddLossCost = New System.Windows.Forms.Button()
        Me.BTN_NewAddLossCost = New System.Windows.Forms.Button()
        Me.LBL_Abbreviations_Miller = New System.Windows.Forms.Label()
        Me.LBL_Abbreviations_Crane = New System.Windows.Forms.Label()
        Me.LBL_Abbreviations_Degrees = New System.Windows.Forms.Label()
        Me.LBL_Abbreviations_AreaRatio = New System.Windows.Forms.Label()
        Me.LBL_Abbreviations_PctOpen = New System.Windows.Forms.Label()
        Me.LBL_Abbreviations_Diameter = New System.Windows.Forms.Label()
        Me.LBL_Abbreviations_Abbreviations = New System.Windows.Forms.Label()
        Me.FRM_ValveDef = New System.Windows.Forms.GroupBox()
        Me.GRD_AddLossCosts = New RENVEVIAGrid()
        Me.LBL_CurrentAddLoss = New System.Windows.Forms.Label()
        Me.LBL_AddLossList = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.TAB_FittingsAndLosses = New RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.TAB_Flanges = New RENVEVIATabPage()
        Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel()
        Me.TAB_Insulation = New RENVEVIATabPage()
        Me._FRM_TabFolder_6 = New System.Windows.Forms.Panel()
        Me.TAB_Operational = New RENVEVIATabPage()
        Me.BTN_GetNominalID = New System.Windows.Forms.Button()
        Me.BTN_ScaleMultiplier = New System.Windows.Forms.Button()
        Me.BTN_RenameScaleTable = New System.Windows.Forms.Button()
        Me.BTN_DeleteScaleTable = New System.Windows.Forms.Button()
        Me.CMB_ScaleTableUnits = New UnitComboBox()
        Me.BTN_AddScaleTable = New System.Windows.Forms.Button()
        Me.GRD_ScaleTable = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_Tables = New System.Windows.Forms.Label()
        Me.LBL_OptionalColor = New System.Windows.Forms.Label()
        Me.LBL_TableUnits = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_7 = New System.Windows.Forms.Panel()
        Me.TAB_Tables = New RENVEVIATabPage()
        Me.BTN_Copy = New System.Windows.Forms.Button()
        Me.BTN_File = New System.Windows.Forms.Button()
        Me.BTN_ExpandTree_Summary = New System.Windows.Forms.Button()
        Me.LBL_Abbreviations_Idelchik = New System.Windows.Forms.Label()
        Me.LBL_Comment = New System.Windows.Forms.Label()
        Me.BTN_CollapseTree_Summary = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode_Summary = New System.Windows.Forms.Button()
        Me._FRM_TabFolder_8 = New System.Windows.Forms.Panel()
        Me.TAB_Summary = New RENVEVIATabPage()
        Me.TAB_Specs = New RENVEVIATab()
        Me.LST_Summary = New RENVEVIAListBox()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.LBL_Legend = New System.Windows.Forms.Label()
        Me.LBL_DBInternalColor = New System.Windows.Forms.Label()
        Me.LBL_DBExternalColor = New System.Windows.Forms.Label()
        Me.LBL_DBLocalUserColor = New System.Windows.Forms.Label()
        Me.BTN_SaveAs = New System.Windows.Forms.Button()
        Me.BTN_OpenAny = New System.Windows.Forms.Button()
        Me.BTN_Save = New System.Windows.Forms.Button()
        Me.BTN_Open = New System.Windows.Forms.Button()
        Me.BTN_New = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.LBL_NoDBMessage = New System.Windows.Forms.Label()
        Me.BTN_NoneGlobal = New System.Windows.Forms.Button()
        Me.OPT_CostType_NonMonetary = New System.Windows.Forms.RadioButton()
        Me.OPT_CostType_Monetary = New System.Windows.Forms.RadioButton()
        Me.TXT_Association = New System.Windows.Forms.TextBox()
        Me.CMB_MonetaryUnit = New UnitComboBox()
        Me.TXT_Description = New System.Windows.Forms.TextBox()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.GRD_GlobalMultipliers = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_Global = New System.Windows.Forms.Label()
        Me.LBL_CostType = New System.Windows.Forms.Label()
        Me.LBL_Association = New System.Windows.Forms.Label()
        Me.LBL_MonetaryUnit = New System.Windows.Forms.Label()
        Me.LBL_Description = New System.Windows.Forms.Label()
        Me.LBL_Notes = New System.Windows.Forms.Label()
        Me.LBL_CostFilename2 = New System.Windows.Forms.Label()
        Me.LBL_EngineeringFilename2 = New System.Windows.Forms.Label()
        Me.LBL_EngineeringDescription2 = New System.Windows.Forms.Label()
        Me.LBL_EngineeringDescription = New System.Windows.Forms.Label()
        Me.LBL_EngineeringFilename = New System.Windows.Forms.Label()
        Me.LBL_CostFilename = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.TAB_General = New RENVEVIATabPage()
        Me.BTN_ExpandTree_PipeMaterials = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree_PipeMaterials = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode_PipeMaterials = New System.Windows.Forms.Button()
        Me.OPT_Sort_MaterialSizeType = New System.Windows.Forms.RadioButton()
        Me.OPT_Sort_MaterialTypeSize = New System.Windows.Forms.RadioButton()
        Me.FRM_Sort = New System.Windows.Forms.GroupBox()
        Me.GRD_MaterialCosts = New RENVEVIAGrid()
        Me.BTN_DeleteMaterialCost = New System.Windows.Forms.Button()
        Me.BTN_NewMaterialCost = New System.Windows.Forms.Button()
        Me.LBL_Diameter = New System.Windows.Forms.Label()
        Me.LBL_CurrentPipe = New System.Windows.Forms.Label()
        Me.LBL_MSTHeader = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.TAB_PipeMaterials = New RENVEVIATabPage()
        Me.BTN_ExpandTree_Junctions = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree_Junctions = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode_Junctions = New System.Windows.Forms.Button()
        Me.BTN_JctEngData = New System.Windows.Forms.Button()
        Me.BTN_NewJctCost = New System.Windows.Forms.Button()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TVW_Materials = New System.Windows.Forms.TreeView()
        Me.LVW_ScaleTables = New System.Windows.Forms.ListView()
        Me.TVW_AddLoss = New System.Windows.Forms.TreeView()
        Me.BTN_MaterialExport = New System.Windows.Forms.Button()
        Me.BTN_MaterialImport = New System.Windows.Forms.Button()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.FRM_ANSDiscreteOptions = New System.Windows.Forms.GroupBox()
        Me.CHK_ValveDiscrete = New System.Windows.Forms.CheckBox()
        Me.CHK_PumpDiscrete = New System.Windows.Forms.CheckBox()
        Me.BTN_JunctionImport = New System.Windows.Forms.Button()
        Me.BTN_JunctionExport = New System.Windows.Forms.Button()
        Me.PNL_Info = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LBL_OpenAny = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBL_OpenAvail = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LBL_New = New System.Windows.Forms.Label()
        Me.LBL_Info = New System.Windows.Forms.Label()
        Me.BTN_EditTableGrid = New AFTButtonSplit()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.TAB_Junctions.SuspendLayout()
        Me.FRM_ValveDef.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.TAB_FittingsAndLosses.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.TAB_Flanges.SuspendLayout()
        Me.TAB_Insulation.SuspendLayout()
        Me.TAB_Operational.SuspendLayout()
        Me._FRM_TabFolder_7.SuspendLayout()
        Me.TAB_Tables.SuspendLayout()
        Me.TAB_Summary.SuspendLayout()
        Me.TAB_Specs.SuspendLayout()
        Me.TAB_General.SuspendLayout()
        Me.FRM_Sort.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.TAB_PipeMaterials.SuspendLayout()
        Me.FRM_ANSDiscreteOptions.SuspendLayout()
        Me.PNL_Info.SuspendLayout()
        CType(Me.GRD_JctCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_AddLossCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_ScaleTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_GlobalMultipliers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_MaterialCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TVW_Junctions
        '
        Me.TVW_Junctions.Location = New System.Drawing.Point(712, 8)
        Me.TVW_Junctions.Name = "TVW_Junctions"
        Me.TVW_Junctions.Size = New System.Drawing.Size(220, 160)
        '
        'TVW_Summary
        '
        Me.TVW_Summary.Location = New System.Drawing.Point(712, 172)
        Me.TVW_Summary.Name = "TVW_Summary"
        Me.TVW_Summary.Size = New System.Drawing.Size(220, 160)
        '
        'BTN_DeleteJctCost
        '
        Me.BTN_DeleteJctCost.Location = New System.Drawing.Point(712, 336)
        Me.BTN_DeleteJctCost.Name = "BTN_DeleteJctCost"
        Me.BTN_DeleteJctCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DeleteJctCost.Text = "Delete Jct Cost"
        '
        'GRD_JctCosts
        '
        Me.GRD_JctCosts.Location = New System.Drawing.Point(944, 8)
        Me.GRD_JctCosts.Name = "GRD_JctCosts"
        Me.GRD_JctCosts.Size = New System.Drawing.Size(420, 160)
        '
        'LBL_CurrentJunction
        '
        Me.LBL_CurrentJunction.Location = New System.Drawing.Point(944, 172)
        Me.LBL_CurrentJunction.Name = "LBL_CurrentJunction"
        Me.LBL_CurrentJunction.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CurrentJunction.Text = "Current Junction"
        '
        'LBL_JctList
        '
        Me.LBL_JctList.Location = New System.Drawing.Point(944, 193)
        Me.LBL_JctList.Name = "LBL_JctList"
        Me.LBL_JctList.Size = New System.Drawing.Size(150, 17)
        Me.LBL_JctList.Text = "Jct List"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_GetNominalID)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_ScaleMultiplier)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_RenameScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_DeleteScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.CMB_ScaleTableUnits)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_AddScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.GRD_ScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_Tables)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_OptionalColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_TableUnits)
        Me._FRM_TabFolder_2.Controls.Add(Me.LVW_ScaleTables)
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(668, 411)
        '
        'TAB_Junctions
        '
        Me.TAB_Junctions.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_Junctions.Name = "TAB_Junctions"
        Me.TAB_Junctions.Text = "Junctions"
        '
        'BTN_ExpandTree_FittingsLosses
        '
        Me.BTN_ExpandTree_FittingsLosses.Location = New System.Drawing.Point(8, 20)
        Me.BTN_ExpandTree_FittingsLosses.Name = "BTN_ExpandTree_FittingsLosses"
        Me.BTN_ExpandTree_FittingsLosses.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandTree_FittingsLosses.Text = "Expand Tree Fittings Losses"
        '
        'BTN_CollapseTree_FittingsLosses
        '
        Me.BTN_CollapseTree_FittingsLosses.Location = New System.Drawing.Point(8, 49)
        Me.BTN_CollapseTree_FittingsLosses.Name = "BTN_CollapseTree_FittingsLosses"
        Me.BTN_CollapseTree_FittingsLosses.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CollapseTree_FittingsLosses.Text = "Collapse Tree Fittings Losses"
        '
        'BTN_ExpandNode_FittingsLosses
        '
        Me.BTN_ExpandNode_FittingsLosses.Location = New System.Drawing.Point(8, 78)
        Me.BTN_ExpandNode_FittingsLosses.Name = "BTN_ExpandNode_FittingsLosses"
        Me.BTN_ExpandNode_FittingsLosses.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandNode_FittingsLosses.Text = "Expand Node Fittings Losses"
        '
        'BTN_DeleteAddLossCost
        '
        Me.BTN_DeleteAddLossCost.Location = New System.Drawing.Point(8, 107)
        Me.BTN_DeleteAddLossCost.Name = "BTN_DeleteAddLossCost"
        Me.BTN_DeleteAddLossCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DeleteAddLossCost.Text = "Delete Add Loss Cost"
        '
        'BTN_NewAddLossCost
        '
        Me.BTN_NewAddLossCost.Location = New System.Drawing.Point(8, 136)
        Me.BTN_NewAddLossCost.Name = "BTN_NewAddLossCost"
        Me.BTN_NewAddLossCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_NewAddLossCost.Text = "New Add Loss Cost"
        '
        'LBL_Abbreviations_Miller
        '
        Me.LBL_Abbreviations_Miller.Location = New System.Drawing.Point(8, 165)
        Me.LBL_Abbreviations_Miller.Name = "LBL_Abbreviations_Miller"
        Me.LBL_Abbreviations_Miller.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_Miller.Text = "Abbreviations Miller"
        '
        'LBL_Abbreviations_Crane
        '
        Me.LBL_Abbreviations_Crane.Location = New System.Drawing.Point(8, 186)
        Me.LBL_Abbreviations_Crane.Name = "LBL_Abbreviations_Crane"
        Me.LBL_Abbreviations_Crane.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_Crane.Text = "Abbreviations Crane"
        '
        'LBL_Abbreviations_Degrees
        '
        Me.LBL_Abbreviations_Degrees.Location = New System.Drawing.Point(8, 207)
        Me.LBL_Abbreviations_Degrees.Name = "LBL_Abbreviations_Degrees"
        Me.LBL_Abbreviations_Degrees.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_Degrees.Text = "Abbreviations Degrees"
        '
        'LBL_Abbreviations_AreaRatio
        '
        Me.LBL_Abbreviations_AreaRatio.Location = New System.Drawing.Point(8, 228)
        Me.LBL_Abbreviations_AreaRatio.Name = "LBL_Abbreviations_AreaRatio"
        Me.LBL_Abbreviations_AreaRatio.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_AreaRatio.Text = "Abbreviations Area Ratio"
        '
        'LBL_Abbreviations_PctOpen
        '
        Me.LBL_Abbreviations_PctOpen.Location = New System.Drawing.Point(8, 249)
        Me.LBL_Abbreviations_PctOpen.Name = "LBL_Abbreviations_PctOpen"
        Me.LBL_Abbreviations_PctOpen.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_PctOpen.Text = "Abbreviations Pct Open"
        '
        'LBL_Abbreviations_Diameter
        '
        Me.LBL_Abbreviations_Diameter.Location = New System.Drawing.Point(8, 270)
        Me.LBL_Abbreviations_Diameter.Name = "LBL_Abbreviations_Diameter"
        Me.LBL_Abbreviations_Diameter.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_Diameter.Text = "Abbreviations Diameter"
        '
        'LBL_Abbreviations_Abbreviations
        '
        Me.LBL_Abbreviations_Abbreviations.Location = New System.Drawing.Point(8, 291)
        Me.LBL_Abbreviations_Abbreviations.Name = "LBL_Abbreviations_Abbreviations"
        Me.LBL_Abbreviations_Abbreviations.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_Abbreviations.Text = "Abbreviations Abbreviations"
        '
        'FRM_ValveDef
        '
        Me.FRM_ValveDef.Controls.Add(Me.BTN_ExpandTree_FittingsLosses)
        Me.FRM_ValveDef.Controls.Add(Me.BTN_CollapseTree_FittingsLosses)
        Me.FRM_ValveDef.Controls.Add(Me.BTN_ExpandNode_FittingsLosses)
        Me.FRM_ValveDef.Controls.Add(Me.BTN_DeleteAddLossCost)
        Me.FRM_ValveDef.Controls.Add(Me.BTN_NewAddLossCost)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_Miller)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_Crane)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_Degrees)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_AreaRatio)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_PctOpen)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_Diameter)
        Me.FRM_ValveDef.Controls.Add(Me.LBL_Abbreviations_Abbreviations)
        Me.FRM_ValveDef.Location = New System.Drawing.Point(1376, 8)
        Me.FRM_ValveDef.Name = "FRM_ValveDef"
        Me.FRM_ValveDef.Size = New System.Drawing.Size(166, 318)
        Me.FRM_ValveDef.Text = "Valve Def"
        '
        'GRD_AddLossCosts
        '
        Me.GRD_AddLossCosts.Location = New System.Drawing.Point(1376, 330)
        Me.GRD_AddLossCosts.Name = "GRD_AddLossCosts"
        Me.GRD_AddLossCosts.Size = New System.Drawing.Size(420, 160)
        '
        'LBL_CurrentAddLoss
        '
        Me.LBL_CurrentAddLoss.Location = New System.Drawing.Point(1376, 494)
        Me.LBL_CurrentAddLoss.Name = "LBL_CurrentAddLoss"
        Me.LBL_CurrentAddLoss.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CurrentAddLoss.Text = "Current Add Loss"
        '
        'LBL_AddLossList
        '
        Me.LBL_AddLossList.Location = New System.Drawing.Point(1808, 8)
        Me.LBL_AddLossList.Name = "LBL_AddLossList"
        Me.LBL_AddLossList.Size = New System.Drawing.Size(150, 17)
        Me.LBL_AddLossList.Text = "Add Loss List"
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Description)
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(166, 40)
        '
        'TAB_FittingsAndLosses
        '
        Me.TAB_FittingsAndLosses.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_FittingsAndLosses.Name = "TAB_FittingsAndLosses"
        Me.TAB_FittingsAndLosses.Text = "  Fittings && Lo&sses  "
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.Controls.Add(Me.Label3)
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(166, 40)
        '
        'TAB_Flanges
        '
        Me.TAB_Flanges.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_Flanges.Name = "TAB_Flanges"
        Me.TAB_Flanges.Text = "  Flan&ges    "
        '
        '_FRM_TabFolder_5
        '
        Me._FRM_TabFolder_5.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
        Me._FRM_TabFolder_5.Size = New System.Drawing.Size(120, 40)
        '
        'TAB_Insulation
        '
        Me.TAB_Insulation.Controls.Add(Me._FRM_TabFolder_5)
        Me.TAB_Insulation.Name = "TAB_Insulation"
        Me.TAB_Insulation.Text = "Insulation"
        '
        '_FRM_TabFolder_6
        '
        Me._FRM_TabFolder_6.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_6.Name = "_FRM_TabFolder_6"
        Me._FRM_TabFolder_6.Size = New System.Drawing.Size(120, 40)
        '
        'TAB_Operational
        '
        Me.TAB_Operational.Controls.Add(Me._FRM_TabFolder_6)
        Me.TAB_Operational.Name = "TAB_Operational"
        Me.TAB_Operational.Text = "Operational"
        '
        'BTN_GetNominalID
        '
        Me.BTN_GetNominalID.Location = New System.Drawing.Point(8, 8)
        Me.BTN_GetNominalID.Name = "BTN_GetNominalID"
        Me.BTN_GetNominalID.Size = New System.Drawing.Size(85, 25)
        Me.BTN_GetNominalID.Text = "Get Nominal D&iameter..."
        '
        'BTN_ScaleMultiplier
        '
        Me.BTN_ScaleMultiplier.Location = New System.Drawing.Point(8, 37)
        Me.BTN_ScaleMultiplier.Name = "BTN_ScaleMultiplier"
        Me.BTN_ScaleMultiplier.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ScaleMultiplier.Text = "&Calculate Multipliers"
        '
        'BTN_RenameScaleTable
        '
        Me.BTN_RenameScaleTable.Location = New System.Drawing.Point(8, 66)
        Me.BTN_RenameScaleTable.Name = "BTN_RenameScaleTable"
        Me.BTN_RenameScaleTable.Size = New System.Drawing.Size(85, 25)
        Me.BTN_RenameScaleTable.Text = "&Rename Table..."
        '
        'BTN_DeleteScaleTable
        '
        Me.BTN_DeleteScaleTable.Location = New System.Drawing.Point(8, 95)
        Me.BTN_DeleteScaleTable.Name = "BTN_DeleteScaleTable"
        Me.BTN_DeleteScaleTable.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DeleteScaleTable.Text = "&Delete Table"
        '
        'CMB_ScaleTableUnits
        '
        Me.CMB_ScaleTableUnits.Location = New System.Drawing.Point(8, 124)
        Me.CMB_ScaleTableUnits.Name = "CMB_ScaleTableUnits"
        Me.CMB_ScaleTableUnits.Size = New System.Drawing.Size(100, 21)
        '
        'BTN_AddScaleTable
        '
        Me.BTN_AddScaleTable.Location = New System.Drawing.Point(8, 149)
        Me.BTN_AddScaleTable.Name = "BTN_AddScaleTable"
        Me.BTN_AddScaleTable.Size = New System.Drawing.Size(85, 25)
        Me.BTN_AddScaleTable.Text = "N&ew Table..."
        '
        'GRD_ScaleTable
        '
        Me.GRD_ScaleTable.Location = New System.Drawing.Point(8, 178)
        Me.GRD_ScaleTable.Name = "GRD_ScaleTable"
        Me.GRD_ScaleTable.Size = New System.Drawing.Size(420, 160)
        '
        'LBL_Tables
        '
        Me.LBL_Tables.Location = New System.Drawing.Point(8, 342)
        Me.LBL_Tables.Name = "LBL_Tables"
        Me.LBL_Tables.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Tables.Text = "Tables:"
        '
        'LBL_OptionalColor
        '
        Me.LBL_OptionalColor.Location = New System.Drawing.Point(8, 363)
        Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
        Me.LBL_OptionalColor.Size = New System.Drawing.Size(150, 17)
        Me.LBL_OptionalColor.Text = "Optional Data"
        '
        'LBL_TableUnits
        '
        Me.LBL_TableUnits.Location = New System.Drawing.Point(8, 384)
        Me.LBL_TableUnits.Name = "LBL_TableUnits"
        Me.LBL_TableUnits.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TableUnits.Text = "Table Units:"
        '
        '_FRM_TabFolder_7
        '
        Me._FRM_TabFolder_7.Controls.Add(Me.TXT_Notes)
        Me._FRM_TabFolder_7.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_7.Name = "_FRM_TabFolder_7"
        Me._FRM_TabFolder_7.Size = New System.Drawing.Size(120, 40)
        '
        'TAB_Tables
        '
        Me.TAB_Tables.Controls.Add(Me._FRM_TabFolder_7)
        Me.TAB_Tables.Name = "TAB_Tables"
        Me.TAB_Tables.Text = "Tables"
        '
        'BTN_Copy
        '
        Me.BTN_Copy.Location = New System.Drawing.Point(1808, 29)
        Me.BTN_Copy.Name = "BTN_Copy"
        Me.BTN_Copy.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Copy.Text = "Copy"
        '
        'BTN_File
        '
        Me.BTN_File.Location = New System.Drawing.Point(1808, 58)
        Me.BTN_File.Name = "BTN_File"
        Me.BTN_File.Size = New System.Drawing.Size(85, 25)
        Me.BTN_File.Text = "File"
        '
        'BTN_ExpandTree_Summary
        '
        Me.BTN_ExpandTree_Summary.Location = New System.Drawing.Point(1808, 87)
        Me.BTN_ExpandTree_Summary.Name = "BTN_ExpandTree_Summary"
        Me.BTN_ExpandTree_Summary.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandTree_Summary.Text = "Expand Tree Summary"
        '
        'LBL_Abbreviations_Idelchik
        '
        Me.LBL_Abbreviations_Idelchik.Location = New System.Drawing.Point(1808, 116)
        Me.LBL_Abbreviations_Idelchik.Name = "LBL_Abbreviations_Idelchik"
        Me.LBL_Abbreviations_Idelchik.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Abbreviations_Idelchik.Text = "Abbreviations Idelchik"
        '
        'LBL_Comment
        '
        Me.LBL_Comment.Location = New System.Drawing.Point(1808, 137)
        Me.LBL_Comment.Name = "LBL_Comment"
        Me.LBL_Comment.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Comment.Text = "Comment"
        '
        'BTN_CollapseTree_Summary
        '
        Me.BTN_CollapseTree_Summary.Location = New System.Drawing.Point(1808, 158)
        Me.BTN_CollapseTree_Summary.Name = "BTN_CollapseTree_Summary"
        Me.BTN_CollapseTree_Summary.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CollapseTree_Summary.Text = "Collapse Tree Summary"
        '
        'BTN_ExpandNode_Summary
        '
        Me.BTN_ExpandNode_Summary.Location = New System.Drawing.Point(1808, 187)
        Me.BTN_ExpandNode_Summary.Name = "BTN_ExpandNode_Summary"
        Me.BTN_ExpandNode_Summary.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandNode_Summary.Text = "Expand Node Summary"
        '
        '_FRM_TabFolder_8
        '
        Me._FRM_TabFolder_8.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_8.Name = "_FRM_TabFolder_8"
        Me._FRM_TabFolder_8.Size = New System.Drawing.Size(120, 40)
        '
        'TAB_Summary
        '
        Me.TAB_Summary.Controls.Add(Me._FRM_TabFolder_8)
        Me.TAB_Summary.Name = "TAB_Summary"
        Me.TAB_Summary.Text = "  &Summary  "
        '
        'TAB_Specs
        '
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_General, Me.TAB_PipeMaterials, Me.TAB_Junctions, Me.TAB_FittingsAndLosses, Me.TAB_Flanges, Me.TAB_Insulation, Me.TAB_Operational, Me.TAB_Tables, Me.TAB_Summary})
        Me.TAB_Specs.Location = New System.Drawing.Point(8, 8)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.Size = New System.Drawing.Size(692, 459)
        '
        'LST_Summary
        '
        Me.LST_Summary.Location = New System.Drawing.Point(8, 8)
        Me.LST_Summary.Name = "LST_Summary"
        Me.LST_Summary.Size = New System.Drawing.Size(200, 95)
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(1808, 216)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        '
        'LBL_Legend
        '
        Me.LBL_Legend.Location = New System.Drawing.Point(1808, 237)
        Me.LBL_Legend.Name = "LBL_Legend"
        Me.LBL_Legend.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Legend.Text = "Legend Location:"
        '
        'LBL_DBInternalColor
        '
        Me.LBL_DBInternalColor.Location = New System.Drawing.Point(1808, 258)
        Me.LBL_DBInternalColor.Name = "LBL_DBInternalColor"
        Me.LBL_DBInternalColor.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DBInternalColor.Text = "AFT Internal Library (Read-Only)"
        '
        'LBL_DBExternalColor
        '
        Me.LBL_DBExternalColor.Location = New System.Drawing.Point(1808, 279)
        Me.LBL_DBExternalColor.Name = "LBL_DBExternalColor"
        Me.LBL_DBExternalColor.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DBExternalColor.Text = "External Library"
        '
        'LBL_DBLocalUserColor
        '
        Me.LBL_DBLocalUserColor.Location = New System.Drawing.Point(1808, 300)
        Me.LBL_DBLocalUserColor.Name = "LBL_DBLocalUserColor"
        Me.LBL_DBLocalUserColor.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DBLocalUserColor.Text = "Local User Library"
        '
        'BTN_SaveAs
        '
        Me.BTN_SaveAs.Location = New System.Drawing.Point(1808, 321)
        Me.BTN_SaveAs.Name = "BTN_SaveAs"
        Me.BTN_SaveAs.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SaveAs.Text = "Save As"
        '
        'BTN_OpenAny
        '
        Me.BTN_OpenAny.Location = New System.Drawing.Point(1808, 350)
        Me.BTN_OpenAny.Name = "BTN_OpenAny"
        Me.BTN_OpenAny.Size = New System.Drawing.Size(85, 25)
        Me.BTN_OpenAny.Text = "Open Any"
        '
        'BTN_Save
        '
        Me.BTN_Save.Location = New System.Drawing.Point(1808, 379)
        Me.BTN_Save.Name = "BTN_Save"
        Me.BTN_Save.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Save.Text = "Save"
        '
        'BTN_Open
        '
        Me.BTN_Open.Location = New System.Drawing.Point(1808, 408)
        Me.BTN_Open.Name = "BTN_Open"
        Me.BTN_Open.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Open.Text = "Open"
        '
        'BTN_New
        '
        Me.BTN_New.Location = New System.Drawing.Point(1808, 437)
        Me.BTN_New.Name = "BTN_New"
        Me.BTN_New.Size = New System.Drawing.Size(85, 25)
        Me.BTN_New.Text = "&New Material..."
        '
        'BTN_Close
        '
        Me.BTN_Close.Location = New System.Drawing.Point(1808, 466)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Close.Text = "Close"
        '
        'BTN_Help
        '
        Me.BTN_Help.Location = New System.Drawing.Point(1808, 495)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Help.Text = "&Help"
        '
        'LBL_NoDBMessage
        '
        Me.LBL_NoDBMessage.Location = New System.Drawing.Point(1970, 8)
        Me.LBL_NoDBMessage.Name = "LBL_NoDBMessage"
        Me.LBL_NoDBMessage.Size = New System.Drawing.Size(150, 17)
        Me.LBL_NoDBMessage.Text = "No DBMessage"
        '
        'BTN_NoneGlobal
        '
        Me.BTN_NoneGlobal.Location = New System.Drawing.Point(1970, 29)
        Me.BTN_NoneGlobal.Name = "BTN_NoneGlobal"
        Me.BTN_NoneGlobal.Size = New System.Drawing.Size(85, 25)
        Me.BTN_NoneGlobal.Text = "None Global"
        '
        'OPT_CostType_NonMonetary
        '
        Me.OPT_CostType_NonMonetary.Location = New System.Drawing.Point(1970, 58)
        Me.OPT_CostType_NonMonetary.Name = "OPT_CostType_NonMonetary"
        Me.OPT_CostType_NonMonetary.Size = New System.Drawing.Size(170, 18)
        Me.OPT_CostType_NonMonetary.Text = "Cost Type Non Monetary"
        '
        'OPT_CostType_Monetary
        '
        Me.OPT_CostType_Monetary.Location = New System.Drawing.Point(1970, 80)
        Me.OPT_CostType_Monetary.Name = "OPT_CostType_Monetary"
        Me.OPT_CostType_Monetary.Size = New System.Drawing.Size(170, 18)
        Me.OPT_CostType_Monetary.Text = "Cost Type Monetary"
        '
        'TXT_Association
        '
        Me.TXT_Association.Location = New System.Drawing.Point(1970, 102)
        Me.TXT_Association.Name = "TXT_Association"
        Me.TXT_Association.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_MonetaryUnit
        '
        Me.CMB_MonetaryUnit.Location = New System.Drawing.Point(1970, 126)
        Me.CMB_MonetaryUnit.Name = "CMB_MonetaryUnit"
        Me.CMB_MonetaryUnit.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_Description
        '
        Me.TXT_Description.Location = New System.Drawing.Point(1970, 151)
        Me.TXT_Description.Name = "TXT_Description"
        Me.TXT_Description.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_Notes
        '
        Me.TXT_Notes.Location = New System.Drawing.Point(8, 8)
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.Size = New System.Drawing.Size(100, 20)
        '
        'GRD_GlobalMultipliers
        '
        Me.GRD_GlobalMultipliers.Location = New System.Drawing.Point(1970, 175)
        Me.GRD_GlobalMultipliers.Name = "GRD_GlobalMultipliers"
        Me.GRD_GlobalMultipliers.Size = New System.Drawing.Size(420, 160)
        '
        'LBL_Global
        '
        Me.LBL_Global.Location = New System.Drawing.Point(1970, 339)
        Me.LBL_Global.Name = "LBL_Global"
        Me.LBL_Global.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Global.Text = "Global"
        '
        'LBL_CostType
        '
        Me.LBL_CostType.Location = New System.Drawing.Point(1970, 360)
        Me.LBL_CostType.Name = "LBL_CostType"
        Me.LBL_CostType.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CostType.Text = "Cost Type"
        '
        'LBL_Association
        '
        Me.LBL_Association.Location = New System.Drawing.Point(1970, 381)
        Me.LBL_Association.Name = "LBL_Association"
        Me.LBL_Association.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Association.Text = "Association"
        '
        'LBL_MonetaryUnit
        '
        Me.LBL_MonetaryUnit.Location = New System.Drawing.Point(1970, 402)
        Me.LBL_MonetaryUnit.Name = "LBL_MonetaryUnit"
        Me.LBL_MonetaryUnit.Size = New System.Drawing.Size(150, 17)
        Me.LBL_MonetaryUnit.Text = "Monetary Unit"
        '
        'LBL_Description
        '
        Me.LBL_Description.Location = New System.Drawing.Point(8, 8)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Description.Text = "Description:"
        '
        'LBL_Notes
        '
        Me.LBL_Notes.Location = New System.Drawing.Point(1970, 423)
        Me.LBL_Notes.Name = "LBL_Notes"
        Me.LBL_Notes.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Notes.Text = "Notes"
        '
        'LBL_CostFilename2
        '
        Me.LBL_CostFilename2.Location = New System.Drawing.Point(1970, 444)
        Me.LBL_CostFilename2.Name = "LBL_CostFilename2"
        Me.LBL_CostFilename2.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CostFilename2.Text = "Cost Filename2"
        '
        'LBL_EngineeringFilename2
        '
        Me.LBL_EngineeringFilename2.Location = New System.Drawing.Point(1970, 465)
        Me.LBL_EngineeringFilename2.Name = "LBL_EngineeringFilename2"
        Me.LBL_EngineeringFilename2.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EngineeringFilename2.Text = "Engineering Filename2"
        '
        'LBL_EngineeringDescription2
        '
        Me.LBL_EngineeringDescription2.Location = New System.Drawing.Point(1970, 486)
        Me.LBL_EngineeringDescription2.Name = "LBL_EngineeringDescription2"
        Me.LBL_EngineeringDescription2.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EngineeringDescription2.Text = "Engineering Description2"
        '
        'LBL_EngineeringDescription
        '
        Me.LBL_EngineeringDescription.Location = New System.Drawing.Point(2402, 8)
        Me.LBL_EngineeringDescription.Name = "LBL_EngineeringDescription"
        Me.LBL_EngineeringDescription.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EngineeringDescription.Text = "Engineering Description"
        '
        'LBL_EngineeringFilename
        '
        Me.LBL_EngineeringFilename.Location = New System.Drawing.Point(2402, 29)
        Me.LBL_EngineeringFilename.Name = "LBL_EngineeringFilename"
        Me.LBL_EngineeringFilename.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EngineeringFilename.Text = "Engineering Filename"
        '
        'LBL_CostFilename
        '
        Me.LBL_CostFilename.Location = New System.Drawing.Point(2402, 50)
        Me.LBL_CostFilename.Name = "LBL_CostFilename"
        Me.LBL_CostFilename.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CostFilename.Text = "Cost Filename"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(120, 40)
        '
        'TAB_General
        '
        Me.TAB_General.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_General.Name = "TAB_General"
        Me.TAB_General.Text = "&General"
        '
        'BTN_ExpandTree_PipeMaterials
        '
        Me.BTN_ExpandTree_PipeMaterials.Location = New System.Drawing.Point(8, 20)
        Me.BTN_ExpandTree_PipeMaterials.Name = "BTN_ExpandTree_PipeMaterials"
        Me.BTN_ExpandTree_PipeMaterials.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandTree_PipeMaterials.Text = "Expand Tree Pipe Materials"
        '
        'BTN_CollapseTree_PipeMaterials
        '
        Me.BTN_CollapseTree_PipeMaterials.Location = New System.Drawing.Point(8, 49)
        Me.BTN_CollapseTree_PipeMaterials.Name = "BTN_CollapseTree_PipeMaterials"
        Me.BTN_CollapseTree_PipeMaterials.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CollapseTree_PipeMaterials.Text = "Collapse Tree Pipe Materials"
        '
        'BTN_ExpandNode_PipeMaterials
        '
        Me.BTN_ExpandNode_PipeMaterials.Location = New System.Drawing.Point(8, 78)
        Me.BTN_ExpandNode_PipeMaterials.Name = "BTN_ExpandNode_PipeMaterials"
        Me.BTN_ExpandNode_PipeMaterials.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandNode_PipeMaterials.Text = "Expand Node Pipe Materials"
        '
        'OPT_Sort_MaterialSizeType
        '
        Me.OPT_Sort_MaterialSizeType.Location = New System.Drawing.Point(8, 107)
        Me.OPT_Sort_MaterialSizeType.Name = "OPT_Sort_MaterialSizeType"
        Me.OPT_Sort_MaterialSizeType.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Sort_MaterialSizeType.Text = "Sort Material Size Type"
        '
        'OPT_Sort_MaterialTypeSize
        '
        Me.OPT_Sort_MaterialTypeSize.Location = New System.Drawing.Point(8, 129)
        Me.OPT_Sort_MaterialTypeSize.Name = "OPT_Sort_MaterialTypeSize"
        Me.OPT_Sort_MaterialTypeSize.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Sort_MaterialTypeSize.Text = "Sort Material Type Size"
        '
        'FRM_Sort
        '
        Me.FRM_Sort.Controls.Add(Me.BTN_ExpandTree_PipeMaterials)
        Me.FRM_Sort.Controls.Add(Me.BTN_CollapseTree_PipeMaterials)
        Me.FRM_Sort.Controls.Add(Me.BTN_ExpandNode_PipeMaterials)
        Me.FRM_Sort.Controls.Add(Me.OPT_Sort_MaterialSizeType)
        Me.FRM_Sort.Controls.Add(Me.OPT_Sort_MaterialTypeSize)
        Me.FRM_Sort.Location = New System.Drawing.Point(2402, 71)
        Me.FRM_Sort.Name = "FRM_Sort"
        Me.FRM_Sort.Size = New System.Drawing.Size(186, 246)
        Me.FRM_Sort.Text = "Sort"
        '
        'GRD_MaterialCosts
        '
        Me.GRD_MaterialCosts.Location = New System.Drawing.Point(2402, 232)
        Me.GRD_MaterialCosts.Name = "GRD_MaterialCosts"
        Me.GRD_MaterialCosts.Size = New System.Drawing.Size(420, 160)
        '
        'BTN_DeleteMaterialCost
        '
        Me.BTN_DeleteMaterialCost.Location = New System.Drawing.Point(2402, 396)
        Me.BTN_DeleteMaterialCost.Name = "BTN_DeleteMaterialCost"
        Me.BTN_DeleteMaterialCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DeleteMaterialCost.Text = "Delete Material Cost"
        '
        'BTN_NewMaterialCost
        '
        Me.BTN_NewMaterialCost.Location = New System.Drawing.Point(2402, 425)
        Me.BTN_NewMaterialCost.Name = "BTN_NewMaterialCost"
        Me.BTN_NewMaterialCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_NewMaterialCost.Text = "New Material Cost"
        '
        'LBL_Diameter
        '
        Me.LBL_Diameter.Location = New System.Drawing.Point(2402, 454)
        Me.LBL_Diameter.Name = "LBL_Diameter"
        Me.LBL_Diameter.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Diameter.Text = "Diameter"
        '
        'LBL_CurrentPipe
        '
        Me.LBL_CurrentPipe.Location = New System.Drawing.Point(2402, 475)
        Me.LBL_CurrentPipe.Name = "LBL_CurrentPipe"
        Me.LBL_CurrentPipe.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CurrentPipe.Text = "Current Pipe"
        '
        'LBL_MSTHeader
        '
        Me.LBL_MSTHeader.Location = New System.Drawing.Point(2402, 496)
        Me.LBL_MSTHeader.Name = "LBL_MSTHeader"
        Me.LBL_MSTHeader.Size = New System.Drawing.Size(150, 17)
        Me.LBL_MSTHeader.Text = "&Pipe Materials, Sizes and Types:"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.Controls.Add(Me.LST_Summary)
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(216, 113)
        '
        'TAB_PipeMaterials
        '
        Me.TAB_PipeMaterials.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_PipeMaterials.Name = "TAB_PipeMaterials"
        Me.TAB_PipeMaterials.Text = "Pipe Materials"
        '
        'BTN_ExpandTree_Junctions
        '
        Me.BTN_ExpandTree_Junctions.Location = New System.Drawing.Point(2834, 8)
        Me.BTN_ExpandTree_Junctions.Name = "BTN_ExpandTree_Junctions"
        Me.BTN_ExpandTree_Junctions.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandTree_Junctions.Text = "Expand Tree Junctions"
        '
        'BTN_CollapseTree_Junctions
        '
        Me.BTN_CollapseTree_Junctions.Location = New System.Drawing.Point(2834, 37)
        Me.BTN_CollapseTree_Junctions.Name = "BTN_CollapseTree_Junctions"
        Me.BTN_CollapseTree_Junctions.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CollapseTree_Junctions.Text = "Collapse Tree Junctions"
        '
        'BTN_ExpandNode_Junctions
        '
        Me.BTN_ExpandNode_Junctions.Location = New System.Drawing.Point(2834, 66)
        Me.BTN_ExpandNode_Junctions.Name = "BTN_ExpandNode_Junctions"
        Me.BTN_ExpandNode_Junctions.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExpandNode_Junctions.Text = "Expand Node Junctions"
        '
        'BTN_JctEngData
        '
        Me.BTN_JctEngData.Location = New System.Drawing.Point(2834, 95)
        Me.BTN_JctEngData.Name = "BTN_JctEngData"
        Me.BTN_JctEngData.Size = New System.Drawing.Size(85, 25)
        Me.BTN_JctEngData.Text = "Jct Eng Data"
        '
        'BTN_NewJctCost
        '
        Me.BTN_NewJctCost.Location = New System.Drawing.Point(2834, 124)
        Me.BTN_NewJctCost.Name = "BTN_NewJctCost"
        Me.BTN_NewJctCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_NewJctCost.Text = "New Jct Cost"
        '
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "mEditGrid"
        '
        'mPaste
        '
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Text = "&Paste"
        '
        'mClear
        '
        Me.mClear.Name = "mClear"
        Me.mClear.Text = "Clear All Data"
        '
        'mImport
        '
        Me.mImport.Name = "mImport"
        Me.mImport.Text = "Import From File..."
        '
        'mCopy
        '
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Text = "C&opy to Clipboard"
        '
        'TVW_Materials
        '
        Me.TVW_Materials.Location = New System.Drawing.Point(2834, 153)
        Me.TVW_Materials.Name = "TVW_Materials"
        Me.TVW_Materials.Size = New System.Drawing.Size(220, 160)
        '
        'LVW_ScaleTables
        '
        Me.LVW_ScaleTables.Location = New System.Drawing.Point(440, 8)
        Me.LVW_ScaleTables.Name = "LVW_ScaleTables"
        Me.LVW_ScaleTables.Size = New System.Drawing.Size(220, 160)
        '
        'TVW_AddLoss
        '
        Me.TVW_AddLoss.Location = New System.Drawing.Point(8, 20)
        Me.TVW_AddLoss.Name = "TVW_AddLoss"
        Me.TVW_AddLoss.Size = New System.Drawing.Size(220, 160)
        '
        'BTN_MaterialExport
        '
        Me.BTN_MaterialExport.Location = New System.Drawing.Point(8, 155)
        Me.BTN_MaterialExport.Name = "BTN_MaterialExport"
        Me.BTN_MaterialExport.Size = New System.Drawing.Size(85, 25)
        Me.BTN_MaterialExport.Text = "Material Export"
        '
        'BTN_MaterialImport
        '
        Me.BTN_MaterialImport.Location = New System.Drawing.Point(8, 184)
        Me.BTN_MaterialImport.Name = "BTN_MaterialImport"
        Me.BTN_MaterialImport.Size = New System.Drawing.Size(85, 25)
        Me.BTN_MaterialImport.Text = "Material Import"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mChangeMaxDataPoints
        '
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        '
        'FRM_ANSDiscreteOptions
        '
        Me.FRM_ANSDiscreteOptions.Controls.Add(Me.TVW_AddLoss)
        Me.FRM_Sort.Controls.Add(Me.BTN_MaterialExport)
        Me.FRM_Sort.Controls.Add(Me.BTN_MaterialImport)
        Me.FRM_ANSDiscreteOptions.Location = New System.Drawing.Point(8, 8)
        Me.FRM_ANSDiscreteOptions.Name = "FRM_ANSDiscreteOptions"
        Me.FRM_ANSDiscreteOptions.Size = New System.Drawing.Size(236, 248)
        Me.FRM_ANSDiscreteOptions.Text = "ANSDiscrete Options"
        '
        'CHK_ValveDiscrete
        '
        Me.CHK_ValveDiscrete.Location = New System.Drawing.Point(8, 260)
        Me.CHK_ValveDiscrete.Name = "CHK_ValveDiscrete"
        Me.CHK_ValveDiscrete.Size = New System.Drawing.Size(170, 18)
        Me.CHK_ValveDiscrete.Text = "Valve Discrete"
        '
        'CHK_PumpDiscrete
        '
        Me.CHK_PumpDiscrete.Location = New System.Drawing.Point(8, 282)
        Me.CHK_PumpDiscrete.Name = "CHK_PumpDiscrete"
        Me.CHK_PumpDiscrete.Size = New System.Drawing.Size(170, 18)
        Me.CHK_PumpDiscrete.Text = "Pump Discrete"
        '
        'BTN_JunctionImport
        '
        Me.BTN_JunctionImport.Location = New System.Drawing.Point(8, 304)
        Me.BTN_JunctionImport.Name = "BTN_JunctionImport"
        Me.BTN_JunctionImport.Size = New System.Drawing.Size(85, 25)
        Me.BTN_JunctionImport.Text = "Junction Import"
        '
        'BTN_JunctionExport
        '
        Me.BTN_JunctionExport.Location = New System.Drawing.Point(8, 333)
        Me.BTN_JunctionExport.Name = "BTN_JunctionExport"
        Me.BTN_JunctionExport.Size = New System.Drawing.Size(85, 25)
        Me.BTN_JunctionExport.Text = "Junction Export"
        '
        'PNL_Info
        '
        Me.PNL_Info.Controls.Add(Me.FRM_ANSDiscreteOptions)
        Me.PNL_Info.Controls.Add(Me.CHK_ValveDiscrete)
        Me.PNL_Info.Controls.Add(Me.CHK_PumpDiscrete)
        Me.PNL_Info.Controls.Add(Me.BTN_JunctionImport)
        Me.PNL_Info.Controls.Add(Me.BTN_JunctionExport)
        Me.PNL_Info.Location = New System.Drawing.Point(3066, 8)
        Me.PNL_Info.Name = "PNL_Info"
        Me.PNL_Info.Size = New System.Drawing.Size(252, 368)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3066, 380)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 17)
        Me.Label5.Text = "Label5"
        '
        'LBL_OpenAny
        '
        Me.LBL_OpenAny.Location = New System.Drawing.Point(3066, 401)
        Me.LBL_OpenAny.Name = "LBL_OpenAny"
        Me.LBL_OpenAny.Size = New System.Drawing.Size(150, 17)
        Me.LBL_OpenAny.Text = "Open Any"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 17)
        Me.Label3.Text = "D&efined Design Alerts:"
        '
        'LBL_OpenAvail
        '
        Me.LBL_OpenAvail.Location = New System.Drawing.Point(3066, 422)
        Me.LBL_OpenAvail.Name = "LBL_OpenAvail"
        Me.LBL_OpenAvail.Size = New System.Drawing.Size(150, 17)
        Me.LBL_OpenAvail.Text = "Open Avail"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3066, 443)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 17)
        Me.Label2.Text = "(degrees)"
        '
        'LBL_New
        '
        Me.LBL_New.Location = New System.Drawing.Point(3066, 464)
        Me.LBL_New.Name = "LBL_New"
        Me.LBL_New.Size = New System.Drawing.Size(150, 17)
        Me.LBL_New.Text = "New"
        '
        'LBL_Info
        '
        Me.LBL_Info.Location = New System.Drawing.Point(3066, 485)
        Me.LBL_Info.Name = "LBL_Info"
        Me.LBL_Info.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Info.Text = "Info"
        '
        'BTN_EditTableGrid
        '
        Me.BTN_EditTableGrid.Location = New System.Drawing.Point(3330, 8)
        Me.BTN_EditTableGrid.Name = "BTN_EditTableGrid"
        Me.BTN_EditTableGrid.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditTableGrid.Text = "Edit Table Grid"
        '
        'DBCreate_Cost_Form
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 530)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.TVW_Junctions)
        Me.Controls.Add(Me.TVW_Summary)
        Me.Controls.Add(Me.BTN_DeleteJctCost)
        Me.Controls.Add(Me.GRD_JctCosts)
        Me.Controls.Add(Me.LBL_CurrentJunction)
        Me.Controls.Add(Me.LBL_JctList)
        Me.Controls.Add(Me.FRM_ValveDef)
        Me.Controls.Add(Me.GRD_AddLossCosts)
        Me.Controls.Add(Me.LBL_CurrentAddLoss)
        Me.Controls.Add(Me.LBL_AddLossList)
        Me.Controls.Add(Me.BTN_Copy)
        Me.Controls.Add(Me.BTN_File)
        Me.Controls.Add(Me.BTN_ExpandTree_Summary)
        Me.Controls.Add(Me.LBL_Abbreviations_Idelchik)
        Me.Controls.Add(Me.LBL_Comment)
        Me.Controls.Add(Me.BTN_CollapseTree_Summary)
        Me.Controls.Add(Me.BTN_ExpandNode_Summary)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.LBL_Legend)
        Me.Controls.Add(Me.LBL_DBInternalColor)
        Me.Controls.Add(Me.LBL_DBExternalColor)
        Me.Controls.Add(Me.LBL_DBLocalUserColor)
        Me.Controls.Add(Me.BTN_SaveAs)
        Me.Controls.Add(Me.BTN_OpenAny)
        Me.Controls.Add(Me.BTN_Save)
        Me.Controls.Add(Me.BTN_Open)
        Me.Controls.Add(Me.BTN_New)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.LBL_NoDBMessage)
        Me.Controls.Add(Me.BTN_NoneGlobal)
        Me.Controls.Add(Me.OPT_CostType_NonMonetary)
        Me.Controls.Add(Me.OPT_CostType_Monetary)
        Me.Controls.Add(Me.TXT_Association)
        Me.Controls.Add(Me.CMB_MonetaryUnit)
        Me.Controls.Add(Me.TXT_Description)
        Me.Controls.Add(Me.GRD_GlobalMultipliers)
        Me.Controls.Add(Me.LBL_Global)
        Me.Controls.Add(Me.LBL_CostType)
        Me.Controls.Add(Me.LBL_Association)
        Me.Controls.Add(Me.LBL_MonetaryUnit)
        Me.Controls.Add(Me.LBL_Notes)
        Me.Controls.Add(Me.LBL_CostFilename2)
        Me.Controls.Add(Me.LBL_EngineeringFilename2)
        Me.Controls.Add(Me.LBL_EngineeringDescription2)
        Me.Controls.Add(Me.LBL_EngineeringDescription)
        Me.Controls.Add(Me.LBL_EngineeringFilename)
        Me.Controls.Add(Me.LBL_CostFilename)
        Me.Controls.Add(Me.FRM_Sort)
        Me.Controls.Add(Me.GRD_MaterialCosts)
        Me.Controls.Add(Me.BTN_DeleteMaterialCost)
        Me.Controls.Add(Me.BTN_NewMaterialCost)
        Me.Controls.Add(Me.LBL_Diameter)
        Me.Controls.Add(Me.LBL_CurrentPipe)
        Me.Controls.Add(Me.LBL_MSTHeader)
        Me.Controls.Add(Me.BTN_ExpandTree_Junctions)
        Me.Controls.Add(Me.BTN_CollapseTree_Junctions)
        Me.Controls.Add(Me.BTN_ExpandNode_Junctions)
        Me.Controls.Add(Me.BTN_JctEngData)
        Me.Controls.Add(Me.BTN_NewJctCost)
        Me.Controls.Add(Me.TVW_Materials)
        Me.Controls.Add(Me.PNL_Info)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LBL_OpenAny)
        Me.Controls.Add(Me.LBL_OpenAvail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LBL_New)
        Me.Controls.Add(Me.LBL_Info)
        Me.Controls.Add(Me.BTN_EditTableGrid)
        Me.Name = "DBCreate_Cost_Form"
        CType(Me.GRD_JctCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_AddLossCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_ScaleTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_GlobalMultipliers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_MaterialCosts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_Info.ResumeLayout(False)
        Me.FRM_ANSDiscreteOptions.ResumeLayout(False)
        Me.TAB_PipeMaterials.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_Sort.ResumeLayout(False)
        Me.TAB_General.ResumeLayout(False)
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_Summary.ResumeLayout(False)
        Me.TAB_Tables.ResumeLayout(False)
        Me._FRM_TabFolder_7.ResumeLayout(False)
        Me.TAB_Operational.ResumeLayout(False)
        Me.TAB_Insulation.ResumeLayout(False)
        Me.TAB_Flanges.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.TAB_FittingsAndLosses.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.FRM_ValveDef.ResumeLayout(False)
        Me.TAB_Junctions.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
