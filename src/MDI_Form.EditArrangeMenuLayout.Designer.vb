Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()

        Me.tb_Workspace_Redo.UserData = Nothing
        CType(Me.ts_Redo, DevExpress.XtraBars.PopupMenuBase).Manager = Me.BarManager1
        CType(Me.ts_Redo, DevExpress.XtraBars.PopupMenuBase).Name = "ts_Redo"
        '
        'tb_Edit_Cut
        '
        Me.tb_Edit_Cut.Caption = "Cu&t"
        Me.tb_Edit_Cut.Delimiter = False
        Me.tb_Edit_Cut.Id = 2
        Me.tb_Edit_Cut.Image = My.Resources.Resources.aft16_Cut
        Me.tb_Edit_Cut.ImageOptions.Image = CType(My.Resources.Resources.aft16_Cut, System.Drawing.Image)
        Me.tb_Edit_Cut.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys))
        Me.tb_Edit_Cut.Name = "tb_Edit_Cut"
        Me.tb_Edit_Cut.Text = "Cu&t"
        Me.tb_Edit_Cut.UserData = Nothing
        '
        'tb_Edit_Copy
        '
        Me.tb_Edit_Copy.Caption = "&Copy"
        Me.tb_Edit_Copy.Delimiter = False
        Me.tb_Edit_Copy.Id = 2
        Me.tb_Edit_Copy.Image = My.Resources.Resources.aft16_Copy
        Me.tb_Edit_Copy.ImageOptions.Image = CType(My.Resources.Resources.aft16_Copy, System.Drawing.Image)
        Me.tb_Edit_Copy.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys))
        Me.tb_Edit_Copy.Name = "tb_Edit_Copy"
        Me.tb_Edit_Copy.Text = "&Copy"
        Me.tb_Edit_Copy.UserData = Nothing
        '
        'tb_Edit_CopyData
        '
        Me.tb_Edit_CopyData.Caption = "Copy &X-Y Data"
        Me.tb_Edit_CopyData.Delimiter = False
        Me.tb_Edit_CopyData.Id = 2
        Me.tb_Edit_CopyData.Image = My.Resources.Resources.aft16_database_copy
        Me.tb_Edit_CopyData.ImageOptions.Image = CType(My.Resources.Resources.aft16_database_copy, System.Drawing.Image)
        Me.tb_Edit_CopyData.Name = "tb_Edit_CopyData"
        Me.tb_Edit_CopyData.Text = "Copy &X-Y Data"
        Me.tb_Edit_CopyData.UserData = Nothing
        '
        'tb_Edit_CopyGraphics
        '
        Me.tb_Edit_CopyGraphics.Caption = "Copy Grap&hics..."
        Me.tb_Edit_CopyGraphics.Delimiter = False
        Me.tb_Edit_CopyGraphics.Id = 2
        Me.tb_Edit_CopyGraphics.Image = Nothing
        Me.tb_Edit_CopyGraphics.Name = "tb_Edit_CopyGraphics"
        Me.tb_Edit_CopyGraphics.Text = "Copy Grap&hics..."
        Me.tb_Edit_CopyGraphics.UserData = Nothing
        '
        'tb_Edit_Paste
        '
        Me.tb_Edit_Paste.Caption = "&Paste"
        Me.tb_Edit_Paste.Delimiter = False
        Me.tb_Edit_Paste.Id = 2
        Me.tb_Edit_Paste.Image = My.Resources.Resources.aft16_Paste
        Me.tb_Edit_Paste.ImageOptions.Image = CType(My.Resources.Resources.aft16_Paste, System.Drawing.Image)
        Me.tb_Edit_Paste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys))
        Me.tb_Edit_Paste.Name = "tb_Edit_Paste"
        Me.tb_Edit_Paste.Text = "&Paste"
        Me.tb_Edit_Paste.UserData = Nothing
        '
        'tb_Edit_Delete
        '
        Me.tb_Edit_Delete.Caption = "&Delete"
        Me.tb_Edit_Delete.Delimiter = False
        Me.tb_Edit_Delete.Id = 2
        Me.tb_Edit_Delete.Image = My.Resources.Resources.aft16_Delete
        Me.tb_Edit_Delete.ImageOptions.Image = CType(My.Resources.Resources.aft16_Delete, System.Drawing.Image)
        Me.tb_Edit_Delete.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Delete)
        Me.tb_Edit_Delete.Name = "tb_Edit_Delete"
        Me.tb_Edit_Delete.Text = "&Delete"
        Me.tb_Edit_Delete.UserData = Nothing
        '
        'tb_Edit_Duplicate
        '
        Me.tb_Edit_Duplicate.Caption = "Dupl&icate"
        Me.tb_Edit_Duplicate.Delimiter = False
        Me.tb_Edit_Duplicate.Id = 2
        Me.tb_Edit_Duplicate.Image = My.Resources.Resources.aft16_dupe
        Me.tb_Edit_Duplicate.ImageOptions.Image = CType(My.Resources.Resources.aft16_dupe, System.Drawing.Image)
        Me.tb_Edit_Duplicate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tb_Edit_Duplicate.Name = "tb_Edit_Duplicate"
        Me.tb_Edit_Duplicate.Text = "Dupl&icate"
        Me.tb_Edit_Duplicate.UserData = Nothing
        '
        'tb_Edit_DuplicateSpecial
        '
        Me.tb_Edit_DuplicateSpecial.Caption = "Duplicat&e Special..."
        Me.tb_Edit_DuplicateSpecial.Delimiter = False
        Me.tb_Edit_DuplicateSpecial.Id = 2
        Me.tb_Edit_DuplicateSpecial.Image = Nothing
        Me.tb_Edit_DuplicateSpecial.Name = "tb_Edit_DuplicateSpecial"
        Me.tb_Edit_DuplicateSpecial.Text = "Duplicat&e Special..."
        Me.tb_Edit_DuplicateSpecial.UserData = Nothing
        '
        'tb_Edit_CreateAnnotation
        '
        Me.tb_Edit_CreateAnnotation.Caption = "Create Ann&otation"
        Me.tb_Edit_CreateAnnotation.Delimiter = False
        Me.tb_Edit_CreateAnnotation.Id = 2
        Me.tb_Edit_CreateAnnotation.Image = My.Resources.Resources.aft16_Text_Box
        Me.tb_Edit_CreateAnnotation.ImageOptions.Image = CType(My.Resources.Resources.aft16_Text_Box, System.Drawing.Image)
        Me.tb_Edit_CreateAnnotation.Name = "tb_Edit_CreateAnnotation"
        Me.tb_Edit_CreateAnnotation.Text = "Create Ann&otation"
        Me.tb_Edit_CreateAnnotation.UserData = Nothing
        '
        'tb_Edit_SelectAll
        '
        Me.tb_Edit_SelectAll.Caption = "Select &All"
        Me.tb_Edit_SelectAll.Delimiter = False
        Me.tb_Edit_SelectAll.Id = 2
        Me.tb_Edit_SelectAll.Image = Nothing
        Me.tb_Edit_SelectAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tb_Edit_SelectAll.Name = "tb_Edit_SelectAll"
        Me.tb_Edit_SelectAll.Text = "Select &All"
        Me.tb_Edit_SelectAll.UserData = Nothing
        '
        'tb_Edit_SelectLastSelection
        '
        Me.tb_Edit_SelectLastSelection.Caption = "Select Last Selection"
        Me.tb_Edit_SelectLastSelection.Delimiter = False
        Me.tb_Edit_SelectLastSelection.Id = 2
        Me.tb_Edit_SelectLastSelection.Image = Nothing
        Me.tb_Edit_SelectLastSelection.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tb_Edit_SelectLastSelection.Name = "tb_Edit_SelectLastSelection"
        Me.tb_Edit_SelectLastSelection.Text = "Select Last Selection"
        Me.tb_Edit_SelectLastSelection.UserData = Nothing
        '
        'tb_Edit_SelectSpecial
        '
        Me.tb_Edit_SelectSpecial.Caption = "&Select Special..."
        Me.tb_Edit_SelectSpecial.Delimiter = False
        Me.tb_Edit_SelectSpecial.Id = 2
        Me.tb_Edit_SelectSpecial.Image = My.Resources.Resources.ti_tb_Edit_SelectSpecial
        Me.tb_Edit_SelectSpecial.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Edit_SelectSpecial, System.Drawing.Image)
        Me.tb_Edit_SelectSpecial.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tb_Edit_SelectSpecial.Name = "tb_Edit_SelectSpecial"
        Me.tb_Edit_SelectSpecial.Text = "&Select Special..."
        Me.tb_Edit_SelectSpecial.UserData = Nothing
        '
        'ts_sm_Edit_Flow_Path
        '
        Me.ts_sm_Edit_Flow_Path.Caption = "Select Flo&w Path"
        Me.ts_sm_Edit_Flow_Path.Delimiter = False
        Me.ts_sm_Edit_Flow_Path.Id = 25
        Me.ts_sm_Edit_Flow_Path.Image = My.Resources.Resources.ti_tb_Workspace_SelectFlowPath
        Me.ts_sm_Edit_Flow_Path.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Workspace_SelectFlowPath, System.Drawing.Image)
        Me.ts_sm_Edit_Flow_Path.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_PipesOnly), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_JunctionsOnly), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_AllObjectsExcluding), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_AllObjectsIncluding)})
        Me.ts_sm_Edit_Flow_Path.Name = "ts_sm_Edit_Flow_Path"
        Me.ts_sm_Edit_Flow_Path.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_sm_Edit_Flow_Path.Text = "Select Flo&w Path"
        Me.ts_sm_Edit_Flow_Path.UserData = Nothing
        '
        'tb_Edit_SFP_PipesOnly
        '
        Me.tb_Edit_SFP_PipesOnly.Caption = "&Select Pipes Only"
        Me.tb_Edit_SFP_PipesOnly.Delimiter = False
        Me.tb_Edit_SFP_PipesOnly.Id = 1
        Me.tb_Edit_SFP_PipesOnly.Image = Nothing
        Me.tb_Edit_SFP_PipesOnly.Name = "tb_Edit_SFP_PipesOnly"
        Me.tb_Edit_SFP_PipesOnly.Text = "&Select Pipes Only"
        Me.tb_Edit_SFP_PipesOnly.UserData = Nothing
        '
        'tb_Edit_SFP_JunctionsOnly
        '
        Me.tb_Edit_SFP_JunctionsOnly.Caption = "&Select Junctions Only"
        Me.tb_Edit_SFP_JunctionsOnly.Delimiter = False
        Me.tb_Edit_SFP_JunctionsOnly.Id = 1
        Me.tb_Edit_SFP_JunctionsOnly.Image = Nothing
        Me.tb_Edit_SFP_JunctionsOnly.Name = "tb_Edit_SFP_JunctionsOnly"
        Me.tb_Edit_SFP_JunctionsOnly.Text = "&Select Junctions Only"
        Me.tb_Edit_SFP_JunctionsOnly.UserData = Nothing
        '
        'tb_Edit_SFP_AllObjectsExcluding
        '
        Me.tb_Edit_SFP_AllObjectsExcluding.Caption = "Select All Objects &Excluding Endpoints"
        Me.tb_Edit_SFP_AllObjectsExcluding.Delimiter = False
        Me.tb_Edit_SFP_AllObjectsExcluding.Id = 1
        Me.tb_Edit_SFP_AllObjectsExcluding.Image = Nothing
        Me.tb_Edit_SFP_AllObjectsExcluding.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tb_Edit_SFP_AllObjectsExcluding.Name = "tb_Edit_SFP_AllObjectsExcluding"
        Me.tb_Edit_SFP_AllObjectsExcluding.Text = "Select All Objects &Excluding Endpoints"
        Me.tb_Edit_SFP_AllObjectsExcluding.UserData = Nothing
        '
        'tb_Edit_SFP_AllObjectsIncluding
        '
        Me.tb_Edit_SFP_AllObjectsIncluding.Caption = "Select All Objects &Including Endpoints"
        Me.tb_Edit_SFP_AllObjectsIncluding.Delimiter = False
        Me.tb_Edit_SFP_AllObjectsIncluding.Id = 1
        Me.tb_Edit_SFP_AllObjectsIncluding.Image = Nothing
        Me.tb_Edit_SFP_AllObjectsIncluding.Name = "tb_Edit_SFP_AllObjectsIncluding"
        Me.tb_Edit_SFP_AllObjectsIncluding.Text = "Select All Objects &Including Endpoints"
        Me.tb_Edit_SFP_AllObjectsIncluding.UserData = Nothing
        '
        'ts_sm_Edit_SelectShortestPath
        '
        Me.ts_sm_Edit_SelectShortestPath.Caption = "Select Shortest Path"
        Me.ts_sm_Edit_SelectShortestPath.Delimiter = False
        Me.ts_sm_Edit_SelectShortestPath.Id = 153
        Me.ts_sm_Edit_SelectShortestPath.Image = Nothing
        Me.ts_sm_Edit_SelectShortestPath.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_SelectShortestPath_AtoB), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_SelectShortestPath_BtoA)})
        Me.ts_sm_Edit_SelectShortestPath.Name = "ts_sm_Edit_SelectShortestPath"
        Me.ts_sm_Edit_SelectShortestPath.Text = "Select Shortest Path"
        Me.ts_sm_Edit_SelectShortestPath.UserData = Nothing
        '
        'ts_sm_Edit_SelectShortestPath_AtoB
        '
        Me.ts_sm_Edit_SelectShortestPath_AtoB.Caption = "A to B"
        Me.ts_sm_Edit_SelectShortestPath_AtoB.Delimiter = False
        Me.ts_sm_Edit_SelectShortestPath_AtoB.Id = 182
        Me.ts_sm_Edit_SelectShortestPath_AtoB.Image = Nothing
        Me.ts_sm_Edit_SelectShortestPath_AtoB.Name = "ts_sm_Edit_SelectShortestPath_AtoB"
        Me.ts_sm_Edit_SelectShortestPath_AtoB.Text = "A to B"
        Me.ts_sm_Edit_SelectShortestPath_AtoB.UserData = Nothing
        '
        'ts_sm_Edit_SelectShortestPath_BtoA
        '
        Me.ts_sm_Edit_SelectShortestPath_BtoA.Caption = "B to A"
        Me.ts_sm_Edit_SelectShortestPath_BtoA.Delimiter = False
        Me.ts_sm_Edit_SelectShortestPath_BtoA.Id = 183
        Me.ts_sm_Edit_SelectShortestPath_BtoA.Image = Nothing
        Me.ts_sm_Edit_SelectShortestPath_BtoA.Name = "ts_sm_Edit_SelectShortestPath_BtoA"
        Me.ts_sm_Edit_SelectShortestPath_BtoA.Text = "B to A"
        Me.ts_sm_Edit_SelectShortestPath_BtoA.UserData = Nothing
        '
        'tb_Edit_SelectLinkedPipes
        '
        Me.tb_Edit_SelectLinkedPipes.Caption = "Select Lin&ked Pipes"
        Me.tb_Edit_SelectLinkedPipes.Delimiter = False
        Me.tb_Edit_SelectLinkedPipes.Id = 2
        Me.tb_Edit_SelectLinkedPipes.Image = My.Resources.Resources.ti_tb_Edit_SelectLinkedPipes
        Me.tb_Edit_SelectLinkedPipes.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Edit_SelectLinkedPipes, System.Drawing.Image)
        Me.tb_Edit_SelectLinkedPipes.Name = "tb_Edit_SelectLinkedPipes"
        Me.tb_Edit_SelectLinkedPipes.Text = "Select Lin&ked Pipes"
        Me.tb_Edit_SelectLinkedPipes.UserData = Nothing
        '
        'tb_Edit_CustomIcon
        '
        Me.tb_Edit_CustomIcon.Caption = "Customi&ze Icon..."
        Me.tb_Edit_CustomIcon.Delimiter = False
        Me.tb_Edit_CustomIcon.Id = 90
        Me.tb_Edit_CustomIcon.Image = My.Resources.Resources.aft16_Activity_Go_To_Selected
        Me.tb_Edit_CustomIcon.ImageOptions.Image = CType(My.Resources.Resources.aft16_Activity_Go_To_Selected, System.Drawing.Image)
        Me.tb_Edit_CustomIcon.Name = "tb_Edit_CustomIcon"
        Me.tb_Edit_CustomIcon.Text = "Customi&ze Icon..."
        Me.tb_Edit_CustomIcon.UserData = Nothing
        '
        'TS_SM_SpecialConditions
        '
        Me.TS_SM_SpecialConditions.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.TS_SM_SpecialConditions.Caption = "Specia&l Conditions"
        Me.TS_SM_SpecialConditions.Delimiter = False
        Me.TS_SM_SpecialConditions.DropDownControl = Me.TS_Popup_SpecialConditions
        Me.TS_SM_SpecialConditions.Id = 285
        Me.TS_SM_SpecialConditions.Image = My.Resources.Resources.aft16_cancel
        Me.TS_SM_SpecialConditions.ImageOptions.Image = CType(My.Resources.Resources.aft16_cancel, System.Drawing.Image)
        Me.TS_SM_SpecialConditions.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.TS_SM_SpecialConditions.Name = "TS_SM_SpecialConditions"
        Me.TS_SM_SpecialConditions.Text = "Specia&l Conditions"
        Me.TS_SM_SpecialConditions.UserData = Nothing
        '
        'TS_Popup_SpecialConditions
        '
        Me.TS_Popup_SpecialConditions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Cut, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Copy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Duplicate), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Paste), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Delete), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectSpecial), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_P_Edit_Flow_Path), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_P_Arrange_Objects), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_View_Zoom), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_P_Arrange_Segments, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_CustomIcon), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_AutoRotateIcon), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_CreateForceSet, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_NoSnap, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GFWProfile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GFWTransientPipe), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GFWTransientJunction), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Sizing_SelectCSG, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Sizing_AddPipesToCSG, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_SetSizingLevelOnPipes), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Sizing_AddDesignReqToPipes), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_CompareScenarios, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_GlobalPipeEdit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_Edit_Global_Junction)})
        CType(Me.TS_Popup_SpecialConditions, DevExpress.XtraBars.PopupMenuBase).Manager = Me.BarManager1
        CType(Me.TS_Popup_SpecialConditions, DevExpress.XtraBars.PopupMenuBase).Name = "TS_Popup_SpecialConditions"
        '
        'tb_P_Duplicate
        '
        Me.tb_P_Duplicate.Caption = "Dupl&icate"
        Me.tb_P_Duplicate.Delimiter = False
        Me.tb_P_Duplicate.Id = 2
        Me.tb_P_Duplicate.Image = My.Resources.Resources.ti_tb_P_Duplicate
        Me.tb_P_Duplicate.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_P_Duplicate, System.Drawing.Image)
        Me.tb_P_Duplicate.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tb_P_Duplicate.Name = "tb_P_Duplicate"
        Me.tb_P_Duplicate.Text = "Dupl&icate"
        Me.tb_P_Duplicate.UserData = Nothing
        '
        'tb_Workspace_Paste
        '
        Me.tb_Workspace_Paste.Caption = "&Paste"
        Me.tb_Workspace_Paste.Delimiter = False
        Me.tb_Workspace_Paste.Id = 9
        Me.tb_Workspace_Paste.Image = My.Resources.Resources.aft16_Paste
        Me.tb_Workspace_Paste.ImageOptions.Image = CType(My.Resources.Resources.aft16_Paste, System.Drawing.Image)
        Me.tb_Workspace_Paste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys))
        Me.tb_Workspace_Paste.Name = "tb_Workspace_Paste"
        Me.tb_Workspace_Paste.Text = "&Paste"
        Me.tb_Workspace_Paste.UserData = Nothing
        '
        'ts_P_Edit_Flow_Path
        '
        Me.ts_P_Edit_Flow_Path.Caption = "Select Flo&w Path"
        Me.ts_P_Edit_Flow_Path.Delimiter = False
        Me.ts_P_Edit_Flow_Path.Id = 62
        Me.ts_P_Edit_Flow_Path.Image = My.Resources.Resources.ti_tb_Workspace_SelectFlowPath
        Me.ts_P_Edit_Flow_Path.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Workspace_SelectFlowPath, System.Drawing.Image)
        Me.ts_P_Edit_Flow_Path.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_PipesOnly), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_JunctionsOnly), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_AllObjectsExcluding), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SFP_AllObjectsIncluding)})
        Me.ts_P_Edit_Flow_Path.Name = "ts_P_Edit_Flow_Path"
        Me.ts_P_Edit_Flow_Path.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_P_Edit_Flow_Path.Text = "Select Flo&w Path"
        Me.ts_P_Edit_Flow_Path.UserData = Nothing
        '
        'ts_P_Arrange_Objects
        '
        Me.ts_P_Arrange_Objects.Caption = "&Align"
        Me.ts_P_Arrange_Objects.Delimiter = False
        Me.ts_P_Arrange_Objects.Id = 69
        Me.ts_P_Arrange_Objects.Image = Nothing
        Me.ts_P_Arrange_Objects.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange_Align_Both), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange_Align_Junctions), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Arrange_Align_Pipes)})
        Me.ts_P_Arrange_Objects.Name = "ts_P_Arrange_Objects"
        Me.ts_P_Arrange_Objects.Text = "&Align"
        Me.ts_P_Arrange_Objects.UserData = Nothing
        '
        'ts_Arrange_Align_Both
        '
        Me.ts_Arrange_Align_Both.Caption = "Pipes &and Junctions"
        Me.ts_Arrange_Align_Both.Delimiter = False
        Me.ts_Arrange_Align_Both.Id = 48
        Me.ts_Arrange_Align_Both.Image = Nothing
        Me.ts_Arrange_Align_Both.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_BOTH_left), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_BOTH_Center), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_BOTH_right), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_BOTH_Top, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_BOTH_Middle), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_BOTH_Bottom)})
        Me.ts_Arrange_Align_Both.Name = "ts_Arrange_Align_Both"
        Me.ts_Arrange_Align_Both.Text = "Pipes &and Junctions"
        Me.ts_Arrange_Align_Both.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH_left
        '
        Me.TB_ARRANGE_ALIGN_BOTH_left.Caption = "&Lefts"
        Me.TB_ARRANGE_ALIGN_BOTH_left.Delimiter = False
        Me.TB_ARRANGE_ALIGN_BOTH_left.Id = 2
        Me.TB_ARRANGE_ALIGN_BOTH_left.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_left
        Me.TB_ARRANGE_ALIGN_BOTH_left.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_left, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_BOTH_left.Name = "TB_ARRANGE_ALIGN_BOTH_left"
        Me.TB_ARRANGE_ALIGN_BOTH_left.Text = "&Lefts"
        Me.TB_ARRANGE_ALIGN_BOTH_left.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH_Center
        '
        Me.TB_ARRANGE_ALIGN_BOTH_Center.Caption = "&Centers"
        Me.TB_ARRANGE_ALIGN_BOTH_Center.Delimiter = False
        Me.TB_ARRANGE_ALIGN_BOTH_Center.Id = 2
        Me.TB_ARRANGE_ALIGN_BOTH_Center.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Center
        Me.TB_ARRANGE_ALIGN_BOTH_Center.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Center, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_BOTH_Center.Name = "TB_ARRANGE_ALIGN_BOTH_Center"
        Me.TB_ARRANGE_ALIGN_BOTH_Center.Text = "&Centers"
        Me.TB_ARRANGE_ALIGN_BOTH_Center.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH_right
        '
        Me.TB_ARRANGE_ALIGN_BOTH_right.Caption = "&Rights"
        Me.TB_ARRANGE_ALIGN_BOTH_right.Delimiter = False
        Me.TB_ARRANGE_ALIGN_BOTH_right.Id = 2
        Me.TB_ARRANGE_ALIGN_BOTH_right.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_right
        Me.TB_ARRANGE_ALIGN_BOTH_right.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_right, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_BOTH_right.Name = "TB_ARRANGE_ALIGN_BOTH_right"
        Me.TB_ARRANGE_ALIGN_BOTH_right.Text = "&Rights"
        Me.TB_ARRANGE_ALIGN_BOTH_right.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH_Top
        '
        Me.TB_ARRANGE_ALIGN_BOTH_Top.Caption = "&Tops"
        Me.TB_ARRANGE_ALIGN_BOTH_Top.Delimiter = False
        Me.TB_ARRANGE_ALIGN_BOTH_Top.Id = 2
        Me.TB_ARRANGE_ALIGN_BOTH_Top.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Top
        Me.TB_ARRANGE_ALIGN_BOTH_Top.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Top, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_BOTH_Top.Name = "TB_ARRANGE_ALIGN_BOTH_Top"
        Me.TB_ARRANGE_ALIGN_BOTH_Top.Text = "&Tops"
        Me.TB_ARRANGE_ALIGN_BOTH_Top.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH_Middle
        '
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.Caption = "&Middles"
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.Delimiter = False
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.Id = 2
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Middle
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Middle, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.Name = "TB_ARRANGE_ALIGN_BOTH_Middle"
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.Text = "&Middles"
        Me.TB_ARRANGE_ALIGN_BOTH_Middle.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_BOTH_Bottom
        '
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.Caption = "&Bottoms"
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.Delimiter = False
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.Id = 2
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Bottom
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_BOTH_Bottom, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.Name = "TB_ARRANGE_ALIGN_BOTH_Bottom"
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.Text = "&Bottoms"
        Me.TB_ARRANGE_ALIGN_BOTH_Bottom.UserData = Nothing
        '
        'ts_Arrange_Align_Junctions
        '
        Me.ts_Arrange_Align_Junctions.Caption = "&Junctions"
        Me.ts_Arrange_Align_Junctions.Delimiter = False
        Me.ts_Arrange_Align_Junctions.Id = 49
        Me.ts_Arrange_Align_Junctions.Image = Nothing
        Me.ts_Arrange_Align_Junctions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom)})
        Me.ts_Arrange_Align_Junctions.Name = "ts_Arrange_Align_Junctions"
        Me.ts_Arrange_Align_Junctions.Text = "&Junctions"
        Me.ts_Arrange_Align_Junctions.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS_Left
        '
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.Caption = "&Lefts"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.Delimiter = False
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.Id = 2
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Left
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Left, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.Name = "TB_ARRANGE_ALIGN_JUNCTIONS_Left"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.Text = "&Lefts"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Left.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS_Center
        '
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.Caption = "&Centers"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.Delimiter = False
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.Id = 2
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Center
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Center, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.Name = "TB_ARRANGE_ALIGN_JUNCTIONS_Center"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.Text = "&Centers"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Center.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS_Right
        '
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.Caption = "&Rights"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.Delimiter = False
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.Id = 2
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Right
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Right, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.Name = "TB_ARRANGE_ALIGN_JUNCTIONS_Right"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.Text = "&Rights"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Right.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS_Top
        '
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.Caption = "&Tops"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.Delimiter = False
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.Id = 2
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Top
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Top, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.Name = "TB_ARRANGE_ALIGN_JUNCTIONS_Top"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.Text = "&Tops"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Top.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS_Middle
        '
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.Caption = "&Middles"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.Delimiter = False
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.Id = 2
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Middle
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Middle, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.Name = "TB_ARRANGE_ALIGN_JUNCTIONS_Middle"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.Text = "&Middles"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Middle.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_JUNCTIONS_Bottom
        '
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.Caption = "&Bottoms"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.Delimiter = False
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.Id = 2
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Bottom
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_JUNCTIONS_Bottom, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.Name = "TB_ARRANGE_ALIGN_JUNCTIONS_Bottom"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.Text = "&Bottoms"
        Me.TB_ARRANGE_ALIGN_JUNCTIONS_Bottom.UserData = Nothing
        '
        'ts_Arrange_Align_Pipes
        '
        Me.ts_Arrange_Align_Pipes.Caption = "&Pipes"
        Me.ts_Arrange_Align_Pipes.Delimiter = False
        Me.ts_Arrange_Align_Pipes.Id = 50
        Me.ts_Arrange_Align_Pipes.Image = Nothing
        Me.ts_Arrange_Align_Pipes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_PIPES_Left), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_PIPES_Center), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_PIPES_Right), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_PIPES_Top, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_PIPES_Middle), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_ALIGN_PIPES_Bottom)})
        Me.ts_Arrange_Align_Pipes.Name = "ts_Arrange_Align_Pipes"
        Me.ts_Arrange_Align_Pipes.Text = "&Pipes"
        Me.ts_Arrange_Align_Pipes.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES_Left
        '
        Me.TB_ARRANGE_ALIGN_PIPES_Left.Caption = "&Lefts"
        Me.TB_ARRANGE_ALIGN_PIPES_Left.Delimiter = False
        Me.TB_ARRANGE_ALIGN_PIPES_Left.Id = 2
        Me.TB_ARRANGE_ALIGN_PIPES_Left.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Left
        Me.TB_ARRANGE_ALIGN_PIPES_Left.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Left, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_PIPES_Left.Name = "TB_ARRANGE_ALIGN_PIPES_Left"
        Me.TB_ARRANGE_ALIGN_PIPES_Left.Text = "&Lefts"
        Me.TB_ARRANGE_ALIGN_PIPES_Left.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES_Center
        '
        Me.TB_ARRANGE_ALIGN_PIPES_Center.Caption = "&Centers"
        Me.TB_ARRANGE_ALIGN_PIPES_Center.Delimiter = False
        Me.TB_ARRANGE_ALIGN_PIPES_Center.Id = 2
        Me.TB_ARRANGE_ALIGN_PIPES_Center.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Center
        Me.TB_ARRANGE_ALIGN_PIPES_Center.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Center, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_PIPES_Center.Name = "TB_ARRANGE_ALIGN_PIPES_Center"
        Me.TB_ARRANGE_ALIGN_PIPES_Center.Text = "&Centers"
        Me.TB_ARRANGE_ALIGN_PIPES_Center.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES_Right
        '
        Me.TB_ARRANGE_ALIGN_PIPES_Right.Caption = "&Rights"
        Me.TB_ARRANGE_ALIGN_PIPES_Right.Delimiter = False
        Me.TB_ARRANGE_ALIGN_PIPES_Right.Id = 2
        Me.TB_ARRANGE_ALIGN_PIPES_Right.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Right
        Me.TB_ARRANGE_ALIGN_PIPES_Right.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Right, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_PIPES_Right.Name = "TB_ARRANGE_ALIGN_PIPES_Right"
        Me.TB_ARRANGE_ALIGN_PIPES_Right.Text = "&Rights"
        Me.TB_ARRANGE_ALIGN_PIPES_Right.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES_Top
        '
        Me.TB_ARRANGE_ALIGN_PIPES_Top.Caption = "&Tops"
        Me.TB_ARRANGE_ALIGN_PIPES_Top.Delimiter = False
        Me.TB_ARRANGE_ALIGN_PIPES_Top.Id = 2
        Me.TB_ARRANGE_ALIGN_PIPES_Top.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Top
        Me.TB_ARRANGE_ALIGN_PIPES_Top.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Top, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_PIPES_Top.Name = "TB_ARRANGE_ALIGN_PIPES_Top"
        Me.TB_ARRANGE_ALIGN_PIPES_Top.Text = "&Tops"
        Me.TB_ARRANGE_ALIGN_PIPES_Top.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES_Middle
        '
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.Caption = "&Middles"
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.Delimiter = False
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.Id = 2
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Middle
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Middle, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.Name = "TB_ARRANGE_ALIGN_PIPES_Middle"
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.Text = "&Middles"
        Me.TB_ARRANGE_ALIGN_PIPES_Middle.UserData = Nothing
        '
        'TB_ARRANGE_ALIGN_PIPES_Bottom
        '
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.Caption = "&Bottoms"
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.Delimiter = False
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.Id = 2
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.Image = My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Bottom
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_ALIGN_PIPES_Bottom, System.Drawing.Image)
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.Name = "TB_ARRANGE_ALIGN_PIPES_Bottom"
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.Text = "&Bottoms"
        Me.TB_ARRANGE_ALIGN_PIPES_Bottom.UserData = Nothing
        '
        'ts_sm_View_Zoom
        '
        Me.ts_sm_View_Zoom.Caption = "&Zoom"
        Me.ts_sm_View_Zoom.Delimiter = False
        Me.ts_sm_View_Zoom.Id = 70
        Me.ts_sm_View_Zoom.Image = Nothing
        Me.ts_sm_View_Zoom.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ZoomNormal), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_Zoom75), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_Zoom50), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_Zoom25), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ZoomFit)})
        Me.ts_sm_View_Zoom.Name = "ts_sm_View_Zoom"
        Me.ts_sm_View_Zoom.Text = "&Zoom"
        Me.ts_sm_View_Zoom.UserData = Nothing
        '
        'tb_View_ZoomNormal
        '
        Me.tb_View_ZoomNormal.Caption = "Normal Size"
        Me.tb_View_ZoomNormal.Delimiter = False
        Me.tb_View_ZoomNormal.Id = 2
        Me.tb_View_ZoomNormal.Image = Nothing
        Me.tb_View_ZoomNormal.Name = "tb_View_ZoomNormal"
        Me.tb_View_ZoomNormal.Text = "Normal Size"
        Me.tb_View_ZoomNormal.UserData = Nothing
        '
        'tb_View_Zoom75
        '
        Me.tb_View_Zoom75.Caption = "75%"
        Me.tb_View_Zoom75.Delimiter = False
        Me.tb_View_Zoom75.Id = 2
        Me.tb_View_Zoom75.Image = Nothing
        Me.tb_View_Zoom75.Name = "tb_View_Zoom75"
        Me.tb_View_Zoom75.Text = "75%"
        Me.tb_View_Zoom75.UserData = Nothing
        '
        'tb_View_Zoom50
        '
        Me.tb_View_Zoom50.Caption = "50%"
        Me.tb_View_Zoom50.Delimiter = False
        Me.tb_View_Zoom50.Id = 2
        Me.tb_View_Zoom50.Image = Nothing
        Me.tb_View_Zoom50.Name = "tb_View_Zoom50"
        Me.tb_View_Zoom50.Text = "50%"
        Me.tb_View_Zoom50.UserData = Nothing
        '
        'tb_View_Zoom25
        '
        Me.tb_View_Zoom25.Caption = "25%"
        Me.tb_View_Zoom25.Delimiter = False
        Me.tb_View_Zoom25.Id = 2
        Me.tb_View_Zoom25.Image = Nothing
        Me.tb_View_Zoom25.Name = "tb_View_Zoom25"
        Me.tb_View_Zoom25.Text = "25%"
        Me.tb_View_Zoom25.UserData = Nothing
        '
        'tb_View_ZoomFit
        '
        Me.tb_View_ZoomFit.Caption = "Fit"
        Me.tb_View_ZoomFit.Delimiter = False
        Me.tb_View_ZoomFit.Id = 2
        Me.tb_View_ZoomFit.Image = My.Resources.Resources.aft16_View_Fit_To_Window
        Me.tb_View_ZoomFit.ImageOptions.Image = CType(My.Resources.Resources.aft16_View_Fit_To_Window, System.Drawing.Image)
        Me.tb_View_ZoomFit.Name = "tb_View_ZoomFit"
        Me.tb_View_ZoomFit.Text = "Fit"
        Me.tb_View_ZoomFit.UserData = Nothing
        '
        'ts_P_Arrange_Segments
        '
        Me.ts_P_Arrange_Segments.Caption = "Add/Remove &Segments"
        Me.ts_P_Arrange_Segments.Delimiter = False
        Me.ts_P_Arrange_Segments.Id = 67
        Me.ts_P_Arrange_Segments.Image = My.Resources.Resources.ti_tb_Workspace_AddRemoveSegment
        Me.ts_P_Arrange_Segments.ImageOptions.Image = CType(My.Resources.Resources.ti_tb_Workspace_AddRemoveSegment, System.Drawing.Image)
        Me.ts_P_Arrange_Segments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL)})
        Me.ts_P_Arrange_Segments.Name = "ts_P_Arrange_Segments"
        Me.ts_P_Arrange_Segments.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_P_Arrange_Segments.Text = "Add/Remove &Segments"
        Me.ts_P_Arrange_Segments.UserData = Nothing
        '
        'TB_ARRANGE_SEGMENTPIPE_ADD_ONE
        '
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Caption = "&Add Segment"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Delimiter = False
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Id = 36
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Image = Nothing
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys))
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Name = "TB_ARRANGE_SEGMENTPIPE_ADD_ONE"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Tag = "1"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.Text = "&Add Segment"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_ONE.UserData = "1"
        '
        'TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE
        '
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.Caption = "Add Segment at Right Angle"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.Delimiter = False
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.Id = 52
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.Image = Nothing
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SegmentTop), New DevExpress.XtraBars.LinkPersistInfo(Me.SegmentBottom)})
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.Name = "TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.Text = "Add Segment at Right Angle"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_RIGHTANGLE.UserData = Nothing
        '
        'SegmentTop
        '
        Me.SegmentTop.Caption = "Top"
        Me.SegmentTop.Delimiter = False
        Me.SegmentTop.Id = 37
        Me.SegmentTop.Image = Nothing
        Me.SegmentTop.Name = "SegmentTop"
        Me.SegmentTop.Text = "Top"
        Me.SegmentTop.UserData = Nothing
        '
        'SegmentBottom
        '
        Me.SegmentBottom.Caption = "Bottom"
        Me.SegmentBottom.Delimiter = False
        Me.SegmentBottom.Id = 38
        Me.SegmentBottom.Image = Nothing
        Me.SegmentBottom.Name = "SegmentBottom"
        Me.SegmentBottom.Text = "Bottom"
        Me.SegmentBottom.UserData = Nothing
        '
        'TB_ARRANGE_SEGMENTPIPE_ADD_MULTI
        '
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.Caption = "Add Multiple Segments"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.Delimiter = False
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.Id = 1
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.Image = Nothing
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.Segment2), New DevExpress.XtraBars.LinkPersistInfo(Me.Segment4), New DevExpress.XtraBars.LinkPersistInfo(Me.Segment3), New DevExpress.XtraBars.LinkPersistInfo(Me.Segment5)})
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.Name = "TB_ARRANGE_SEGMENTPIPE_ADD_MULTI"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.Text = "Add Multiple Segments"
        Me.TB_ARRANGE_SEGMENTPIPE_ADD_MULTI.UserData = Nothing
        '
        'Segment2
        '
        Me.Segment2.Caption = "2"
        Me.Segment2.Delimiter = False
        Me.Segment2.Id = 39
        Me.Segment2.Image = Nothing
        Me.Segment2.Name = "Segment2"
        Me.Segment2.Tag = "2"
        Me.Segment2.Text = "2"
        Me.Segment2.UserData = "2"
        '
        'Segment4
        '
        Me.Segment4.Caption = "4"
        Me.Segment4.Delimiter = False
        Me.Segment4.Id = 40
        Me.Segment4.Image = Nothing
        Me.Segment4.Name = "Segment4"
        Me.Segment4.Tag = "4"
        Me.Segment4.Text = "4"
        Me.Segment4.UserData = "4"
        '
        'Segment3
        '
        Me.Segment3.Caption = "8"
        Me.Segment3.Delimiter = False
        Me.Segment3.Id = 41
        Me.Segment3.Image = Nothing
        Me.Segment3.Name = "Segment3"
        Me.Segment3.Tag = "8"
        Me.Segment3.Text = "8"
        Me.Segment3.UserData = "8"
        '
        'Segment5
        '
        Me.Segment5.Caption = "10"
        Me.Segment5.Delimiter = False
        Me.Segment5.Id = 42
        Me.Segment5.Image = Nothing
        Me.Segment5.Name = "Segment5"
        Me.Segment5.Tag = "10"
        Me.Segment5.Text = "10"
        Me.Segment5.UserData = "10"
        '
        'TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE
        '
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Caption = "Remove Segment"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Delimiter = False
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Id = 43
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Image = Nothing
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Name = "TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Tag = "-1"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.Text = "Remove Segment"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE.UserData = "-1"
        '
        'TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL
        '
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Caption = "&Remove All Segments"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Delimiter = False
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Id = 2
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Image = My.Resources.Resources.ti_TB_ARRANGE_SEGMENTPIPE_REMOVE
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.ImageOptions.Image = CType(My.Resources.Resources.ti_TB_ARRANGE_SEGMENTPIPE_REMOVE, System.Drawing.Image)
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Name = "TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Tag = "0"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.Text = "&Remove All Segments"
        Me.TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL.UserData = "0"
        '
        'tb_P_CustomIcon
        '
        Me.tb_P_CustomIcon.Caption = "Customize Icon..."
        Me.tb_P_CustomIcon.Delimiter = False
        Me.tb_P_CustomIcon.Id = 89
        Me.tb_P_CustomIcon.Image = My.Resources.Resources.aft16_Activity_Go_To_Selected
        Me.tb_P_CustomIcon.ImageOptions.Image = CType(My.Resources.Resources.aft16_Activity_Go_To_Selected, System.Drawing.Image)
        Me.tb_P_CustomIcon.Name = "tb_P_CustomIcon"
        Me.tb_P_CustomIcon.Text = "Customize Icon..."
        Me.tb_P_CustomIcon.UserData = Nothing
        '
        'tb_P_AutoRotateIcon
        '
        Me.tb_P_AutoRotateIcon.Caption = "Auto-rotate Icon"
        Me.tb_P_AutoRotateIcon.Delimiter = False
        Me.tb_P_AutoRotateIcon.Id = 160
        Me.tb_P_AutoRotateIcon.Image = Nothing
        Me.tb_P_AutoRotateIcon.Name = "tb_P_AutoRotateIcon"
        Me.tb_P_AutoRotateIcon.Text = "Auto-rotate Icon"
        Me.tb_P_AutoRotateIcon.UserData = Nothing
        '
        'tb_P_CreateForceSet
        '
        Me.tb_P_CreateForceSet.Caption = "Create a Force Set with Pipe"
        Me.tb_P_CreateForceSet.Delimiter = False
        Me.tb_P_CreateForceSet.Id = 184
        Me.tb_P_CreateForceSet.Image = Nothing
        Me.tb_P_CreateForceSet.Name = "tb_P_CreateForceSet"
        Me.tb_P_CreateForceSet.Text = "Create a Force Set with Pipe"
        Me.tb_P_CreateForceSet.UserData = Nothing
        '
        'tb_P_NoSnap
        '
        Me.tb_P_NoSnap.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tb_P_NoSnap.Caption = "Snap Selected Pipes to Isometric Grid"
        Me.tb_P_NoSnap.Delimiter = False
        Me.tb_P_NoSnap.Id = 161
        Me.tb_P_NoSnap.Image = Nothing
        Me.tb_P_NoSnap.Name = "tb_P_NoSnap"
        Me.tb_P_NoSnap.Text = "Snap Selected Pipes to Isometric Grid"
        Me.tb_P_NoSnap.UserData = Nothing
        '
        'tb_gr_GFWProfile
        '
        Me.tb_gr_GFWProfile.Caption = "Generate Profile Graph for Pipes"
        Me.tb_gr_GFWProfile.Delimiter = False
        Me.tb_gr_GFWProfile.Id = 4
        Me.tb_gr_GFWProfile.Image = Nothing
        Me.tb_gr_GFWProfile.Name = "tb_gr_GFWProfile"
        Me.tb_gr_GFWProfile.Text = "Generate Profile Graph for Pipes"
        Me.tb_gr_GFWProfile.UserData = Nothing
        '
        'tb_gr_GFWTransientPipe
        '
        Me.tb_gr_GFWTransientPipe.Caption = "Generate Transient Graph for Pipes"
        Me.tb_gr_GFWTransientPipe.Delimiter = False
        Me.tb_gr_GFWTransientPipe.Id = 4
        Me.tb_gr_GFWTransientPipe.Image = Nothing
        Me.tb_gr_GFWTransientPipe.Name = "tb_gr_GFWTransientPipe"
        Me.tb_gr_GFWTransientPipe.Text = "Generate Transient Graph for Pipes"
        Me.tb_gr_GFWTransientPipe.UserData = Nothing
        '
        'tb_gr_GFWTransientJunction
        '
        Me.tb_gr_GFWTransientJunction.Caption = "Generate Transient Graph for Junctions"
        Me.tb_gr_GFWTransientJunction.Delimiter = False
        Me.tb_gr_GFWTransientJunction.Id = 4
        Me.tb_gr_GFWTransientJunction.Image = Nothing
        Me.tb_gr_GFWTransientJunction.Name = "tb_gr_GFWTransientJunction"
        Me.tb_gr_GFWTransientJunction.Text = "Generate Transient Graph for Junctions"
        Me.tb_gr_GFWTransientJunction.UserData = Nothing
        '
        'tb_P_Sizing_SelectCSG
        '
        Me.tb_P_Sizing_SelectCSG.Caption = "Select Common Size Group"
        Me.tb_P_Sizing_SelectCSG.Delimiter = False
        Me.tb_P_Sizing_SelectCSG.Id = 9
        Me.tb_P_Sizing_SelectCSG.Image = Nothing

    End Sub

End Class
