' Handles menu, toolbar and keyboard events of the main MDI window: global junction editing,
' sizing lock commands forwarded to the sizing panel, Excel export, help launching, magnifier menu
' state and the workspace object search box. The search box and the SearchUC drop-down work
' together: entering or typing in the search item calls ShowSearch, which places the control under
' the search link, filters it and sizes it to at most twenty rows. Form-level Up and Down keys
' then move the grid row through SearchGetNext, and Enter picks the item. Escape cancels any
' annotation or pipe being drawn, aborts the diagram transaction and resets the workspace mode.
' Option Compare Text makes = and other text comparisons in this file case-insensitive.
Option Compare Text
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.IO

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form
#Region "Variable Declarations"

#End Region
#Region "Events"

#End Region
#Region "Global Edit Junctions"
    ''' <summary>
    ''' jct.UserData is passed unchanged to the global edit form in both windows. After the form
    ''' closes, the input form is refilled only when it is not minimized.
    ''' </summary>
    Friend Sub MNU_EditGlobalJunctions(ByVal jct As AFTBarButtonItem)
        ' MaxJctIndex of 0 means the model has no junctions, so only a warning is shown and no
        ' form opens.
        If MaxJctIndex = 0 Then
            ShowMessage("Cannot open global edit because there are no junctions in the model.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
        Else
            Select Case FORMMDI.PrimaryWindowActive
                Case PrimaryWindowEnum.WORKSPACE_WINDOW
                    Cursor.Current = Cursors.WaitCursor
                    Dim frmGlobalJct As New GlobalEdit_Junction_Form
                    frmGlobalJct.ShowForm(jct.UserData)
                    If Not FORMInput.WindowState = FormWindowState.Minimized Then FormInputFillData()
                    ' Only the workspace branch resets UndoFlag to EditNone; the model data branch
                    ' leaves it as it was.
                    FORMWorkspace.UndoFlag = editEnum.EditNone
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                    ' In the data window the grid selection drives the edit: rows picked in the
                    ' input grids replace the selected junction set before the form opens.
                    Dim selectedJctIndices As List(Of Integer) = FORMInput.GetListOfSelectedJunctionIndices()
                    If selectedJctIndices.Count > 0 Then
                        ' The set is cleared only when at least one row is selected, so with an
                        ' empty grid selection the earlier selection is kept and edited.
                        SelectedObjs.ClearSelectedJcts()
                        For Each jctIndex As Integer In selectedJctIndices
                            SelectedObjs.AddSelectedJct(jctIndex)
                        Next
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    Dim frmGlobalJctData As New GlobalEdit_Junction_Form
                    frmGlobalJctData.ShowForm(jct.UserData)
                    If Not FORMInput.WindowState = FormWindowState.Minimized Then
                        FormInputFillData()
                        ' Only this branch resizes the input grids after refilling them.
                        SizeAllInputGrids()
                    End If
            End Select
        End If
    End Sub
#End Region
#Region "Move To Code Break"
    Private Sub BreakToCodeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BreakToCodeToolStripMenuItem.ItemClick
        ' Skipped in EXE_Mode. Otherwise the test routine runs and Stop then breaks into the
        ' debugger.
        If Not EXE_Mode Then
            GalvilinsTestBed()
            Dim apiTest As New AFTAPI.AFTAPIService
            Stop
        End If
    End Sub
#End Region
#Region "Model Input Sizing Events"

    Private Sub MDI_Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Loaded is set once the window is first displayed. The Nothing check keeps an existing
        ' graph guide instead of building and loading a second one.
        Loaded = True
        If FormGraphGuide Is Nothing Then
            FormGraphGuide = New GuideFormGraph_Form()
            FormGraphGuide.LoadGuide()
        End If
    End Sub
    Private Sub MDI_Form_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        ' In VB, AndAlso binds tighter than Or, so this is three cases: an annotate mode with an
        ' annotation in progress, single-pipe drawing with a pipe in progress, or multi-pipe
        ' drawing with a pipe in progress. A synthetic left mouse-up at the current screen cursor
        ' position finishes the pending object before the window loses activation.
        If (FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeAnnotate Or
                FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeGraphAnnotate) AndAlso
            FORMWorkspace.GoCurrentAnnotation IsNot Nothing Or (FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe AndAlso _
            FORMWorkspace.GoCurrentPipe IsNot Nothing) Or (FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe AndAlso FORMWorkspace.GoCurrentPipe IsNot Nothing) Then _
            FORMWorkspace.vw_MouseUp(Me, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, MousePosition.X, MousePosition.Y, 0))
        ' The mode is reset on every deactivation, whether or not anything was being drawn.
        FORMWorkspace.setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
    End Sub
    Private Sub MDI_Form_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
    End Sub
