Partial Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ' Designer code for the controls this form declares: each is created, put in its
    ' container and placed in a plain top-to-bottom layout.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GRD_ExportObjs = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.XLS_SampleWorkbook = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.FRM_SpreadSheetControl = New System.Windows.Forms.Panel()
        Me.FRM_AboveSplitter = New System.Windows.Forms.Panel()
        Me.MNU_Reset = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Reset = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMB_Sheet = New System.Windows.Forms.ComboBox()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.FRM_BottomButtons = New System.Windows.Forms.Panel()
        Me.LBL_ClearSheetData = New System.Windows.Forms.Label()
        Me.CHK_ClearSheetData = New System.Windows.Forms.CheckBox()
        Me.PopUpPanel_UC1 = New PopUpPanel_UC()
        Me.BTN_Duplicate = New System.Windows.Forms.Button()
        Me.BTN_DeleteAll = New System.Windows.Forms.Button()
        Me.BTN_Delete = New System.Windows.Forms.Button()
        Me.BTN_New = New System.Windows.Forms.Button()
        Me.BTN_WorkBookPath = New System.Windows.Forms.Button()
        Me.BTN_SelectGridVariable_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectGridVariable_None = New System.Windows.Forms.Button()
        Me.BTN_SelectGridVariable_All = New System.Windows.Forms.Button()
        Me.BTN_MoveVariable_Down = New System.Windows.Forms.Button()
        Me.BTN_MoveVariable_Up = New System.Windows.Forms.Button()
        Me.OPT_DisplayVariables_All = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayVariables_Selected = New System.Windows.Forms.RadioButton()
        Me.BTN_SameAsParent = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_ExportNow = New System.Windows.Forms.Button()
        Me.BTN_Advanced = New System.Windows.Forms.Button()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.CMB_ComponentEditor = New System.Windows.Forms.ComboBox()
        Me.FRM_TopButtons = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.LBL_WorkbookPath = New System.Windows.Forms.Label()
        Me.FRM_ExcelExportLocation = New System.Windows.Forms.GroupBox()
        Me.OPT_NewWorkbook = New System.Windows.Forms.RadioButton()
        Me.FRM_AllNoneInvert = New System.Windows.Forms.Panel()
        Me.OPT_PreviouslySaved = New System.Windows.Forms.RadioButton()
        Me.OPT_CurrentlyOpen = New System.Windows.Forms.RadioButton()
        Me.CMB_ExistingInstance = New RENVEVIAComboBox()
        Me.CHK_AutoExportAfterRun = New System.Windows.Forms.CheckBox()
        Me.LBL_StarInfo = New System.Windows.Forms.Label()
        CType(Me.GRD_ExportObjs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GRD_ExportObjs
        '
        Me.GRD_ExportObjs.Location = New System.Drawing.Point(8, 8)
        Me.GRD_ExportObjs.Name = "GRD_ExportObjs"
        Me.GRD_ExportObjs.Size = New System.Drawing.Size(420, 160)
        '
        'XLS_SampleWorkbook
        '
        Me.XLS_SampleWorkbook.Location = New System.Drawing.Point(8, 172)
        Me.XLS_SampleWorkbook.Name = "XLS_SampleWorkbook"
        Me.XLS_SampleWorkbook.Size = New System.Drawing.Size(420, 260)
        '
        'FRM_SpreadSheetControl
        '
        Me.FRM_SpreadSheetControl.Location = New System.Drawing.Point(8, 436)
        Me.FRM_SpreadSheetControl.Name = "FRM_SpreadSheetControl"
        Me.FRM_SpreadSheetControl.Size = New System.Drawing.Size(120, 40)
        '
        'FRM_AboveSplitter
        '
        Me.FRM_AboveSplitter.Location = New System.Drawing.Point(8, 480)
        Me.FRM_AboveSplitter.Name = "FRM_AboveSplitter"
        Me.FRM_AboveSplitter.Size = New System.Drawing.Size(120, 40)
        '
        'MNU_Reset
        '
        Me.MNU_Reset.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Reset})
        Me.MNU_Reset.Name = "MNU_Reset"
        '
        'TSM_Reset
        '
        Me.TSM_Reset.Name = "TSM_Reset"
        Me.TSM_Reset.Text = "Reset"
        '
        'CMB_Sheet
        '
        Me.CMB_Sheet.Location = New System.Drawing.Point(440, 8)
        Me.CMB_Sheet.Name = "CMB_Sheet"
        Me.CMB_Sheet.Size = New System.Drawing.Size(150, 21)
        '
        'BTN_Help
        '
        Me.BTN_Help.Location = New System.Drawing.Point(440, 33)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Help.Text = " &Help"
        '
        'FRM_BottomButtons
        '
        Me.FRM_BottomButtons.Location = New System.Drawing.Point(440, 62)
        Me.FRM_BottomButtons.Name = "FRM_BottomButtons"
        Me.FRM_BottomButtons.Size = New System.Drawing.Size(120, 40)
        '
        'LBL_ClearSheetData
        '
        Me.LBL_ClearSheetData.Location = New System.Drawing.Point(440, 106)
        Me.LBL_ClearSheetData.Name = "LBL_ClearSheetData"
        Me.LBL_ClearSheetData.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ClearSheetData.Text = "Clear Sheet Data"
        '
        'CHK_ClearSheetData
        '
        Me.CHK_ClearSheetData.Location = New System.Drawing.Point(440, 127)
        Me.CHK_ClearSheetData.Name = "CHK_ClearSheetData"
        Me.CHK_ClearSheetData.Size = New System.Drawing.Size(170, 18)
        Me.CHK_ClearSheetData.Text = "Clear Sheet Data"
        '
        'PopUpPanel_UC1
        '
        Me.PopUpPanel_UC1.Location = New System.Drawing.Point(440, 149)
        Me.PopUpPanel_UC1.Name = "PopUpPanel_UC1"
        '
        'BTN_Duplicate
        '
        Me.BTN_Duplicate.Location = New System.Drawing.Point(440, 176)
        Me.BTN_Duplicate.Name = "BTN_Duplicate"
        Me.BTN_Duplicate.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Duplicate.Text = "Duplicate"
        '
        'BTN_DeleteAll
        '
        Me.BTN_DeleteAll.Location = New System.Drawing.Point(440, 205)
        Me.BTN_DeleteAll.Name = "BTN_DeleteAll"
        Me.BTN_DeleteAll.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DeleteAll.Text = "Delete All"
        '
        'BTN_Delete
        '
        Me.BTN_Delete.Location = New System.Drawing.Point(440, 234)
        Me.BTN_Delete.Name = "BTN_Delete"
        Me.BTN_Delete.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Delete.Text = "Delete"
        '
        'BTN_New
        '
        Me.BTN_New.Location = New System.Drawing.Point(440, 263)
        Me.BTN_New.Name = "BTN_New"
        Me.BTN_New.Size = New System.Drawing.Size(85, 25)
        Me.BTN_New.Text = "New"
        '
        'BTN_WorkBookPath
        '
        Me.BTN_WorkBookPath.Location = New System.Drawing.Point(440, 292)
        Me.BTN_WorkBookPath.Name = "BTN_WorkBookPath"
        Me.BTN_WorkBookPath.Size = New System.Drawing.Size(85, 25)
        Me.BTN_WorkBookPath.Text = "Work Book Path"
        '
        'BTN_SelectGridVariable_Invert
        '
        Me.BTN_SelectGridVariable_Invert.Location = New System.Drawing.Point(440, 321)
        Me.BTN_SelectGridVariable_Invert.Name = "BTN_SelectGridVariable_Invert"
        Me.BTN_SelectGridVariable_Invert.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SelectGridVariable_Invert.Text = "Invert"
        '
        'BTN_SelectGridVariable_None
        '
        Me.BTN_SelectGridVariable_None.Location = New System.Drawing.Point(440, 350)
        Me.BTN_SelectGridVariable_None.Name = "BTN_SelectGridVariable_None"
        Me.BTN_SelectGridVariable_None.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SelectGridVariable_None.Text = "&None"
        '
        'BTN_SelectGridVariable_All
        '
        Me.BTN_SelectGridVariable_All.Location = New System.Drawing.Point(440, 379)
        Me.BTN_SelectGridVariable_All.Name = "BTN_SelectGridVariable_All"
        Me.BTN_SelectGridVariable_All.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SelectGridVariable_All.Text = "&All"
        '
        'BTN_MoveVariable_Down
        '
        Me.BTN_MoveVariable_Down.Location = New System.Drawing.Point(440, 408)
        Me.BTN_MoveVariable_Down.Name = "BTN_MoveVariable_Down"
        Me.BTN_MoveVariable_Down.Size = New System.Drawing.Size(85, 25)
        Me.BTN_MoveVariable_Down.Text = "Move Variable Down"
        '
        'BTN_MoveVariable_Up
        '
        Me.BTN_MoveVariable_Up.Location = New System.Drawing.Point(440, 437)
        Me.BTN_MoveVariable_Up.Name = "BTN_MoveVariable_Up"
        Me.BTN_MoveVariable_Up.Size = New System.Drawing.Size(85, 25)
        Me.BTN_MoveVariable_Up.Text = "Move Variable Up"
        '
        'OPT_DisplayVariables_All
        '
        Me.OPT_DisplayVariables_All.Location = New System.Drawing.Point(440, 466)
        Me.OPT_DisplayVariables_All.Name = "OPT_DisplayVariables_All"
        Me.OPT_DisplayVariables_All.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DisplayVariables_All.Text = "Display Variables All"
        Me.OPT_DisplayVariables_All.Tag = "0"
        '
        'OPT_DisplayVariables_Selected
        '
        Me.OPT_DisplayVariables_Selected.Location = New System.Drawing.Point(440, 488)
        Me.OPT_DisplayVariables_Selected.Name = "OPT_DisplayVariables_Selected"
        Me.OPT_DisplayVariables_Selected.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DisplayVariables_Selected.Text = "Display Variables Selected"
        Me.OPT_DisplayVariables_Selected.Tag = "1"
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(622, 8)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SameAsParent.Text = "          Same As Parent "
        '
        'BTN_OK
        '
        Me.BTN_OK.Location = New System.Drawing.Point(622, 37)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(85, 25)
        Me.BTN_OK.Text = "OK"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Location = New System.Drawing.Point(622, 66)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Cancel.Text = "Close"
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'BTN_ExportNow
        '
        Me.BTN_ExportNow.Location = New System.Drawing.Point(622, 95)
        Me.BTN_ExportNow.Name = "BTN_ExportNow"
        Me.BTN_ExportNow.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ExportNow.Text = "Export Now"
        '
        'BTN_Advanced
        '
        Me.BTN_Advanced.Location = New System.Drawing.Point(622, 124)
        Me.BTN_Advanced.Name = "BTN_Advanced"
        Me.BTN_Advanced.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Advanced.Text = "Advanced"
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(622, 153)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        '
        'CMB_ComponentEditor
        '
        Me.CMB_ComponentEditor.Location = New System.Drawing.Point(622, 174)
        Me.CMB_ComponentEditor.Name = "CMB_ComponentEditor"
        Me.CMB_ComponentEditor.Size = New System.Drawing.Size(150, 21)
        '
        'FRM_TopButtons
        '
        Me.FRM_TopButtons.Location = New System.Drawing.Point(622, 199)
        Me.FRM_TopButtons.Name = "FRM_TopButtons"
        Me.FRM_TopButtons.Size = New System.Drawing.Size(120, 40)
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(622, 243)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 100)
        '
        'LBL_WorkbookPath
        '
        Me.LBL_WorkbookPath.Location = New System.Drawing.Point(622, 347)
        Me.LBL_WorkbookPath.Name = "LBL_WorkbookPath"
        Me.LBL_WorkbookPath.Size = New System.Drawing.Size(150, 17)
        Me.LBL_WorkbookPath.Text = "Workbook Path"
        '
        'FRM_ExcelExportLocation
        '
        Me.FRM_ExcelExportLocation.Location = New System.Drawing.Point(622, 368)
        Me.FRM_ExcelExportLocation.Name = "FRM_ExcelExportLocation"
        Me.FRM_ExcelExportLocation.Size = New System.Drawing.Size(120, 40)
        Me.FRM_ExcelExportLocation.Text = "Excel Export Location"
        '
        'OPT_NewWorkbook
        '
        Me.OPT_NewWorkbook.Location = New System.Drawing.Point(622, 412)
        Me.OPT_NewWorkbook.Name = "OPT_NewWorkbook"
        Me.OPT_NewWorkbook.Size = New System.Drawing.Size(170, 18)
        Me.OPT_NewWorkbook.Text = "New Workbook"
        '
        'FRM_AllNoneInvert
        '
        Me.FRM_AllNoneInvert.Location = New System.Drawing.Point(622, 434)
        Me.FRM_AllNoneInvert.Name = "FRM_AllNoneInvert"
        Me.FRM_AllNoneInvert.Size = New System.Drawing.Size(120, 40)
        '
        'OPT_PreviouslySaved
        '
        Me.OPT_PreviouslySaved.Location = New System.Drawing.Point(622, 478)
        Me.OPT_PreviouslySaved.Name = "OPT_PreviouslySaved"
        Me.OPT_PreviouslySaved.Size = New System.Drawing.Size(170, 18)
        Me.OPT_PreviouslySaved.Text = "Previously Saved"
        '
        'OPT_CurrentlyOpen
        '
        Me.OPT_CurrentlyOpen.Location = New System.Drawing.Point(622, 500)
        Me.OPT_CurrentlyOpen.Name = "OPT_CurrentlyOpen"
        Me.OPT_CurrentlyOpen.Size = New System.Drawing.Size(170, 18)
        Me.OPT_CurrentlyOpen.Text = "Currently Open"
        '
        'CMB_ExistingInstance
        '
        Me.CMB_ExistingInstance.Location = New System.Drawing.Point(804, 8)
        Me.CMB_ExistingInstance.Name = "CMB_ExistingInstance"
        Me.CMB_ExistingInstance.Size = New System.Drawing.Size(150, 21)
        '
        'CHK_AutoExportAfterRun
        '
        Me.CHK_AutoExportAfterRun.Location = New System.Drawing.Point(804, 33)
        Me.CHK_AutoExportAfterRun.Name = "CHK_AutoExportAfterRun"
        Me.CHK_AutoExportAfterRun.Size = New System.Drawing.Size(170, 18)
        Me.CHK_AutoExportAfterRun.Text = "Auto Export After Run"
        '
        'LBL_StarInfo
        '
        Me.LBL_StarInfo.Location = New System.Drawing.Point(804, 55)
        Me.LBL_StarInfo.Name = "LBL_StarInfo"
        Me.LBL_StarInfo.Size = New System.Drawing.Size(150, 17)
        Me.LBL_StarInfo.Text = "Star Info"
        '
        'ExcelExportManager_Form
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(982, 530)
        Me.Controls.Add(Me.GRD_ExportObjs)
        Me.Controls.Add(Me.XLS_SampleWorkbook)
        Me.Controls.Add(Me.FRM_SpreadSheetControl)
        Me.Controls.Add(Me.FRM_AboveSplitter)
        Me.Controls.Add(Me.CMB_Sheet)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.FRM_BottomButtons)
        Me.Controls.Add(Me.LBL_ClearSheetData)
        Me.Controls.Add(Me.CHK_ClearSheetData)
        Me.Controls.Add(Me.PopUpPanel_UC1)
        Me.Controls.Add(Me.BTN_Duplicate)
        Me.Controls.Add(Me.BTN_DeleteAll)
        Me.Controls.Add(Me.BTN_Delete)
        Me.Controls.Add(Me.BTN_New)
        Me.Controls.Add(Me.BTN_WorkBookPath)
        Me.Controls.Add(Me.BTN_SelectGridVariable_Invert)
        Me.Controls.Add(Me.BTN_SelectGridVariable_None)
        Me.Controls.Add(Me.BTN_SelectGridVariable_All)
        Me.Controls.Add(Me.BTN_MoveVariable_Down)
        Me.Controls.Add(Me.BTN_MoveVariable_Up)
        Me.Controls.Add(Me.OPT_DisplayVariables_All)
        Me.Controls.Add(Me.OPT_DisplayVariables_Selected)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_ExportNow)
        Me.Controls.Add(Me.BTN_Advanced)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.CMB_ComponentEditor)
        Me.Controls.Add(Me.FRM_TopButtons)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.LBL_WorkbookPath)
        Me.Controls.Add(Me.FRM_ExcelExportLocation)
        Me.Controls.Add(Me.OPT_NewWorkbook)
        Me.Controls.Add(Me.FRM_AllNoneInvert)
        Me.Controls.Add(Me.OPT_PreviouslySaved)
        Me.Controls.Add(Me.OPT_CurrentlyOpen)
        Me.Controls.Add(Me.CMB_ExistingInstance)
        Me.Controls.Add(Me.CHK_AutoExportAfterRun)
        Me.Controls.Add(Me.LBL_StarInfo)
        Me.Name = "ExcelExportManager_Form"
        CType(Me.GRD_ExportObjs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
