Option Strict Off
Option Explicit On

Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Commands

Imports System.Collections.Generic
Imports System.Drawing

Partial Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_Duplicate As Button
    Public WithEvents BTN_DeleteAll As Button
    Public WithEvents BTN_Delete As Button
    Public WithEvents BTN_New As Button
    Public WithEvents BTN_WorkBookPath As Button
    Public WithEvents BTN_SelectGridVariable_Invert As Button
    Public WithEvents BTN_SelectGridVariable_None As Button
    Public WithEvents BTN_SelectGridVariable_All As Button
    Public WithEvents BTN_MoveVariable_Down As Button
    Public WithEvents BTN_MoveVariable_Up As Button
    Public WithEvents OPT_DisplayVariables_All As RadioButton
    Public WithEvents OPT_DisplayVariables_Selected As RadioButton
    Public WithEvents BTN_SameAsParent As Button
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_ExportNow As Button
    Public WithEvents BTN_Advanced As Button
    Public WithEvents LBL_ReadOnly As Label

#Region "Varaiables"
#End Region

#Region "Initial"
    'This is called once the form is loaded.
    Friend Sub SetInitialInfo()

        LoadFlag = True

        XLS_SampleWorkbook.Document.Worksheets(0).ActiveView.Zoom = 50
        XLS_SampleWorkbook.Document.Worksheets(0).DefaultColumnWidthInPixels = 30
        XLS_SampleWorkbook.Document.Worksheets(0).DefaultRowHeight = 60
        ' The sample sheet is only a preview, so it cannot be edited and its popup menu is hidden.
        XLS_SampleWorkbook.ReadOnly = True

        XLS_SampleWorkbook.Options.Behavior.ShowPopupMenu = DevExpress.XtraSpreadsheet.DocumentCapability.Hidden

        'This saves the previous stored state in case the users cancels
        PreviousExcelExportMgr = New ExcelExportManager(ExcelExportMgr)

        Dim FilePathName As String = ExcelExportMgr.WorkBookPathName
        'Set the WorkBook path to the current project name.
        If (FilePathName = vbNullString) OrElse (FilePathName = "") OrElse (FilePathName = "None") Then

            If (ProjectName Is Nothing) = False Then
                If ProjectName = "Untitled" Then
                    ExcelExportMgr.WorkBookPathName = "Untitled.xlsx"
                Else
                    ' ProjectName must have at least four characters, since the last four (the
                    ' extension) are cut off; for example "Plant.abc" becomes "Plant.xlsx".
                    ExcelExportMgr.WorkBookPathName = ProjectName.Substring(0, ProjectName.Length - 4) & ".xlsx"
                End If
            Else
                ' With no project name the workbook is named from the app name with spaces
                ' removed, plus "ExcelExport.xlsx".
                ExcelExportMgr.WorkBookPathName = AFTAppName.Replace(" ", "") & "ExcelExport.xlsx"
            End If

        End If

        'Get rid of deleted tags.
        ComponentData.JctTagRegister.CleanUpDeletedTags(False)
        ComponentData.PipeTagRegister.CleanUpDeletedTags(False)

        'Load all the components into the grid.
        'load  the export types
        ExcelExportManager.BuildExportTypeDisplaySortedList()
        'Load  the source types
        BuildSourceTypeDisplaySortedList(ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)

        ' using the sorted list of source types, set it to the first option.
        ' on the form, we will get all of the objects currently loaded that match
        ' that source type as well as those that can be created from the current
        ' registries.
        BuildObjLists()
        BuildParameterLists()

        SetupGridComponent()

        ' This runs after the default name is filled in, so LocalWorkbookPathName is never left
        ' empty here.
        LocalWorkbookPathName = ExcelExportMgr.WorkBookPathName
        ' The clear-sheet box is unchecked for every target but enabled only for a saved or open
        ' workbook.
        Select Case ExcelExportMgr.FileLocationType
            Case ExcelExportMgr.FileLocationEnum.xlNewWorkbook
                OPT_NewWorkbook.Checked = True
                CHK_ClearSheetData.Enabled = False
                CHK_ClearSheetData.Checked = False
            Case ExcelExportMgr.FileLocationEnum.xlExistingWorkBook
                OPT_PreviouslySaved.Checked = True
                CHK_ClearSheetData.Enabled = True
                CHK_ClearSheetData.Checked = False
            Case ExcelExportMgr.FileLocationEnum.xlExistingInstance
                OPT_CurrentlyOpen.Checked = True
                CHK_ClearSheetData.Enabled = True
                CHK_ClearSheetData.Checked = False
        End Select
        LBL_ClearSheetData.Visible = False
        ' The clear-sheet option is never carried over from a saved setting; it starts off every
        ' time the form opens.
        ExcelExportMgr.ClearSheetData = False
        CHK_AutoExportAfterRun.Checked = ExcelExportMgr.AutoExportAfterRun

        'Load the saved item and default view.
        LoadSavedExportItems()

        ' The sheet list always holds at least one name, so an empty list falls back to "Sheet1".
        If UserSheetList.Count = 0 Then
            UserSheetList.Add("Sheet1")
        End If

        ' LoadFlag is cleared before CheckFileAndDisplayPath, so that call runs as it would after
        ' a user change.
        LoadFlag = False

        CheckFileAndDisplayPath()

    End Sub
    'This is called once the form is loaded.
    Friend Sub SetInitialInfo(ByRef QuickGrid As RENVEVIAGrid)

        SetInitialInfo()

        ' The base overload clears LoadFlag when it ends, so it is set again while the grid row is
        ' added.
        LoadFlag = True
        'Add the quick component
        AddFromGrid(QuickGrid)

        'This saves the Export Item so the mgr can be reset if cancel is clicked.
        If Not ExcelExportMgr.OpenWhenAdding Then
            SaveExportItems()
        End If

        LoadFlag = False

    End Sub
    'This is called once the form is loaded.
    Friend Sub SetInitialInfo(ByVal LocatedExportItemID As List(Of Integer))

        SetInitialInfo()

        ' The base overload clears LoadFlag when it ends, so it is set again while the row is
        ' highlighted.
        LoadFlag = True
        'Highlight the row to show which is clicked.
        HighlightGridRow(LocatedExportItemID)
        'Set the highlighted flage so the unhilight occurs.
        IsHighlighted = True

        LoadFlag = False

    End Sub
#End Region

End Class