#Region "Excel"
    Private Sub tb_ExportExcel_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_ExcelForm.ItemClick
    End Sub
    Private Sub tb_File_ExportExcelNow_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_File_ExportExcelNow.ItemClick
        ExcelExportMgr.ExecuteExcelExport(Me, True, True)
    End Sub
    Private Sub tb_ExcelExportForm_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_tools_ExcelExportManager.ItemClick
        ' SetInitialInfo runs before the dialog opens, and DisposeControls runs after the modal
        ' dialog returns.
        Dim exm As New ExcelExportManager_Form
        exm.SetInitialInfo()
        exm.StartPosition = FormStartPosition.CenterScreen
        exm.ShowDialog(Me)
        DisposeControls(exm)
    End Sub
#End Region
#Region "Tools - Configure"
    ''' <summary>
    ''' The check state is refreshed from the settings file each time the menu opens, so edits made
    ''' elsewhere show up. It is not cached.
    ''' </summary>
    Private Sub tb_Configure_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_Configure.Popup
        Dim tmpString As New System.Text.StringBuilder()

        ' GetPrivateProfileString reads key KeepCheckedOut in section Network of
        ' elMod.elGlobalRegFile. A missing key yields the default "", which unchecks the item. The
        ' buffer size passed is the new builder's default capacity of 16 characters.
        GetPrivateProfileString("Network", "KeepCheckedOut", "", tmpString, tmpString.Capacity, elMod.elGlobalRegFile)
        ' Any letter case of TRUE counts; every other value, including empty, turns the option
        ' off. Checked and Pressed are kept equal.
        If tmpString.ToString.ToUpper = "TRUE" Then
            tb_tool_KeepNetworkLicenseCheckedOut.Checked = True
            tb_tool_KeepNetworkLicenseCheckedOut.Pressed = True
        Else
            tb_tool_KeepNetworkLicenseCheckedOut.Checked = False
            tb_tool_KeepNetworkLicenseCheckedOut.Pressed = False
        End If

    End Sub
#End Region

#Region "Tools - Sizing Lock Unlock"
    Private Sub tb_Tools_SizingLockCurrent_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Tools_SizingLockCurrent.ItemClick
        ' The menu item toggles the panel's lock button first, so the button handler runs against
        ' the new Down state, just as a real click would.
        FORMSizingPanel.BTN_Lock.Down = Not FORMSizingPanel.BTN_Lock.Down
        ' The panel handlers are called directly with Nothing for sender and args, so they must
        ' not rely on either.
        FORMSizingPanel.BTN_Lock_ItemClick(Nothing, Nothing)
        ' Each lock or unlock path then refreshes the menu lock text so the menu matches the
        ' panel.
        FORMSizingPanel.RefreshMenuLockText()
    End Sub
    Private Sub tb_Sizing_LockAllSizing_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Sizing_LockAllSizing.ItemClick
        FORMSizingPanel.BTN_LockAll_ItemClick(Nothing, Nothing)
        FORMSizingPanel.RefreshMenuLockText()
    End Sub
    Private Sub tb_Tools_UnlockSizing_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Tools_UnlockSizing.ItemClick
        FORMSizingPanel.BTN_UnlockAll_ItemClick(Nothing, Nothing)
        FORMSizingPanel.RefreshMenuLockText()
    End Sub
    Private Sub tb_Tools_UndoSizing_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Tools_UndoSizing.ItemClick
        FORMSizingPanel.BTN_Undo_ItemClick(Nothing, Nothing)
    End Sub
    Private Sub tb_Tools_ShowSizingStatus_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Tools_ShowSizingStatus.ItemClick
        FORMSizingPanel.BTN_ShowPanel_ItemClick(Nothing, Nothing)
    End Sub
    Private Sub tb_Tools_ShowSizingSummary_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Tools_ShowSizingSummary.ItemClick
        FORMSizingPanel.SetPanel(SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelSummary)
    End Sub
