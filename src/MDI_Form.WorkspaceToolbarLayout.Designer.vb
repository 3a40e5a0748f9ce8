Imports DevExpress.XtraBars
Imports DevExpress.LookAndFeel
Imports System.Drawing.Printing

Imports System.IO
Imports Northwoods.Go
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports Northwoods.Go.Tools
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.Data
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraBars.Docking2010.Views.WindowsUI
Imports DevExpress.XtraEditors
Imports System.IO.Compression
Imports DevExpress.XtraSpreadsheet.Model
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars.Ribbon
Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(MDI_Form))
        Me.tb_Workspace_Duplicate.ImageOptions.Image = My.Resources.Resources.aft16_dupe
        Me.tb_Workspace_Duplicate.Name = "tb_Workspace_Duplicate"
        Me.tb_Workspace_Duplicate.Text = "Dupl&icate (Ctrl+D)"
        Me.tb_Workspace_Duplicate.UserData = Nothing
        '
        'tb_Workspace_Delete
        '
        Me.tb_Workspace_Delete.Caption = "&Delete (Del)"
        Me.tb_Workspace_Delete.Delimiter = False
        Me.tb_Workspace_Delete.Id = 26
        Me.tb_Workspace_Delete.Image = My.Resources.Resources.aft16_Delete
        Me.tb_Workspace_Delete.ImageOptions.Image = My.Resources.Resources.aft16_Delete
        Me.tb_Workspace_Delete.Name = "tb_Workspace_Delete"
        Me.tb_Workspace_Delete.Text = "&Delete (Del)"
        Me.tb_Workspace_Delete.UserData = Nothing
        '
        'tsbPoint
        '
        Me.tsbPoint.Caption = "Selection Tool"
        Me.tsbPoint.Delimiter = False
        Me.tsbPoint.Id = 27
        Me.tsbPoint.Image = My.Resources.Resources.aft16_point
        Me.tsbPoint.ImageOptions.Image = My.Resources.Resources.aft16_point
        Me.tsbPoint.Name = "tsbPoint"
        Me.tsbPoint.Text = "Selection Tool"
        Me.tsbPoint.UserData = Nothing
        '
        'tsbPan
        '
        Me.tsbPan.Caption = "Pan"
        Me.tsbPan.Delimiter = False
        Me.tsbPan.Id = 28
        Me.tsbPan.Image = My.Resources.Resources.aft16_hand
        Me.tsbPan.ImageOptions.Image = My.Resources.Resources.aft16_hand
        Me.tsbPan.Name = "tsbPan"
        Me.tsbPan.Text = "Pan"
        Me.tsbPan.UserData = Nothing
        '
        'tb_Workspace_Find
        '
        Me.tb_Workspace_Find.Caption = "&Find..."
        Me.tb_Workspace_Find.Delimiter = False
        Me.tb_Workspace_Find.Id = 29
        Me.tb_Workspace_Find.Image = My.Resources.Resources.aft16_Search
        Me.tb_Workspace_Find.ImageOptions.Image = My.Resources.Resources.aft16_Search
        Me.tb_Workspace_Find.Name = "tb_Workspace_Find"
        Me.tb_Workspace_Find.Text = "&Find..."
        Me.tb_Workspace_Find.UserData = Nothing
        '
        'tb_Ws_FontIncrease
        '
        Me.tb_Ws_FontIncrease.Caption = "Font Increase"
        Me.tb_Ws_FontIncrease.Delimiter = False
        Me.tb_Ws_FontIncrease.Id = 261
        Me.tb_Ws_FontIncrease.Image = My.Resources.Resources.aft16_Font_Enlarge
        Me.tb_Ws_FontIncrease.ImageOptions.Image = My.Resources.Resources.aft16_Font_Enlarge
        Me.tb_Ws_FontIncrease.Name = "tb_Ws_FontIncrease"
        Me.tb_Ws_FontIncrease.Text = "Font Increase"
        Me.tb_Ws_FontIncrease.UserData = Nothing
        '
        'tb_Ws_FontDecrease
        '
        Me.tb_Ws_FontDecrease.Caption = "Font Decrease"
        Me.tb_Ws_FontDecrease.Delimiter = False
        Me.tb_Ws_FontDecrease.Id = 262
        Me.tb_Ws_FontDecrease.Image = My.Resources.Resources.aft16_Font_Reduce
        Me.tb_Ws_FontDecrease.ImageOptions.Image = My.Resources.Resources.aft16_Font_Reduce
        Me.tb_Ws_FontDecrease.Name = "tb_Ws_FontDecrease"
        Me.tb_Ws_FontDecrease.Text = "Font Decrease"
        Me.tb_Ws_FontDecrease.UserData = Nothing
        '
        'tb_Workspace_Reverse
        '
        Me.tb_Workspace_Reverse.Caption = "Reverse Pipe &Direction (F3)"
        Me.tb_Workspace_Reverse.Delimiter = False
        Me.tb_Workspace_Reverse.Id = 30
        Me.tb_Workspace_Reverse.Image = My.Resources.Resources.aft16_reverse
        Me.tb_Workspace_Reverse.ImageOptions.Image = My.Resources.Resources.aft16_reverse
        Me.tb_Workspace_Reverse.Name = "tb_Workspace_Reverse"
        Me.tb_Workspace_Reverse.Text = "Reverse Pipe &Direction (F3)"
        Me.tb_Workspace_Reverse.UserData = Nothing
        '
        'tb_Workspace_RotateIconsLeft
        '
        Me.tb_Workspace_RotateIconsLeft.Caption = "Rotate Icons &Left"
        Me.tb_Workspace_RotateIconsLeft.Delimiter = False
        Me.tb_Workspace_RotateIconsLeft.Id = 31
        Me.tb_Workspace_RotateIconsLeft.Image = My.Resources.Resources.aft16_RotateIconsLeft
        Me.tb_Workspace_RotateIconsLeft.ImageOptions.Image = My.Resources.Resources.aft16_RotateIconsLeft
        Me.tb_Workspace_RotateIconsLeft.Name = "tb_Workspace_RotateIconsLeft"
        Me.tb_Workspace_RotateIconsLeft.Text = "Rotate Icons &Left"
        Me.tb_Workspace_RotateIconsLeft.UserData = Nothing
        '
        'tb_Workspace_RotateIconsRight
        '
        Me.tb_Workspace_RotateIconsRight.Caption = "Rotate Icons &Right"
        Me.tb_Workspace_RotateIconsRight.Delimiter = False
        Me.tb_Workspace_RotateIconsRight.Id = 32
        Me.tb_Workspace_RotateIconsRight.Image = My.Resources.Resources.aft16_RotateIconsRight
        Me.tb_Workspace_RotateIconsRight.ImageOptions.Image = My.Resources.Resources.aft16_RotateIconsRight
        Me.tb_Workspace_RotateIconsRight.Name = "tb_Workspace_RotateIconsRight"
        Me.tb_Workspace_RotateIconsRight.Text = "Rotate Icons &Right"
        Me.tb_Workspace_RotateIconsRight.UserData = Nothing
        '
        'tb_Workspace_lock
        '
        Me.tb_Workspace_lock.Caption = "Loc&k Object (Ctrl+L)"
        Me.tb_Workspace_lock.Delimiter = False
        Me.tb_Workspace_lock.Id = 33
        Me.tb_Workspace_lock.Image = My.Resources.Resources.aft16_lock
        Me.tb_Workspace_lock.ImageOptions.Image = My.Resources.Resources.aft16_lock
        Me.tb_Workspace_lock.Name = "tb_Workspace_lock"
        Me.tb_Workspace_lock.Text = "Loc&k Object (Ctrl+L)"
        Me.tb_Workspace_lock.UserData = Nothing
        '
        'tb_Workspace_SelectIcon
        '
        Me.tb_Workspace_SelectIcon.Caption = "Select Icon"
        Me.tb_Workspace_SelectIcon.Delimiter = False
        Me.tb_Workspace_SelectIcon.Id = 34
        Me.tb_Workspace_SelectIcon.Image = My.Resources.Resources.aft16_Activity_Go_To_Selected
        Me.tb_Workspace_SelectIcon.ImageOptions.Image = My.Resources.Resources.aft16_Activity_Go_To_Selected
        Me.tb_Workspace_SelectIcon.Name = "tb_Workspace_SelectIcon"
        Me.tb_Workspace_SelectIcon.Text = "Select Icon"
        Me.tb_Workspace_SelectIcon.UserData = Nothing
        '
        'tb_Workspace_LastView
        '
        Me.tb_Workspace_LastView.Caption = "Last &View"
        Me.tb_Workspace_LastView.Delimiter = False
        Me.tb_Workspace_LastView.Id = 35
        Me.tb_Workspace_LastView.Image = My.Resources.Resources.aft16_Search_Previous
        Me.tb_Workspace_LastView.ImageOptions.Image = My.Resources.Resources.aft16_Search_Previous
        Me.tb_Workspace_LastView.Name = "tb_Workspace_LastView"
        Me.tb_Workspace_LastView.Text = "Last &View"
        Me.tb_Workspace_LastView.UserData = Nothing
        '
        'ts_Align
        '
        Me.ts_Align.Caption = "Align"
        Me.ts_Align.Delimiter = False
        Me.ts_Align.Id = 61
        Me.ts_Align.Image = My.Resources.Resources.aft16_Object_Align
        Me.ts_Align.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align
        Me.ts_Align.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_AlignLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_AlignCenter), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_AlignRight), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_AlignTop, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_AlignMiddle), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_AlignBottom)})
        Me.ts_Align.Name = "ts_Align"
        Me.ts_Align.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_Align.Text = "Align"
        Me.ts_Align.UserData = Nothing
        '
        'tb_AlignLeft
        '
        Me.tb_AlignLeft.Caption = "&Lefts"
        Me.tb_AlignLeft.Delimiter = False
        Me.tb_AlignLeft.Id = 2
        Me.tb_AlignLeft.Image = My.Resources.Resources.aft16_Object_Align
        Me.tb_AlignLeft.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align
        Me.tb_AlignLeft.Name = "tb_AlignLeft"
        Me.tb_AlignLeft.Text = "&Lefts"
        Me.tb_AlignLeft.UserData = Nothing
        '
        'tb_AlignCenter
        '
        Me.tb_AlignCenter.Caption = "&Centers"
        Me.tb_AlignCenter.Delimiter = False
        Me.tb_AlignCenter.Id = 2
        Me.tb_AlignCenter.Image = My.Resources.Resources.aft16_Object_Align_Center
        Me.tb_AlignCenter.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align_Center
        Me.tb_AlignCenter.Name = "tb_AlignCenter"
        Me.tb_AlignCenter.Text = "&Centers"
        Me.tb_AlignCenter.UserData = Nothing
        '
        'tb_AlignRight
        '
        Me.tb_AlignRight.Caption = "&Rights"
        Me.tb_AlignRight.Delimiter = False
        Me.tb_AlignRight.Id = 2
        Me.tb_AlignRight.Image = My.Resources.Resources.aft16_Object_Align_Right
        Me.tb_AlignRight.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align_Right
        Me.tb_AlignRight.Name = "tb_AlignRight"
        Me.tb_AlignRight.Text = "&Rights"
        Me.tb_AlignRight.UserData = Nothing
        '
        'tb_AlignTop
        '
        Me.tb_AlignTop.Caption = "&Tops"
        Me.tb_AlignTop.Delimiter = False
        Me.tb_AlignTop.Id = 2
        Me.tb_AlignTop.Image = My.Resources.Resources.aft16_Object_Align_Top
        Me.tb_AlignTop.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align_Top
        Me.tb_AlignTop.Name = "tb_AlignTop"
        Me.tb_AlignTop.Text = "&Tops"
        Me.tb_AlignTop.UserData = Nothing
        '
        'tb_AlignMiddle
        '
        Me.tb_AlignMiddle.Caption = "&Middles"
        Me.tb_AlignMiddle.Delimiter = False
        Me.tb_AlignMiddle.Id = 2
        Me.tb_AlignMiddle.Image = My.Resources.Resources.aft16_Object_Align_Middle
        Me.tb_AlignMiddle.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align_Middle
        Me.tb_AlignMiddle.Name = "tb_AlignMiddle"
        Me.tb_AlignMiddle.Text = "&Middles"
        Me.tb_AlignMiddle.UserData = Nothing
        '
        'tb_AlignBottom
        '
        Me.tb_AlignBottom.Caption = "&Bottoms"
        Me.tb_AlignBottom.Delimiter = False
        Me.tb_AlignBottom.Id = 2
        Me.tb_AlignBottom.Image = My.Resources.Resources.aft16_Object_Align_Bottom
        Me.tb_AlignBottom.ImageOptions.Image = My.Resources.Resources.aft16_Object_Align_Bottom
        Me.tb_AlignBottom.Name = "tb_AlignBottom"
        Me.tb_AlignBottom.Text = "&Bottoms"
        Me.tb_AlignBottom.UserData = Nothing
        '
        'TB_OPENSPEC
        '
        Me.TB_OPENSPEC.Caption = "Open Pipe/Jct Window (Enter)"
        Me.TB_OPENSPEC.Delimiter = False
        Me.TB_OPENSPEC.Id = 44
        Me.TB_OPENSPEC.Image = My.Resources.Resources.aft16_Form_New
        Me.TB_OPENSPEC.ImageOptions.Image = My.Resources.Resources.aft16_Form_New
        Me.TB_OPENSPEC.Name = "TB_OPENSPEC"
        Me.TB_OPENSPEC.Text = "Open Pipe/Jct Window (Enter)"
        Me.TB_OPENSPEC.UserData = Nothing
        '
        'TB_Button_SpecialConditions
        '
        Me.TB_Button_SpecialConditions.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.TB_Button_SpecialConditions.Caption = "Specia&l Conditions - Click to toggle between Open and Closed (F4)"
        Me.TB_Button_SpecialConditions.Delimiter = False
        Me.TB_Button_SpecialConditions.DropDownControl = Me.TS_Popup_SpecialConditions
        Me.TB_Button_SpecialConditions.Id = 282
        Me.TB_Button_SpecialConditions.Image = My.Resources.Resources.aft16_cancel
        Me.TB_Button_SpecialConditions.ImageOptions.Image = My.Resources.Resources.aft16_cancel
        Me.TB_Button_SpecialConditions.Name = "TB_Button_SpecialConditions"
        Me.TB_Button_SpecialConditions.Text = "Specia&l Conditions - Click to toggle between Open and Closed (F4)"
        Me.TB_Button_SpecialConditions.UserData = Nothing
        '
        'tb_Workspace_ListUndefinedObjects
        '
        Me.tb_Workspace_ListUndefinedObjects.Caption = "List &Undefined Objects..."
        Me.tb_Workspace_ListUndefinedObjects.Delimiter = False
        Me.tb_Workspace_ListUndefinedObjects.Id = 46
        Me.tb_Workspace_ListUndefinedObjects.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.tb_Workspace_ListUndefinedObjects.ImageOptions.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.tb_Workspace_ListUndefinedObjects.Name = "tb_Workspace_ListUndefinedObjects"
        Me.tb_Workspace_ListUndefinedObjects.Text = "List &Undefined Objects..."
        Me.tb_Workspace_ListUndefinedObjects.UserData = Nothing
        '
        'tb_Workspace_status
        '
        Me.tb_Workspace_status.Caption = "&Show Object Status (Ctrl+H)"
        Me.tb_Workspace_status.Delimiter = False
        Me.tb_Workspace_status.Id = 47
        Me.tb_Workspace_status.Image = My.Resources.Resources.aft16_lightbulb
        Me.tb_Workspace_status.ImageOptions.Image = My.Resources.Resources.aft16_lightbulb
        Me.tb_Workspace_status.Name = "tb_Workspace_status"
        Me.tb_Workspace_status.Text = "&Show Object Status (Ctrl+H)"
        Me.tb_Workspace_status.UserData = Nothing
        '
        'tb_Workspace_ToggleTimeSlider
        '
        Me.tb_Workspace_ToggleTimeSlider.Caption = "Toggle &XTS Time Slider"
        Me.tb_Workspace_ToggleTimeSlider.Delimiter = False
        Me.tb_Workspace_ToggleTimeSlider.Id = 251
        Me.tb_Workspace_ToggleTimeSlider.Image = My.Resources.Resources.aft16_time_slider
        Me.tb_Workspace_ToggleTimeSlider.ImageOptions.Image = My.Resources.Resources.aft16_time_slider
        Me.tb_Workspace_ToggleTimeSlider.Name = "tb_Workspace_ToggleTimeSlider"
        Me.tb_Workspace_ToggleTimeSlider.Text = "Toggle &XTS Time Slider"
        Me.tb_Workspace_ToggleTimeSlider.UserData = Nothing
        '
        'TGL_SimpleLayersView
        '
        Me.TGL_SimpleLayersView.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.TGL_SimpleLayersView.Caption = "Layers: OFF "
        Me.TGL_SimpleLayersView.Id = 300
        Me.TGL_SimpleLayersView.Name = "TGL_SimpleLayersView"
        Me.TGL_SimpleLayersView.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'txt_LayersON
        '
        Me.txt_LayersON.AccessibleDescription = "txt_LayersON"
        Me.txt_LayersON.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.txt_LayersON.Caption = "ON"
        Me.txt_LayersON.Id = 302
        Me.txt_LayersON.Name = "txt_LayersON"
        Me.txt_LayersON.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'tb_EnableLayers
        '
        Me.tb_EnableLayers.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_EnableLayers.Caption = "Layers:"
        Me.tb_EnableLayers.Delimiter = False
        Me.tb_EnableLayers.Id = 301
        Me.tb_EnableLayers.Image = CType(resources.GetObject("tb_EnableLayers.Image"), System.Drawing.Image)
        Me.tb_EnableLayers.ImageOptions.Image = CType(resources.GetObject("tb_EnableLayers.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_EnableLayers.ImageToTextAlignment = DevExpress.XtraBars.BarItemImageToTextAlignment.BeforeText
        Me.tb_EnableLayers.Name = "tb_EnableLayers"
        Me.tb_EnableLayers.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tb_EnableLayers.Text = "Layers:"
        Me.tb_EnableLayers.UserData = Nothing
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1080, 278)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 612)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1080, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 278)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 334)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1080, 278)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 334)
        '
        'tb_Edit_Groups
        '
        Me.tb_Edit_Groups.Caption = "G&roups"
        Me.tb_Edit_Groups.Delimiter = False
        Me.tb_Edit_Groups.Id = 63
        Me.tb_Edit_Groups.Image = Nothing
        Me.tb_Edit_Groups.Name = "tb_Edit_Groups"
        Me.tb_Edit_Groups.Text = "G&roups"
        Me.tb_Edit_Groups.UserData = Nothing
        '
        'tb_Edit_Renumber
        '
        Me.tb_Edit_Renumber.Caption = "Renum&ber"
        Me.tb_Edit_Renumber.Delimiter = False
        Me.tb_Edit_Renumber.Id = 64
        Me.tb_Edit_Renumber.Image = Nothing
        Me.tb_Edit_Renumber.Name = "tb_Edit_Renumber"
        Me.tb_Edit_Renumber.Text = "Renum&ber"
        Me.tb_Edit_Renumber.UserData = Nothing
        '
        'tb_Edit_SelectFlowPath
        '
        Me.tb_Edit_SelectFlowPath.Caption = "Select Flo&w Path"
        Me.tb_Edit_SelectFlowPath.Delimiter = False
        Me.tb_Edit_SelectFlowPath.Id = 65
        Me.tb_Edit_SelectFlowPath.Image = Nothing
        Me.tb_Edit_SelectFlowPath.Name = "tb_Edit_SelectFlowPath"
        Me.tb_Edit_SelectFlowPath.Text = "Select Flo&w Path"
        Me.tb_Edit_SelectFlowPath.UserData = Nothing
        '
        'tb_Edit_GlobalJunctionEdit
        '
        Me.tb_Edit_GlobalJunctionEdit.Caption = "Global &Junction Edit"
        Me.tb_Edit_GlobalJunctionEdit.Delimiter = False
        Me.tb_Edit_GlobalJunctionEdit.Id = 66
        Me.tb_Edit_GlobalJunctionEdit.Image = Nothing
        Me.tb_Edit_GlobalJunctionEdit.Name = "tb_Edit_GlobalJunctionEdit"
        Me.tb_Edit_GlobalJunctionEdit.Text = "Global &Junction Edit"
        Me.tb_Edit_GlobalJunctionEdit.UserData = Nothing
        '
        'ts_Popup
        '
        Me.ts_Popup.Caption = "Workspace Popup"
        Me.ts_Popup.Delimiter = False
        Me.ts_Popup.Id = 68
        Me.ts_Popup.Image = Nothing
        Me.ts_Popup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Cut, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Copy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Duplicate), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Paste), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_Delete), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_SelectSpecial), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_P_Edit_Flow_Path), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_P_Arrange_Objects), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_View_Zoom), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_P_Arrange_Segments, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_CustomIcon), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GFWProfile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GFWTransientPipe), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GFWTransientJunction), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Sizing_SelectCSG, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Sizing_AddPipesToCSG, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_SetSizingLevelOnPipes), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_Sizing_AddDesignReqToPipes), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_P_CompareScenarios, True)})
        Me.ts_Popup.Name = "ts_Popup"
        Me.ts_Popup.Text = "Workspace Popup"
        Me.ts_Popup.UserData = Nothing
        '
        'TB_GLOBAL_EDIT
        '
        Me.TB_GLOBAL_EDIT.Caption = "Global Edit"
        Me.TB_GLOBAL_EDIT.Delimiter = False
        Me.TB_GLOBAL_EDIT.Id = 74
        Me.TB_GLOBAL_EDIT.Image = Nothing
        Me.TB_GLOBAL_EDIT.Name = "TB_GLOBAL_EDIT"
        Me.TB_GLOBAL_EDIT.Text = "Global Edit"
        Me.TB_GLOBAL_EDIT.UserData = Nothing
        '
        'tb_Workspace_SelectFlowPath
        '
        Me.tb_Workspace_SelectFlowPath.Caption = "Select Flo&w Path"
        Me.tb_Workspace_SelectFlowPath.Delimiter = False
        Me.tb_Workspace_SelectFlowPath.Id = 75
        Me.tb_Workspace_SelectFlowPath.Image = Nothing
        Me.tb_Workspace_SelectFlowPath.Name = "tb_Workspace_SelectFlowPath"
        Me.tb_Workspace_SelectFlowPath.Text = "Select Flo&w Path"
        Me.tb_Workspace_SelectFlowPath.UserData = Nothing
        '
        'tb_Workspace_AddRemoveSegment
        '
        Me.tb_Workspace_AddRemoveSegment.Caption = "Add/Remove Segment"
        Me.tb_Workspace_AddRemoveSegment.Delimiter = False
        Me.tb_Workspace_AddRemoveSegment.Id = 76
        Me.tb_Workspace_AddRemoveSegment.Image = Nothing
        Me.tb_Workspace_AddRemoveSegment.Name = "tb_Workspace_AddRemoveSegment"
        Me.tb_Workspace_AddRemoveSegment.Text = "Add/Remove Segment"
        Me.tb_Workspace_AddRemoveSegment.UserData = Nothing
        '
        'TB_ALIGN
        '
        Me.TB_ALIGN.Caption = "Align"
        Me.TB_ALIGN.Delimiter = False
        Me.TB_ALIGN.Id = 77
        Me.TB_ALIGN.Image = Nothing
        Me.TB_ALIGN.Name = "TB_ALIGN"
        Me.TB_ALIGN.Text = "Align"
        Me.TB_ALIGN.UserData = Nothing
        '
        'tb_Common_ChangeWorkspace
        '
        Me.tb_Common_ChangeWorkspace.Caption = "&Workspace"
        Me.tb_Common_ChangeWorkspace.Delimiter = False
        Me.tb_Common_ChangeWorkspace.Id = 78
        Me.tb_Common_ChangeWorkspace.Image = Nothing
        Me.tb_Common_ChangeWorkspace.Name = "tb_Common_ChangeWorkspace"
        Me.tb_Common_ChangeWorkspace.Text = "&Workspace"
        Me.tb_Common_ChangeWorkspace.UserData = Nothing
        '
        'tb_SHOWOP
        '
        Me.tb_SHOWOP.Caption = "All"
        Me.tb_SHOWOP.Delimiter = False
        Me.tb_SHOWOP.Id = 79
        Me.tb_SHOWOP.Image = Nothing
        Me.tb_SHOWOP.Name = "tb_SHOWOP"
        Me.tb_SHOWOP.Text = "All"
        Me.tb_SHOWOP.UserData = Nothing
        '
        'tb_P_Zoom
        '
        Me.tb_P_Zoom.Caption = "&Zoom"
        Me.tb_P_Zoom.Delimiter = False
        Me.tb_P_Zoom.Id = 80
        Me.tb_P_Zoom.Image = Nothing
        Me.tb_P_Zoom.Name = "tb_P_Zoom"
        Me.tb_P_Zoom.Text = "&Zoom"
        Me.tb_P_Zoom.UserData = Nothing
        '
        'tb_P_SelectFlowPath
        '
        Me.tb_P_SelectFlowPath.Caption = "Select Flo&w Path"
        Me.tb_P_SelectFlowPath.Delimiter = False
        Me.tb_P_SelectFlowPath.Id = 81
        Me.tb_P_SelectFlowPath.Image = Nothing
        Me.tb_P_SelectFlowPath.Name = "tb_P_SelectFlowPath"
        Me.tb_P_SelectFlowPath.Text = "Select Flo&w Path"
        Me.tb_P_SelectFlowPath.UserData = Nothing
        '
        'tb_P_Align
        '
        Me.tb_P_Align.Caption = "&Align"
        Me.tb_P_Align.Delimiter = False
        Me.tb_P_Align.Id = 82
        Me.tb_P_Align.Image = Nothing
        Me.tb_P_Align.Name = "tb_P_Align"
        Me.tb_P_Align.Text = "&Align"
        Me.tb_P_Align.UserData = Nothing
        '
        'ts_Customize
        '
        Me.ts_Customize.Caption = "Customize"
        Me.ts_Customize.Delimiter = False
        Me.ts_Customize.Id = 83
        Me.ts_Customize.Image = Nothing
        Me.ts_Customize.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.CustomizeToolStripMenuItem)})
        Me.ts_Customize.Name = "ts_Customize"
        Me.ts_Customize.Text = "Customize"
        Me.ts_Customize.UserData = Nothing
        '
        'CustomizeToolStripMenuItem
        '
        Me.CustomizeToolStripMenuItem.Caption = "Customize..."
        Me.CustomizeToolStripMenuItem.Delimiter = False
        Me.CustomizeToolStripMenuItem.Id = 2
        Me.CustomizeToolStripMenuItem.Image = Nothing
        Me.CustomizeToolStripMenuItem.Name = "CustomizeToolStripMenuItem"
        Me.CustomizeToolStripMenuItem.Text = "Customize..."
        Me.CustomizeToolStripMenuItem.UserData = Nothing
        '
        'TB_ZOOMWS
        '
        Me.TB_ZOOMWS.Caption = "100%"
        Me.TB_ZOOMWS.Delimiter = False
        Me.TB_ZOOMWS.Id = 84
        Me.TB_ZOOMWS.Image = Nothing
        Me.TB_ZOOMWS.Name = "TB_ZOOMWS"
        Me.TB_ZOOMWS.Text = "100%"
        Me.TB_ZOOMWS.UserData = Nothing
        '
        'ts_Primary
        '
        Me.ts_Primary.Caption = "&Workspace"
        Me.ts_Primary.Delimiter = False
        Me.ts_Primary.Id = 85
        Me.ts_Primary.Image = My.Resources.Resources.aft16_hammer
        Me.ts_Primary.ImageOptions.Image = My.Resources.Resources.aft16_hammer
        Me.ts_Primary.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ChangeWorkspaceP), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ChangeModelDataP), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ChangeOutputP), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ChangeGraphResultsP), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ChangeVisualReportP)})
        Me.ts_Primary.Name = "ts_Primary"
        Me.ts_Primary.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_Primary.Text = "&Workspace"
        Me.ts_Primary.UserData = Nothing
        '
        'tb_ChangeWorkspaceP
        '
        Me.tb_ChangeWorkspaceP.Caption = "&Workspace"
        Me.tb_ChangeWorkspaceP.Delimiter = False
        Me.tb_ChangeWorkspaceP.Id = 2
        Me.tb_ChangeWorkspaceP.Image = My.Resources.Resources.aft16_hammer
        Me.tb_ChangeWorkspaceP.ImageOptions.Image = My.Resources.Resources.aft16_hammer
        Me.tb_ChangeWorkspaceP.Name = "tb_ChangeWorkspaceP"
        Me.tb_ChangeWorkspaceP.Text = "&Workspace"
        Me.tb_ChangeWorkspaceP.UserData = Nothing
        '
        'tb_ChangeModelDataP
        '
        Me.tb_ChangeModelDataP.Caption = "&Model Data"
        Me.tb_ChangeModelDataP.Delimiter = False
        Me.tb_ChangeModelDataP.Id = 2
        Me.tb_ChangeModelDataP.Image = My.Resources.Resources.aft16_Notebook_Blue_Details
        Me.tb_ChangeModelDataP.ImageOptions.Image = My.Resources.Resources.aft16_Notebook_Blue_Details
        Me.tb_ChangeModelDataP.Name = "tb_ChangeModelDataP"
        Me.tb_ChangeModelDataP.Text = "&Model Data"
        Me.tb_ChangeModelDataP.UserData = Nothing
        '
        'tb_ChangeOutputP
        '
        Me.tb_ChangeOutputP.Caption = "&Output"
        Me.tb_ChangeOutputP.Delimiter = False
        Me.tb_ChangeOutputP.Id = 2
        Me.tb_ChangeOutputP.Image = My.Resources.Resources.aft16_Database_Edit
        Me.tb_ChangeOutputP.ImageOptions.Image = My.Resources.Resources.aft16_Database_Edit
        Me.tb_ChangeOutputP.Name = "tb_ChangeOutputP"
        Me.tb_ChangeOutputP.Text = "&Output"
        Me.tb_ChangeOutputP.UserData = Nothing
        '
        'tb_ChangeGraphResultsP
        '
        Me.tb_ChangeGraphResultsP.Caption = "&Graph Results"
        Me.tb_ChangeGraphResultsP.Delimiter = False
        Me.tb_ChangeGraphResultsP.Id = 2
        Me.tb_ChangeGraphResultsP.Image = My.Resources.Resources.aft16_Chart
        Me.tb_ChangeGraphResultsP.ImageOptions.Image = My.Resources.Resources.aft16_Chart
        Me.tb_ChangeGraphResultsP.Name = "tb_ChangeGraphResultsP"
        Me.tb_ChangeGraphResultsP.Text = "&Graph Results"
        Me.tb_ChangeGraphResultsP.UserData = Nothing
        '
        'tb_ChangeVisualReportP
        '
        Me.tb_ChangeVisualReportP.Caption = "&Visual Report"
        Me.tb_ChangeVisualReportP.Delimiter = False
        Me.tb_ChangeVisualReportP.Id = 2
        Me.tb_ChangeVisualReportP.Image = My.Resources.Resources.aft16_eye
        Me.tb_ChangeVisualReportP.ImageOptions.Image = My.Resources.Resources.aft16_eye
        Me.tb_ChangeVisualReportP.Name = "tb_ChangeVisualReportP"
        Me.tb_ChangeVisualReportP.Text = "&Visual Report"
        Me.tb_ChangeVisualReportP.UserData = Nothing
        '
        'tb_Options_OutputLanguage
        '
        Me.tb_Options_OutputLanguage.Caption = "&Output Language"
        Me.tb_Options_OutputLanguage.Delimiter = False
        Me.tb_Options_OutputLanguage.Id = 86
        Me.tb_Options_OutputLanguage.Image = Nothing
        Me.tb_Options_OutputLanguage.Name = "tb_Options_OutputLanguage"
        Me.tb_Options_OutputLanguage.Text = "&Output Language"
        Me.tb_Options_OutputLanguage.UserData = Nothing
        '
        'ts_Tools
        '
        Me.ts_Tools.Caption = "&Tools"
        Me.ts_Tools.Delimiter = False
        Me.ts_Tools.Id = 87
        Me.ts_Tools.Image = Nothing
        Me.ts_Tools.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_Calculator)})
        Me.ts_Tools.Name = "ts_Tools"
        Me.ts_Tools.Text = "&Tools"
        Me.ts_Tools.UserData = Nothing
        '
        'tb_View_Calculator
        '
        Me.tb_View_Calculator.Caption = "&Calculator..."
        Me.tb_View_Calculator.Delimiter = False
        Me.tb_View_Calculator.Id = 2
        Me.tb_View_Calculator.Image = My.Resources.Resources.aft16_Calculator
        Me.tb_View_Calculator.ImageOptions.Image = My.Resources.Resources.aft16_Calculator
        Me.tb_View_Calculator.Name = "tb_View_Calculator"
        Me.tb_View_Calculator.Text = "&Calculator..."
        Me.tb_View_Calculator.UserData = Nothing
        '
        'tb_Help_UserGuides
        '
        Me.tb_Help_UserGuides.Caption = "&User Guides (PDF Format)"
        Me.tb_Help_UserGuides.Delimiter = False
        Me.tb_Help_UserGuides.Id = 88
        Me.tb_Help_UserGuides.Image = Nothing
        Me.tb_Help_UserGuides.Name = "tb_Help_UserGuides"
        Me.tb_Help_UserGuides.Text = "&User Guides (PDF Format)"
        Me.tb_Help_UserGuides.UserData = Nothing
        '
        'tb_Help_QuickStartGuide
        '
        Me.tb_Help_QuickStartGuide.Caption = "Quick Start G&uide (PDF Format)"
        Me.tb_Help_QuickStartGuide.Delimiter = False
        Me.tb_Help_QuickStartGuide.Id = 89
        Me.tb_Help_QuickStartGuide.Image = Nothing
        Me.tb_Help_QuickStartGuide.Name = "tb_Help_QuickStartGuide"
        Me.tb_Help_QuickStartGuide.Text = "Quick Start G&uide (PDF Format)"
        Me.tb_Help_QuickStartGuide.UserData = Nothing
        '
        'tb_Help_ShowWalkThru
        '
        Me.tb_Help_ShowWalkThru.Caption = "Show E&xamples"
        Me.tb_Help_ShowWalkThru.Delimiter = False
        Me.tb_Help_ShowWalkThru.Id = 90
        Me.tb_Help_ShowWalkThru.Image = Nothing
        Me.tb_Help_ShowWalkThru.Name = "tb_Help_ShowWalkThru"
        Me.tb_Help_ShowWalkThru.Text = "Show E&xamples"
        Me.tb_Help_ShowWalkThru.UserData = Nothing
        '
        'tb_File_SmartPlant
        '
        Me.tb_File_SmartPlant.Caption = "Smart Plant"
        Me.tb_File_SmartPlant.Delimiter = False
        Me.tb_File_SmartPlant.Id = 91
        Me.tb_File_SmartPlant.Image = Nothing
        Me.tb_File_SmartPlant.Name = "tb_File_SmartPlant"
        Me.tb_File_SmartPlant.Text = "Smart Plant"
        Me.tb_File_SmartPlant.UserData = Nothing
        '
        'tb_Analysis_SectionPipes
        '
        Me.tb_Analysis_SectionPipes.Delimiter = False
        Me.tb_Analysis_SectionPipes.Id = 92
        Me.tb_Analysis_SectionPipes.Image = Nothing
        Me.tb_Analysis_SectionPipes.Name = "tb_Analysis_SectionPipes"
        Me.tb_Analysis_SectionPipes.Text = ""
        Me.tb_Analysis_SectionPipes.UserData = Nothing
        '
        'tb_Options
        '
        Me.tb_Options.Caption = "&Options"
        Me.tb_Options.Delimiter = False
        Me.tb_Options.Id = 93
        Me.tb_Options.Image = Nothing
        Me.tb_Options.Name = "tb_Options"
        Me.tb_Options.Text = "&Options"
        Me.tb_Options.UserData = Nothing
        '
        'tb_Window
        '
        Me.tb_Window.Caption = "&Window"
        Me.tb_Window.Delimiter = False
        Me.tb_Window.Id = 94
        Me.tb_Window.Image = Nothing
        Me.tb_Window.Name = "tb_Window"
        Me.tb_Window.Text = "&Window"
        Me.tb_Window.UserData = Nothing
        '
        'tb_Arrange
        '
        Me.tb_Arrange.Caption = "A&rrange"
        Me.tb_Arrange.Delimiter = False
        Me.tb_Arrange.Id = 95
        Me.tb_Arrange.Image = Nothing
        Me.tb_Arrange.Name = "tb_Arrange"
        Me.tb_Arrange.Text = "A&rrange"
        Me.tb_Arrange.UserData = Nothing
        '
        'tb_Help
        '
        Me.tb_Help.Caption = "&Help"
        Me.tb_Help.Delimiter = False
        Me.tb_Help.Id = 96
        Me.tb_Help.Image = Nothing
        Me.tb_Help.Name = "tb_Help"
        Me.tb_Help.Text = "&Help"
        Me.tb_Help.UserData = Nothing
        '
        'tb_Database
        '
        Me.tb_Database.Caption = "&Database"
        Me.tb_Database.Delimiter = False
        Me.tb_Database.Id = 97
        Me.tb_Database.Image = Nothing
        Me.tb_Database.Name = "tb_Database"
        Me.tb_Database.Text = "&Database"
        Me.tb_Database.UserData = Nothing
        '
        'tb_Developer
        '
        Me.tb_Developer.Caption = "Developer"
        Me.tb_Developer.Delimiter = False
        Me.tb_Developer.Id = 98
        Me.tb_Developer.Image = Nothing
        Me.tb_Developer.Name = "tb_Developer"
        Me.tb_Developer.Text = "Developer"
        Me.tb_Developer.UserData = Nothing
        '
        'tb_Optimization
        '
        Me.tb_Optimization.Caption = "O&ptimization"
        Me.tb_Optimization.Delimiter = False
        Me.tb_Optimization.Id = 99
        Me.tb_Optimization.Image = Nothing
        Me.tb_Optimization.Name = "tb_Optimization"
        Me.tb_Optimization.Text = "O&ptimization"
        Me.tb_Optimization.UserData = Nothing
        '
        'tb_File
        '
        Me.tb_File.Caption = "&File"
        Me.tb_File.Delimiter = False
        Me.tb_File.Id = 100
        Me.tb_File.Image = Nothing
        Me.tb_File.Name = "tb_File"
        Me.tb_File.Text = "&File"
        Me.tb_File.UserData = Nothing
        '
        'tb_Analysis
        '
        Me.tb_Analysis.Caption = "&Analysis"
        Me.tb_Analysis.Delimiter = False
        Me.tb_Analysis.Id = 101
        Me.tb_Analysis.Image = Nothing
        Me.tb_Analysis.Name = "tb_Analysis"
        Me.tb_Analysis.Text = "&Analysis"
        Me.tb_Analysis.UserData = Nothing
        '
        'tb_Edit
        '
        Me.tb_Edit.Caption = "&Edit"
        Me.tb_Edit.Delimiter = False
        Me.tb_Edit.Id = 102
        Me.tb_Edit.Image = Nothing
        Me.tb_Edit.Name = "tb_Edit"
        Me.tb_Edit.Text = "&Edit"
        Me.tb_Edit.UserData = Nothing
        '
        'tb_View
        '
        Me.tb_View.Caption = "&View"
        Me.tb_View.Delimiter = False
        Me.tb_View.Id = 103
        Me.tb_View.Image = Nothing
        Me.tb_View.Name = "tb_View"
        Me.tb_View.Text = "&View"
        Me.tb_View.UserData = Nothing
        '
        'ts_GraphList
        '
        Me.ts_GraphList.Delimiter = False
        Me.ts_GraphList.Id = 104
        Me.ts_GraphList.Image = Nothing
        Me.ts_GraphList.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_MultiScenario), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Load, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LoadInNewTab), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FolderLoadMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GroupSaveLayout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GroupLoadLayout), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FolderCloseItems, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphDeleteItems), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_PrintAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphMoveUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphMoveDown), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Rename), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphSetCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_AddNewGroup, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_delete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_MovetoGroup, True)})
        Me.ts_GraphList.Name = "ts_GraphList"
        Me.ts_GraphList.Text = ""
        Me.ts_GraphList.UserData = Nothing
        '
        'tb_gr_MultiScenario
        '
        Me.tb_gr_MultiScenario.Caption = "Load Multi-Scenario Graph"
        Me.tb_gr_MultiScenario.Delimiter = False
        Me.tb_gr_MultiScenario.Id = 231
        Me.tb_gr_MultiScenario.Image = Nothing
        Me.tb_gr_MultiScenario.Name = "tb_gr_MultiScenario"
        Me.tb_gr_MultiScenario.Text = "Load Multi-Scenario Graph"
        Me.tb_gr_MultiScenario.UserData = Nothing
        '
        'tb_gr_FolderLoadMenu
        '
        Me.tb_gr_FolderLoadMenu.Caption = "Load Folder Items"
        Me.tb_gr_FolderLoadMenu.Delimiter = False
        Me.tb_gr_FolderLoadMenu.Id = 5
        Me.tb_gr_FolderLoadMenu.Image = My.Resources.Resources.aft16_GraphCascade
        Me.tb_gr_FolderLoadMenu.ImageOptions.Image = My.Resources.Resources.aft16_GraphCascade
        Me.tb_gr_FolderLoadMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_LoadSetsInNewTabs), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LoadSetsSame), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LoadAllInSameGraph)})
        Me.tb_gr_FolderLoadMenu.Name = "tb_gr_FolderLoadMenu"
        Me.tb_gr_FolderLoadMenu.Text = "Load Folder Items"
        Me.tb_gr_FolderLoadMenu.UserData = Nothing
        '
        'tb_Gr_LoadSetsInNewTabs
        '
        Me.tb_Gr_LoadSetsInNewTabs.Caption = "Separate Tabs"
        Me.tb_Gr_LoadSetsInNewTabs.Delimiter = False
        Me.tb_Gr_LoadSetsInNewTabs.Id = 216
        Me.tb_Gr_LoadSetsInNewTabs.Image = My.Resources.Resources.aft16_GraphCascade
        Me.tb_Gr_LoadSetsInNewTabs.ImageOptions.Image = My.Resources.Resources.aft16_GraphCascade
        Me.tb_Gr_LoadSetsInNewTabs.Name = "tb_Gr_LoadSetsInNewTabs"
        Me.tb_Gr_LoadSetsInNewTabs.Text = "Separate Tabs"
        Me.tb_Gr_LoadSetsInNewTabs.UserData = Nothing
        '
        'tb_gr_LoadSetsSame
        '
        Me.tb_gr_LoadSetsSame.Caption = "Same Tab"
        Me.tb_gr_LoadSetsSame.Delimiter = False
        Me.tb_gr_LoadSetsSame.Id = 199
        Me.tb_gr_LoadSetsSame.Image = My.Resources.Resources.aft16_graphfolder
        Me.tb_gr_LoadSetsSame.ImageOptions.Image = My.Resources.Resources.aft16_graphfolder
        Me.tb_gr_LoadSetsSame.Name = "tb_gr_LoadSetsSame"
        Me.tb_gr_LoadSetsSame.Text = "Same Tab"
        Me.tb_gr_LoadSetsSame.UserData = Nothing
        '
        'tb_gr_LoadAllInSameGraph
        '
        Me.tb_gr_LoadAllInSameGraph.Caption = "Stack Common X-Axis in Same Tab"
        Me.tb_gr_LoadAllInSameGraph.Delimiter = False
        Me.tb_gr_LoadAllInSameGraph.Id = 200
        Me.tb_gr_LoadAllInSameGraph.Image = Nothing
        Me.tb_gr_LoadAllInSameGraph.Name = "tb_gr_LoadAllInSameGraph"
        Me.tb_gr_LoadAllInSameGraph.Text = "Stack Common X-Axis in Same Tab"
        Me.tb_gr_LoadAllInSameGraph.UserData = Nothing
        '
        'tb_gr_GroupSaveLayout
        '
        Me.tb_gr_GroupSaveLayout.Caption = "Keep Folder Display Layout"
        Me.tb_gr_GroupSaveLayout.Delimiter = False
        Me.tb_gr_GroupSaveLayout.Id = 201
        Me.tb_gr_GroupSaveLayout.Image = My.Resources.Resources.aft16_GraphLayoutKeep
        Me.tb_gr_GroupSaveLayout.ImageOptions.Image = My.Resources.Resources.aft16_GraphLayoutKeep
        Me.tb_gr_GroupSaveLayout.Name = "tb_gr_GroupSaveLayout"
        Me.tb_gr_GroupSaveLayout.Text = "Keep Folder Display Layout"
        Me.tb_gr_GroupSaveLayout.UserData = Nothing
        '
        'tb_gr_GroupLoadLayout
        '
        Me.tb_gr_GroupLoadLayout.Caption = "Reset Folder Display Layout"
        Me.tb_gr_GroupLoadLayout.Delimiter = False
        Me.tb_gr_GroupLoadLayout.Id = 204
        Me.tb_gr_GroupLoadLayout.Image = My.Resources.Resources.aft16_graphlayoutreset
        Me.tb_gr_GroupLoadLayout.ImageOptions.Image = My.Resources.Resources.aft16_graphlayoutreset
        Me.tb_gr_GroupLoadLayout.Name = "tb_gr_GroupLoadLayout"
        Me.tb_gr_GroupLoadLayout.Text = "Reset Folder Display Layout"
        Me.tb_gr_GroupLoadLayout.UserData = Nothing
        '
        'tb_gr_FolderCloseItems
        '
        Me.tb_gr_FolderCloseItems.Caption = "Close Open Folder Items"
        Me.tb_gr_FolderCloseItems.Delimiter = False
        Me.tb_gr_FolderCloseItems.Id = 220
        Me.tb_gr_FolderCloseItems.Image = My.Resources.Resources.aft16_GraphCloseItems
        Me.tb_gr_FolderCloseItems.ImageOptions.Image = My.Resources.Resources.aft16_GraphCloseItems
        Me.tb_gr_FolderCloseItems.Name = "tb_gr_FolderCloseItems"
        Me.tb_gr_FolderCloseItems.Text = "Close Open Folder Items"
        Me.tb_gr_FolderCloseItems.UserData = Nothing
        '
        'tb_gr_GraphDeleteItems
        '
        Me.tb_gr_GraphDeleteItems.Caption = "Delete Folder Items"
        Me.tb_gr_GraphDeleteItems.Delimiter = False
        Me.tb_gr_GraphDeleteItems.Id = 217
        Me.tb_gr_GraphDeleteItems.Image = My.Resources.Resources.aft16_GraphDeleteItems
        Me.tb_gr_GraphDeleteItems.ImageOptions.Image = My.Resources.Resources.aft16_GraphDeleteItems
        Me.tb_gr_GraphDeleteItems.Name = "tb_gr_GraphDeleteItems"
        Me.tb_gr_GraphDeleteItems.Text = "Delete Folder Items"
        Me.tb_gr_GraphDeleteItems.UserData = Nothing
        '
        'mnuCustomizeLink
        '
        Me.mnuCustomizeLink.Caption = "Customize"
        Me.mnuCustomizeLink.Delimiter = False
        Me.mnuCustomizeLink.Id = 105
        Me.mnuCustomizeLink.Image = Nothing
        Me.mnuCustomizeLink.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuToolbarsOnTabs)})
        Me.mnuCustomizeLink.Name = "mnuCustomizeLink"
        Me.mnuCustomizeLink.Text = "Customize"
        Me.mnuCustomizeLink.UserData = Nothing
        '
        'mnuToolbarsOnTabs
        '
        Me.mnuToolbarsOnTabs.Caption = "Toolbars on Tabs"
        Me.mnuToolbarsOnTabs.Delimiter = False
        Me.mnuToolbarsOnTabs.Id = 178
        Me.mnuToolbarsOnTabs.Image = Nothing
        Me.mnuToolbarsOnTabs.Name = "mnuToolbarsOnTabs"
        Me.mnuToolbarsOnTabs.Text = "Toolbars on Tabs"
        Me.mnuToolbarsOnTabs.UserData = Nothing
        '
        'tb_
        '
        Me.tb_.Caption = "New Command"
        Me.tb_.Delimiter = False
        Me.tb_.Id = 106
        Me.tb_.Image = Nothing
        Me.tb_.Name = "tb_"
        Me.tb_.Text = "New Command"
        Me.tb_.UserData = Nothing
        '
        'cmIcon
        '
        Me.cmIcon.Delimiter = False
        Me.cmIcon.Id = 107
        Me.cmIcon.Image = Nothing
        Me.cmIcon.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.IconDefault), New DevExpress.XtraBars.LinkPersistInfo(Me.IconSpecial)})
        Me.cmIcon.Name = "cmIcon"
        Me.cmIcon.Text = ""
        Me.cmIcon.UserData = Nothing
        '
        'IconDefault
        '
        Me.IconDefault.Caption = "Default Icon"
        Me.IconDefault.Delimiter = False
        Me.IconDefault.Id = 256
        Me.IconDefault.Image = Nothing
        Me.IconDefault.Name = "IconDefault"
        Me.IconDefault.Text = "Default Icon"
        Me.IconDefault.UserData = Nothing
        '
        'IconSpecial
        '
        Me.IconSpecial.Caption = "Special Condition Icon"
        Me.IconSpecial.Delimiter = False
        Me.IconSpecial.Id = 255
        Me.IconSpecial.Image = Nothing
        Me.IconSpecial.Name = "IconSpecial"
        Me.IconSpecial.Text = "Special Condition Icon"
        Me.IconSpecial.UserData = Nothing
        '
        'tb_Analysis_AnalysisType
        '
        Me.tb_Analysis_AnalysisType.Caption = "Time Simul&ation"
        Me.tb_Analysis_AnalysisType.Delimiter = False
        Me.tb_Analysis_AnalysisType.Id = 108
        Me.tb_Analysis_AnalysisType.Image = Nothing
        Me.tb_Analysis_AnalysisType.Name = "tb_Analysis_AnalysisType"
        Me.tb_Analysis_AnalysisType.Text = "Time Simul&ation"
        Me.tb_Analysis_AnalysisType.UserData = Nothing
        '
        'tb_Analysis_GoalSeekControl
        '
        Me.tb_Analysis_GoalSeekControl.Caption = "&Goal Seek && Control"
        Me.tb_Analysis_GoalSeekControl.Delimiter = False
        Me.tb_Analysis_GoalSeekControl.Id = 109
        Me.tb_Analysis_GoalSeekControl.Image = Nothing
        Me.tb_Analysis_GoalSeekControl.Name = "tb_Analysis_GoalSeekControl"
        Me.tb_Analysis_GoalSeekControl.Text = "&Goal Seek && Control"
        Me.tb_Analysis_GoalSeekControl.UserData = Nothing
        '
        'tb_Analysis_Slurry
        '
        Me.tb_Analysis_Slurry.Caption = "Slurry Modeling"
        Me.tb_Analysis_Slurry.Delimiter = False
        Me.tb_Analysis_Slurry.Id = 110
        Me.tb_Analysis_Slurry.Image = Nothing
        Me.tb_Analysis_Slurry.Name = "tb_Analysis_Slurry"
        Me.tb_Analysis_Slurry.Text = "Slurry Modeling"
        Me.tb_Analysis_Slurry.UserData = Nothing
        '
        'tb_GE_GlobalJunctionEditGEM
        '
        Me.tb_GE_GlobalJunctionEditGEM.Caption = "Global &Junction Edit"
        Me.tb_GE_GlobalJunctionEditGEM.Delimiter = False
        Me.tb_GE_GlobalJunctionEditGEM.Id = 111
        Me.tb_GE_GlobalJunctionEditGEM.Image = Nothing
        Me.tb_GE_GlobalJunctionEditGEM.Name = "tb_GE_GlobalJunctionEditGEM"
    End Sub

End Class