#End Region

    Private Sub ts_UserGuides_ANSQuickStart_English_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ts_UserGuides_ANSQuickStart_English.ItemClick

        ' In EXE_Mode, errors while building the path or launching are suppressed by On Error
        ' Resume Next. Other builds raise them.
        If EXE_Mode Then On Error Resume Next
        Dim ReturnValue As Boolean, StrCreateAddress As String
        Dim Param As Integer
        ' The guide opens only when DemoType is 0. Any other value does nothing.
        If DemoType = 0 Then
            ' The file name is AppNameVer followed by the guide name, resolved through
            ' BuildFilePath.
            StrCreateAddress = BuildFilePath(AppNameVer & " ANS Quick Start.pdf", 1)
            Param = 0
            ReturnValue = LaunchApp(StrCreateAddress, Param, True)
        End If
    End Sub

    Private Sub ts_UserGuides_ANSQuickStart_Metric_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ts_UserGuides_ANSQuickStart_Metric.ItemClick

        If EXE_Mode Then On Error Resume Next
        Dim ReturnValue As Boolean, StrCreateAddress As String
        Dim Param As Integer
        If DemoType = 0 Then
            ' Same as the English guide, but with the metric file name.
            StrCreateAddress = BuildFilePath(AppNameVer & " ANS Quick Start Metric.pdf", 1)
            Param = 0
            ReturnValue = LaunchApp(StrCreateAddress, Param, True)
        End If
    End Sub

    Private Sub Tb_Help_ANSInfo_Click(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_Help_ANSInfo.ItemClick
        If EXE_Mode Then On Error Resume Next
        ' Starts from the built-in page. It is replaced only when distributor text is present and
        ' begins with an http or https scheme, compared without regard to case.
        Dim ReturnValue As Boolean, AnsUrl As String = "https://www.vendor.example/solutions/pipe-flow-modeling"
        Dim ansFile As String, thereIsAnsInfoOnFile As Boolean = False

        ansFile = Get_DistributorText()
        If ansFile.Length > 0 Then
            thereIsAnsInfoOnFile = True
            ' When the text does start with a scheme, only the part before the first delimiter is
            ' used as the address. Text without a scheme leaves the built-in page.
            If ansFile.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Or ansFile.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then AnsUrl = GetStringBeforeDelimiter(ansFile, 0)
        End If

        ReturnValue = LaunchApp(AnsUrl)

        Exit Sub

    End Sub

#End Region
#Region "Search"
    ''' <summary>
    ''' One drop-down instance is created with the form. It is added to Controls only on the first
    ''' ShowSearch, and later calls reuse it.
    ''' </summary>
    Dim WithEvents SearchUC As New SearchWkspcObjects_UC
    Private Sub SearchUC_MouseUp() Handles SearchUC.gridScrolled
        ' Scrolling the result grid takes focus, so focus goes back to the search link to let
        ' typing continue.
        Call Search.Links(0).Focus()
    End Sub
    Private Sub RepositoryItemSearchControl1_AddingMRUItem(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.AddingMRUItemEventArgs) Handles RepositoryItemSearchControl1.AddingMRUItem
        ' Cancelling every MRU addition keeps the search box from storing a history of past
        ' queries.
        e.Cancel = True
    End Sub
    Private Sub RepositoryItemSearchControl1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSearchControl1.Enter
        ' Init is skipped when the drop-down is already visible on the form, so focus coming back
        ' from the list keeps its state.
        If SearchUC.Visible And Me.Controls.Contains(SearchUC) Then
            'Do nothing
        Else
            SearchUC.Init(Search.EditValue)
        End If

        ' SearchEntered makes the first click after entering select all the text (see the Click
        ' handler).
        SearchEntered = True
        ShowSearch(Search.EditValue)
    End Sub
    Private Sub RepositoryItemSearchControl1_Lostfocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSearchControl1.Leave
        ' Leaving the box hides the drop-down unless the mouse is over it. Otherwise a click on a
        ' result would hide the list before the click lands.
        If SearchUC.Visible And SearchUC.MouseOver Then
            'do nothing
        Else
            SearchUC.Visible = False
        End If
    End Sub
    Private Sub RepositoryItemSearchControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSearchControl1.Click
        ' Only the first click after Enter selects all. The flag is then cleared, so later clicks
        ' place the caret normally.
        If SearchEntered Then
            CType(sender, DevExpress.XtraEditors.SearchControl).SelectAll()
            SearchEntered = False
        End If
    End Sub
    Public Sub checkActiveSearchControl()
        'Do nothing
    End Sub


    Private Sub RepositoryItemSearchControl1_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles RepositoryItemSearchControl1.EditValueChanging
        ' e.NewValue is used because EditValue still holds the old text while the change is in
        ' progress.
        Call ShowSearch(e.NewValue)
    End Sub
    Public Sub ShowSearch(ByVal txt As String)
        RepositoryItemSearchControl1.EndUpdate()
        ' The drop-down sits 48 pixels right of the search link's left edge and directly below it.
        ' Screen coordinates are converted to this form's client coordinates.
        Dim pnt As Point = Search.Links(0).ScreenBounds.Location
        Dim ht As Integer = Search.Links(0).ScreenBounds.Height
        SearchUC.Location = Me.PointToClient(New Point(pnt.X + 48, pnt.Y + ht))
        SearchUC.Width = 148
        If Me.Controls.Contains(SearchUC) Then
            'Do nothing
        Else
            Me.Controls.Add(SearchUC)
        End If
        ' Nothing becomes "" so Trim does not fail on a cleared box.
        If txt Is Nothing Then txt = ""
        SearchUC.FilterList(txt.Trim())
        ' Row 0 is not counted as a result, so height holds Rows - 1 result rows plus 2 pixels.
        ' For example, 6 rows give 5 × RowHeightMax + 2. From 21 rows up, the height stays at 20
        ' rows.
        If SearchUC.GRD_Search.Rows < 21 Then
            SearchUC.Height = ((SearchUC.GRD_Search.Rows - 1) * SearchUC.GRD_Search.RowHeightMax) + 2
        Else
            SearchUC.Height = (20 * SearchUC.GRD_Search.RowHeightMax) + 2
        End If
        ' With no result rows the control is not shown here. It is also not hidden, so its earlier
        ' visibility stays.
        If SearchUC.GRD_Search.Rows > 1 Then
            SearchUC.Show()
            SearchUC.BringToFront()
        End If
    End Sub
    Public Sub SearchGetNext(ByVal direction As Integer)
        ' A negative direction moves down (Down key) and a positive one moves up (Up key). Bounds
        ' keep the row between 1 and Rows - 1, so row 0 is never selected.
        If direction < 0 Then
            If SearchUC.GRD_Search.Row < SearchUC.GRD_Search.Rows - 1 Then SearchUC.GRD_Search.Row += 1
        Else
            If SearchUC.GRD_Search.Row > 1 Then SearchUC.GRD_Search.Row -= 1
        End If
        ' The tooltip is refreshed for the newly current row.
        SearchUC.GetTooltip()
    End Sub

    Private Sub RepositoryItemSearchControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RepositoryItemSearchControl1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter picks the current result. The text is then fully selected so the next typing
            ' replaces it.
            SearchUC.SelectItem()
            RepositoryItemSearchControl1.EndUpdate()
            CType(sender, DevExpress.XtraEditors.SearchControl).SelectAll()
        End If
    End Sub
#End Region
#Region "Search Up and down arrow."
    Private Sub MDI_Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Arrow keys go to the search list only while it is on the form and visible. Otherwise
        ' they pass through unused here.
        If Me.Controls.Contains(SearchUC) AndAlso SearchUC.Visible Then
            If e.KeyCode = Keys.Up Then
                Call SearchGetNext(1)
            ElseIf e.KeyCode = Keys.Down Then
                Call SearchGetNext(-1)
            End If
        End If
        ' Escape first hides the workspace magnifier if it is shown, then cancels any drawing in
        ' progress.
        If e.KeyCode = Keys.Escape Then
            If FormMagnifier Is Nothing Then
                'Do nothing
            Else
                If FormMagnifier.MagnifierVisible Then FORMWorkspace.MagnifierShowOrHide()
            End If
            If FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeAnnotate Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Or
            FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeGraphAnnotate Then
                ' An annotation in progress is dropped before a pipe. Only one of the two is
                ' removed per Escape.
                If FORMWorkspace.GoCurrentAnnotation IsNot Nothing Then
                    FORMWorkspace.DiagramWS.Document.Remove(FORMWorkspace.GoCurrentAnnotation)
                    FORMWorkspace.GoCurrentAnnotation = Nothing
                ElseIf FORMWorkspace.GoCurrentPipe IsNot Nothing Then
                    FORMWorkspace.DiagramWS.Document.Remove(FORMWorkspace.GoCurrentPipe)
                    ' A pipe is removed both from the diagram and from the model. Its index comes
                    ' from the pipe's number through PipeIndexFromTag.
                    SwitchAndDelPipe(PipeIndexFromTag(FORMWorkspace.GoCurrentPipe.AFTPipe.Number), 0)
                    FORMWorkspace.GoCurrentPipe = Nothing
                End If
                ' Aborting the diagram transaction rolls back the partly drawn object, so it
                ' leaves no undo step.
                FORMWorkspace.DiagramWS.AbortTransaction()
            End If
            ' The mode is reset on every Escape, even outside drawing modes.
            FORMWorkspace.setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
        End If
        ' The visual report magnifier is handled on its own, so one Escape can hide both
        ' magnifiers.
        If e.KeyCode = Keys.Escape Then
            If FormMagnifierVR Is Nothing Then
                'Do nothing
            Else
                If FormMagnifierVR.MagnifierVisible Then FORMVisual.MagnifierShowOrHide()
            End If
        End If
    End Sub
#End Region
#Region "Launch and hide forms that go along with the ANS - Graph Guide, magnifier, etc."
    Friend Sub DeactivateHelperForms(ByVal excludeGraphGuide As Boolean)
        ' The graph guide is skipped when excluded, or when it was never created. Every graph's
        ' control form is hidden in all cases.
        If excludeGraphGuide Then
            'Do nothing
        Else
            If FormGraphGuide Is Nothing Then
                'Do nothing
            Else
                FormGraphGuide.DeactivateGuide()
            End If
        End If
        For Each g As Graph_UC In FORMGraph.GetGraphs()
            g.ControlForm.Visible = False
        Next
    End Sub

    Private Sub tb_developer_theme_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_developer_theme_DEAD.ItemClick
        ' Sets the default look-and-feel skin by name, which affects every DevExpress control that
        ' follows the default.
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("The Bezier")
        Dim str As String = ""
        For Each s As DevExpress.Skins.SkinContainer In DevExpress.Skins.SkinManager.Default.Skins
            str += s.SkinName + vbCrLf
        Next
    End Sub
    Private Sub tb_developer_Skyfall_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_developer_Skyfall.ItemClick
        ' Pipes are indexed from 1 to MaxPipeIndex. Each loses all its diagram segments and has
        ' its label refreshed before snap-to-grid is turned off and SkyfallPhysics is built.
        For pipe As Integer = 1 To MaxPipeIndex
            PipeObj(pipe).GoPipe.RemoveSegmentsAll(FORMWorkspace.DiagramWS)
            Call PipeObj(pipe).UpdateLabel(True)
        Next
        FORMWorkspace.DiagramWS.AFTSnaptoGrid = False
        Dim skyf As New SkyfallPhysics(True)
    End Sub
    Private Sub tb_NoteTest_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_NoteTest.ItemClick
        Dim frmNote = New OutputNotes_Form()
        ' Opened non-modal, so the notes form stays open alongside the main window.
        frmNote.Show()
    End Sub
    Friend Sub ScenarioCompareCurrentWithSibling(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim item As AFTBarButtonItem = e.Item
        Dim SiblingDict As Dictionary(Of Integer, String) = ScenarioMgr.GetScenarioSiblingsDictionary(False)

        Dim _frmScenarioCompare As New ScenarioCompare_Form
        ' The clicked item's UserData is converted with CInt and passed to the sibling compare
        ' selection. The dialog is modal and is disposed once it closes.
        _frmScenarioCompare.AncestralDataSelect.SetupSelectionFor(ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeSibling, CInt(item.UserData))
        _frmScenarioCompare.ShowDialog()
        _frmScenarioCompare.Dispose()
    End Sub
#End Region
#Region "Launch ClipBook Form and Tests"
    Private Sub MNU_Developer_DiagnosticWindow_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles MNU_Developer_DiagnosticWindow.ItemClick
        Dim MDF As New ModelDiagnostics_Form
        ' Shown modal over this form and disposed when closed.
        MDF.ShowDialog(Me)
        MDF.Dispose()

    End Sub
    Private Sub MNU_Tools_ModelDiagnostics_Click()
        Dim MDF As New ModelDiagnostics_Form
        MDF.ShowDialog(Me)
        MDF.Dispose()
    End Sub
    Private Sub MNU_Tools_DetailedTeeCheck_Click()
        Dim DTC As New DetailedTeeCheck_Form
        ' Shown modal over this form.
        DTC.ShowDialog(Me)
    End Sub

#End Region
#Region "FILE Open From Dialog Box"
    'UPGRADE_WARNING: Event CMDialogOpen.FileOk has a new behavior.
    Friend Function CMDialogOpen_FileOK(ByVal Sender As Object, ByVal EventArgs As System.EventArgs) Handles CMDialogOpen.FileOk
        ' Sets the process-wide current directory to the chosen file's folder, so later relative
        ' paths resolve there.
        Directory.SetCurrentDirectory(Path.GetDirectoryName(GlobalDeclarations.FORMMDI.CMDialogOpen.FileName))
    End Function
#End Region
#Region "FILE SAVE From Dialog Box"
    'UPGRADE_WARNING: Event CMDialogSave.FileOk has a new behavior.
    Friend Function CMDialogSave_FileOK(ByVal Sender As Object, ByVal EventArgs As System.EventArgs) Handles CMDialogSave.FileOk
        ' Same for saving: the current directory follows the folder of the chosen save path.
        Directory.SetCurrentDirectory(Path.GetDirectoryName(GlobalDeclarations.FORMMDI.CMDialogSave.FileName))
    End Function

#End Region
#Region "Magnifier Form Show Hide popup menu"
    Private Sub ts_WorkspaceMagnifier_BeforePopup(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ts_WorkspaceMagnifier.BeforePopup
        ' All six items are cleared first, so exactly one zoom and one size can be checked. A
        ' value outside the listed cases leaves its group unchecked.
        tb_Workspace_Magnifier_ZoomSize100.Checked = False
        tb_Workspace_Magnifier_ZoomSize200.Checked = False
        tb_Workspace_Magnifier_ZoomSize50.Checked = False
        tb_Workspace_Magnifier_EyeSizeLarge.Checked = False
        tb_Workspace_Magnifier_EyeSizeMedium.Checked = False
        tb_Workspace_Magnifier_EyeSizeSmall.Checked = False

        ' The visual report window reads its own magnifier. Every other primary window reads the
        ' workspace magnifier.
        If PrimaryWindowActive = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
            Select Case FormMagnifierVR.MagnifierZoom
                Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100
                    tb_Workspace_Magnifier_ZoomSize100.Checked = True
                Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200
                    tb_Workspace_Magnifier_ZoomSize200.Checked = True
                Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50
                    tb_Workspace_Magnifier_ZoomSize50.Checked = True
            End Select
            Select Case FormMagnifierVR.MagnifierSize
                Case AFTView_Magnifier_Form.MagnifierSizeEnum.Large
                    tb_Workspace_Magnifier_EyeSizeLarge.Checked = True
                Case AFTView_Magnifier_Form.MagnifierSizeEnum.Medium
                    tb_Workspace_Magnifier_EyeSizeMedium.Checked = True
                Case AFTView_Magnifier_Form.MagnifierSizeEnum.Small
                    tb_Workspace_Magnifier_EyeSizeSmall.Checked = True
            End Select
        Else
            Select Case FormMagnifier.MagnifierZoom
                Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom100
                    tb_Workspace_Magnifier_ZoomSize100.Checked = True
                Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom200
                    tb_Workspace_Magnifier_ZoomSize200.Checked = True
                Case AFTView_Magnifier_Form.MagnifierZoomEnum.Zoom50
                    tb_Workspace_Magnifier_ZoomSize50.Checked = True
            End Select
            Select Case FormMagnifier.MagnifierSize
                Case AFTView_Magnifier_Form.MagnifierSizeEnum.Large
                    tb_Workspace_Magnifier_EyeSizeLarge.Checked = True
                Case AFTView_Magnifier_Form.MagnifierSizeEnum.Medium
                    tb_Workspace_Magnifier_EyeSizeMedium.Checked = True
                Case AFTView_Magnifier_Form.MagnifierSizeEnum.Small
                    tb_Workspace_Magnifier_EyeSizeSmall.Checked = True
            End Select
        End If
    End Sub

    Private Sub BarManager1_ShortcutItemClick(sender As Object, e As DevExpress.XtraBars.ShortcutItemClickEventArgs) Handles BarManager1.ShortcutItemClick
        'F1 help can launch twice here in the core browser control.
        If e.Item Is tb_Help_Contents Then
            ' Cancelled only when the warnings tree is the active control in the output form. F1
            ' elsewhere goes ahead normally.
            If FORMOutput.ActiveControl Is FORMOutput.TREE_Warnings Then
                'both the form and the browser get this.
                e.Cancel = True 'just one F1 help hit is enough 
            End If
        End If
    End Sub

    Friend Function ModelDefinedOtherThanPipesJcts() As Boolean
        ' The listed application numbers always return False. Other applications return True only
        ' when all four mode items are checked and not every object is defined.
        Select Case GetAppNumber()
            Case ForceANSforFluid
                Return False
            Case NotepadLT : Return False
            Case FP2000 : Return False
            Case FPM : Return False
            Case Else
                ' The plain And evaluates all four menu checks and AreAllObjDefined before
                ' combining them.
                If FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.Liquids_Mode).Checked And FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.Natural_Gas_Mode).Checked And
                FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.SteamModel).Checked And FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.Air_Model).Checked And Not AreAllObjDefined() Then
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

    Friend Function MNU_CustomUnits(ByVal Enable As Boolean)
        ' Units are set up first. The three menu items are then made mutually exclusive, with
        ' xUnitx cleared.
        Call SetupCustomUnits(Enable)
        mCustomUnits_Enabled.Checked = Enable
        mCustomUnits_Disabled.Checked = Not Enable
        mCustomUnits_xUnitx.Checked = False
    End Function

    Friend Sub MNU_CustomUnitsxUnitx()
        ' Same pattern as MNU_CustomUnits, but with xUnitx as the only checked item.
        Call DEV_SetupxUnitx()
        mCustomUnits_xUnitx.Checked = True
        mCustomUnits_Enabled.Checked = False
        mCustomUnits_Disabled.Checked = False
    End Sub

    Friend Function MNU_Help_UseOfflineHelp()
        ' Flips offline help and mirrors the new state on the menu toggle.
        If HelpLinks.OfflineMode Then
            HelpLinks.OfflineMode = False
            mOfflineHelpToggle.Checked = False
        Else
            HelpLinks.OfflineMode = True
            mOfflineHelpToggle.Checked = True
        End If

    End Function

    Friend Sub MNU_SameAsParent_AllSelected()
        ' Nothing changes unless the user answers Yes.
        Dim response As DialogResult = ShowMessage("Are you sure you want to make all selected pipes and junctions the same as their parent?",
                                                      MessageBoxButtons.YesNo, MessageBoxIcon.Information, Me)
        If response = Windows.Forms.DialogResult.Yes Then
            ' Pipes are handled before junctions. The whole-object mode check is then recomputed
            ' from AreAllObjDefined, because the change may complete or clear definitions.
            Call AllSelectedPipesSameAsParent()
            Call AllSelectedJctsSameAsParent()
            FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.WholeObject_Mode).Checked = AreAllObjDefined()
        End If
    End Sub

    Friend Sub MNU_SameAsParent_AllSelectedPipes()
        Dim response As DialogResult = ShowMessage("Are you sure you want to make all selected pipes the same as their parent?",
                                                      MessageBoxButtons.YesNo, MessageBoxIcon.Information, Me)
        If response = Windows.Forms.DialogResult.Yes Then
            ' Pipes only, followed by the same whole-object recheck.
            Call AllSelectedPipesSameAsParent()
            FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.WholeObject_Mode).Checked = AreAllObjDefined()
        End If
    End Sub

    Friend Sub MNU_SameAsParent_AllSelectedJcts()
        Dim response As DialogResult = ShowMessage("Are you sure you want to make all selected junctions the same as their parent?",
                                                      MessageBoxButtons.YesNo, MessageBoxIcon.Information, Me)
        If response = Windows.Forms.DialogResult.Yes Then
            ' Junctions only, followed by the same whole-object recheck.
            Call AllSelectedJctsSameAsParent()
            FORMMDI.Submenu(1).Submenu_Item(FANSModeEnum.WholeObject_Mode).Checked = AreAllObjDefined()
        End If
    End Sub

#End Region

End Class
