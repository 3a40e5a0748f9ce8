' Handles several MDI menu and toolbar commands, mainly pipe drawing mode changes, scenario
' warnings, copying graphics and graph data to the clipboard, Duplicate Special, and developer
' menu toggles. ChangePipeDrawMode uses the toolbar check states as its record of the current mode
' and calls the arrange handlers to move between modes. Before it changes anything, it runs the
' tee arrangement check for isometric and then PipeDrawModeWarning. RenumberWarning and
' PipeDrawModeWarning build the same three-choice General_RadioButtons_Form dialog, where
' OptChosen counts from 0 in option order. Most routines work directly on shared globals such as
' JctObj, FORMMenus, FORMWorkspace, FORMGraph and the clipboard.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports Northwoods.Go
Imports Northwoods.Go.Draw
Imports Northwoods.Go.Layout
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports EGIS.ShapeFileLib
Imports AFTCommandAutomationClass.aftCommandEnum
Imports ParametricDataDotNet
Imports ParametricDataDotNet.ParamDataMatrixData
Imports System.Runtime.InteropServices.ComTypes
Imports System.Threading
Imports DevExpress.XtraBars
Imports MatLibArrow
Imports System.Text.Json
Imports System.Web.Script.Serialization
Imports MathWorks.MATLAB.NET.Arrays
Imports MathWorks.MATLAB.NET.Utility
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports C1.C1Report
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraCharts
Imports DevExpress.XtraRichEdit.Export.Html
Imports DevExpress.XtraSpreadsheet
Imports AFT

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks what to do before renumbering in a child scenario. The result is 0 when the dialog is
    ''' closed without OK or Cancel is picked. The two other choices assign True, which Option
    ''' Strict Off lets VB convert to -1 in this Integer result. Choosing to switch loads the Base
    ''' Scenario before returning, and the error path assigns False, which is 0.
    ''' </summary>
    Private Function RenumberWarning() As Integer

        On Error GoTo errHandler

        ' When EXE_Mode is set, this replaces the errHandler jump, so errors are skipped and the
        ' following lines keep running.
        If EXE_Mode Then On Error Resume Next

        Dim optGeneral As New General_RadioButtons_Form

        Dim retval As System.Windows.Forms.DialogResult
        Dim msg As String

        With optGeneral

            .Text = "Renumber Options"
            .ShowCancel = False
            .ShowRemember = False
            .HelpID = 34

            msg = "It is strongly recommended that pipe or junction renumbering be done only in the Base Scenario." _
                        & " You are currently working in a child scenario."

            msg = msg & vbCrLf & vbCrLf & "If you renumber a pipe or junction object in this scenario, " _
                        & "which also exists in a parent scenario, the object will become permanently disconnected from" _
                        & " its parent. This means any changes to the parent will no longer affect the object in the child scenario."

            msg = msg & vbCrLf & vbCrLf & "One exception to this recommendation is if a pipe or junction is new in the current " _
                        & "scenario and, therefore, has no parent."

            msg = msg & vbCrLf & vbCrLf & "What do you want to do?"

            .LBL_GeneralOptions.Text = msg

            ' With three options, OptChosen is 0 for Cancel, 1 for Switch to Base Scenario and 2
            ' for Continue Renumbering, following the order of the option texts set below.
            .NumOptions = 3

            .OPT_GeneralOptions_Option1.Text = "Cancel"

            .OPT_GeneralOptions_Option2.Text = "Switch to Base Scenario"

            .OPT_GeneralOptions_Option3.Text = "Continue Renumbering (not recommended)"

            .OPT_GeneralOptions_Option1.Checked = True

            .ArrangeForm(False)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            'show the form
            retval = .ShowDialog()

            ' Not applies only to the comparison, so this exits when the dialog result is anything
            ' but OK, or when OK was pressed with Cancel still selected.
            If Not retval = Windows.Forms.DialogResult.OK Or optGeneral.OptChosen = 0 Then
                'form will have hidden, so can unload
                RenumberWarning = 0
                Exit Function
            End If

            If optGeneral.OptChosen = 1 Then

                Cursor.Current = Cursors.WaitCursor

                ' The current child scenario is updated while it is still current, before
                ' LoadNewScenario replaces it.
                ComponentData.ScenarioMgr.UpdateCurrentScenario(True, True, False)

                'save the selected items and toggle the toolbar
                SaveSelectedItems(True)

                'don't want the populate the spreadsheets, for example
                FORMMDI.ScenarioMgrControl1.TVW_Scenarios.SelectedNode = FORMMDI.ScenarioMgrControl1.TVW_Scenarios.Nodes(0)

                ' Scenario(1) is loaded as the Base Scenario, matching the tree's first node
                ' selected just above.
                ComponentData.ScenarioMgr.LoadNewScenario(ComponentData.ScenarioMgr.Scenario(1).FullPath, False, False, False)

                FORMMDI.ScenarioMgrControl1.SetScenarioTreeToBase()

                'restore selections
                RestoreNonVolatileSavedSelected()

                msg = "The Base Scenario is now shown on the Workspace."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)

                Cursor.Current = Cursors.Default

                'renumber warning
                RenumberWarning = True

                Exit Function

            Else
                'selected Cancel
                RenumberWarning = True
                Exit Function

            End If

        End With

Code_Exit:

        Exit Function

errHandler:

        ' The error message asks the user to report the cause. The function then returns False,
        ' which is 0 in this Integer result.
        MsgBox("MDI Error " & Err.Description & vbCrLf & "Please report the cause of this error and how to reproduce it.",
               MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Application Error")
        RenumberWarning = False

        Resume Code_Exit

    End Function

    ''' <summary>
    ''' Each mode branch first syncs only its toolbar button if the diagram already has that style.
    ''' Otherwise it asks for confirmation and then calls MNU_ArrangeIsometric or
    ''' MNU_ArrangeOrthogonal for whichever mode the toolbar shows as checked. Calling the handler
    ''' of the checked mode is how this code leaves that mode for 2D. The 2D, Orthogonal and
    ''' Isometric buttons are kept so that exactly the new mode ends up checked.
    ''' </summary>
    Public Sub ChangePipeDrawMode(ByVal mode As ComponentData.PipeDrawModeEnum)
        'handles when the pipe draw mode is changed and may change the diagram

        Select Case mode
            Case ComponentData.PipeDrawModeEnum.Orthogonal

                ' The diagram's AFTPipeDrawStyle, not the toolbar, decides whether anything needs
                ' to change.
                If FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal Then
                    'toolbar sync
                    FORMMenus.tb_Arrange_Orthogonal.Checked = True
                    Exit Select
                End If

                ' A declined warning unchecks the button, so the toolbar goes on showing the
                ' previous mode.
                If Not PipeDrawModeWarning() Then
                    'don't change orthogonal
                    FORMMenus.tb_Arrange_Orthogonal.Checked = False
                    Exit Sub
                End If

                'change the diagram
                If FORMMenus.tb_Arrange_Isometric.Checked Then
                    'already isometric - change to 2D
                    FORMMDI.MNU_ArrangeIsometric()
                    FORMMenus.tb_Arrange_Isometric.Checked = False
                    FORMMenus.tb_Arrange_2D.Checked = True

                End If

                ' The isometric block above leaves 2D checked, so an isometric diagram also runs
                ' this block and reaches orthogonal in two steps: isometric to 2D, then 2D to
                ' orthogonal.
                If FORMMenus.tb_Arrange_2D.Checked Then
                    'already 2D - change to orthogonal
                    FORMMDI.MNU_ArrangeOrthogonal()
                    FORMMenus.tb_Arrange_2D.Checked = False
                End If

                'sync toolbar
                FORMMenus.tb_Arrange_Orthogonal.Checked = True

            Case ComponentData.PipeDrawModeEnum.Isometric

                If FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                    'toolbar sync
                    FORMMenus.tb_Arrange_Isometric.Checked = True
                    Exit Select
                End If

                ' The tee check runs before the scenario warning. Tees it converts stay
                ' User-Specified even if PipeDrawModeWarning then returns False and the mode is
                ' not changed.
                If CheckAnyTeesAutoArrangeBeforeIsometric() Then
                    ' found tees with auto arrange before iso
                    FORMMenus.tb_Arrange_Isometric.Checked = False
                    Exit Sub
                End If

                If Not PipeDrawModeWarning() Then
                    'don't change mode
                    FORMMenus.tb_Arrange_Isometric.Checked = False
                    Exit Sub
                End If

                'change the diagram
                If FORMMenus.tb_Arrange_2D.Checked Or FORMMenus.tb_Arrange_Orthogonal.Checked Then
                    ' One MNU_ArrangeIsometric call serves both the 2D and the orthogonal starting
                    ' points, and both of their buttons are cleared.
                    FORMMDI.MNU_ArrangeIsometric()
                    FORMMenus.tb_Arrange_2D.Checked = False
                    FORMMenus.tb_Arrange_Orthogonal.Checked = False
                End If

                'sync toolbar
                FORMMenus.tb_Arrange_Isometric.Checked = True

            Case ComponentData.PipeDrawModeEnum.Line

                If FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line Then
                    'toolbar sync
                    FORMMenus.tb_Arrange_2D.Checked = True
                    Exit Select
                End If

                If Not PipeDrawModeWarning() Then
                    'don't change line
                    FORMMenus.tb_Arrange_2D.Checked = False
                    Exit Sub
                End If

                'change the diagram
                If FORMMenus.tb_Arrange_Orthogonal.Checked Then
                    ' Leaving orthogonal or isometric for 2D calls the handler of whichever mode
                    ' is checked. At most one of these blocks is expected to run, because the
                    ' toolbar keeps a single mode checked.
                    FORMMDI.MNU_ArrangeOrthogonal()
                    FORMMenus.tb_Arrange_Orthogonal.Checked = False
                End If
                If FORMMenus.tb_Arrange_Isometric.Checked Then
                    FORMMDI.MNU_ArrangeIsometric()
                    FORMMenus.tb_Arrange_Isometric.Checked = False
                End If

                'sync toolbar
                FORMMenus.tb_Arrange_2D.Checked = True

        End Select

    End Sub

    ''' <summary>
    ''' Returns True immediately in the Base Scenario, where CurrentNumber is 1 or less. In a child
    ''' scenario the user sees the three-choice dialog. Cancel returns False. Switching loads the
    ''' Base Scenario and returns True, so the caller goes on to change the mode in the base.
    ''' Changing now returns True without switching.
    ''' </summary>
    Private Function PipeDrawModeWarning() As Boolean
        'give warning if changing the pipe draw mode in a child - returns true if OK

        If ComponentData.ScenarioMgr.CurrentNumber <= 1 Then
            'in the base, so there is no warning
            PipeDrawModeWarning = True
            Exit Function
        End If

        Dim ScenarioVolatile As Boolean
        Dim msg As String

        ' This is passed as the second argument to UpdateCurrentScenario, which is the same value
        ' RenumberWarning passes as a literal True.
        ScenarioVolatile = True

        On Error GoTo errHandler

        If EXE_Mode Then On Error Resume Next

        Dim ChangePDMForm As New General_RadioButtons_Form

        Dim retval As System.Windows.Forms.DialogResult

        With ChangePDMForm

            .Text = "Pipe Drawing Mode Options"

            .ShowCancel = False
            .ShowRemember = False

            .HelpID = 205

            msg = "It is strongly recommended that you only change the Pipe Drawing Mode in the Base Scenario." _
                        & " You are currently working in a child scenario."

            msg = msg & vbCrLf & vbCrLf & "If you change the Pipe Drawing Mode in a child scenario," _
                        & " the pipe and junction locations may not be consistent when switching to" _
                        & " the Base Scenario or other child scenarios."

            msg = msg & vbCrLf & vbCrLf & "What do you want to do?"

            .LBL_GeneralOptions.Text = msg

            .NumOptions = 3

            .OPT_GeneralOptions_Option1.Text = "Cancel"

            .OPT_GeneralOptions_Option2.Text = "Switch to Base Scenario and change the Pipe Drawing Mode"

            .OPT_GeneralOptions_Option3.Text = "Change the Pipe Drawing Mode now (not recommended)"

            .OPT_GeneralOptions_Option1.Checked = True

            .ArrangeForm(False)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            'show the form
            retval = .ShowDialog()

            If Not retval = Windows.Forms.DialogResult.OK Or ChangePDMForm.OptChosen = 0 Then
                'form will have hidden, so can unload
                PipeDrawModeWarning = False
                Exit Function
            End If

            ' OptChosen 1 is the Switch to Base option. Unlike RenumberWarning, this path returns
            ' True so that ChangePipeDrawMode continues after the switch.
            If ChangePDMForm.OptChosen = 1 Then

                Cursor.Current = Cursors.WaitCursor

                ComponentData.ScenarioMgr.UpdateCurrentScenario(True, ScenarioVolatile, False)

                FORMMDI.ScenarioMgrControl1.TVW_Scenarios.SelectedNode = FORMMDI.ScenarioMgrControl1.TVW_Scenarios.Nodes(0)

                ComponentData.ScenarioMgr.LoadNewScenario(ComponentData.ScenarioMgr.Scenario(1).FullPath, False, False, False)

                FORMMDI.ScenarioMgrControl1.SetScenarioTreeToBase()

                'show warning
                msg = "The Base Scenario is now shown on the Workspace."
                ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)

                Cursor.Current = Cursors.Default
                PipeDrawModeWarning = True
                Exit Function

            Else
                'selected change pipe draw mode setting now
                PipeDrawModeWarning = True
                Exit Function

            End If

        End With

        Exit Function

errHandler:

        ' The result is not assigned here, so it stays at whatever it held when the error
        ' occurred, which is False by default.
        MsgBox(Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Application Error")

    End Function

    ''' <summary>
    ''' Returns True only when the user declines the conversion, which makes ChangePipeDrawMode
    ''' abort the switch to isometric. Returns False when no tee uses AutoArrange or SyncArrange, or
    ''' after the user accepts and every such tee has been set to UserArrange.
    ''' </summary>
    Private Function CheckAnyTeesAutoArrangeBeforeIsometric() As Boolean
        'if any tees are set to automatically arrange, warn and change those
        '   tees to be User-Specified

        Dim i As Integer

        ' Junction indices run from 1 to MaxJctIndex. With MaxJctIndex at 0 the loop body never
        ' runs and the function returns False.
        For i = 1 To MaxJctIndex

            If JctObj(i).JctType = JunctionTypeEnum.TEE_AND_WYE Then

                If JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange _
                            Or JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then

                    ' The prompt is shown once, at the first matching tee. The inner loop then
                    ' handles every matching tee, including ones before and after this index.
                    Dim strmessage As String = "At least one Detailed Tee/Wye junction is set to automatically arrange, but this setting is not available in Isometric Drawing Mode. All Tee/Wyes using this setting will be changed to User-Specified arrangement. Continue?"

                    Dim response As DialogResult = ShowMessage(strmessage, MessageBoxButtons.YesNo, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)

                    If response = DialogResult.Yes Then
                        ' change all tees with auto arrange to user specified
                        For j As Integer = 1 To MaxJctIndex

                            If JctObj(j).JctType = JunctionTypeEnum.TEE_AND_WYE Then

                                If JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange _
                                        Or JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then

                                    ' Both AutoArrange and SyncArrange become UserArrange. Tees
                                    ' already set to UserArrange are left as they are.
                                    JctObj(j).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.UserArrange

                                End If

                            End If

                        Next

                        ' Returning here ends the outer loop too, so the prompt cannot appear a
                        ' second time.
                        Return False

                    Else
                        ' user wants to exit
                        Return True

                    End If

                End If

            End If

        Next

        Return False

    End Function

    Friend Sub MNU_DevChempak()

    End Sub

    Friend Sub MNU_DevChoke()

    End Sub

    Private Sub ABR_Main_Reset(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        On Error GoTo errHandler

        Dim strmessage As String

        If EXE_Mode Then On Error Resume Next

        ' In ViewerVersion nothing further is done.
        If ViewerVersion Then

            Exit Sub

        End If

        Dim strPath = PathObj(12).FileNameAndPath

        ' Err.Number can be non-zero at this point only when EXE_Mode's Resume Next let the path
        ' lookup fail without jumping to errHandler.
        If Err.Number > 0 Then

            strmessage = "Could not reset. Default toolbar file '" & strPath & "' was not found."

        Else

            For i = 1 To 5

            Next i

        End If

Code_Exit:

        Exit Sub

errHandler:

        Resume Code_Exit

    End Sub

    ''' <summary>
    ''' Writes the layout to the INI settings through Write_INI_Layout, then confirms with a
    ''' message.
    ''' </summary>
    Friend Sub MNU_ArrangePrimarySavePositions()

        Call Write_INI_Layout()

        ShowMessage("Primary windows position were saved.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)

    End Sub

    Friend Sub MNU_ArrangePrimarySaveOnExit()

        ' Only flips the toolbar check. The check state itself is the stored setting.
        FORMMenus.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Checked = Not FORMMenus.TB_ARRANGE_PRIMARY_SAVEWINDOWPOSITIONSONEXIT.Checked

    End Sub

    Friend Sub MNU_EditCopyGraphData()

        ' The tab delimiter makes the graph data paste as columns into spreadsheet tools.
        My.Computer.Clipboard.SetText(CopyGraphDataToStr(Nothing, Nothing, vbTab))

    End Sub

    ''' <summary>
    ''' If automated sizing is used anywhere, this opens the optimization view. Otherwise it opens
    ''' the cost report. ShowCST receives False in full-cost mode and True in any other
    ''' costcalcMode.
    ''' </summary>
    Friend Sub MNU_AnalysisOptimization()

        If IsAutomatedSizingUsedAny() Then

            Cursor.Current = Cursors.WaitCursor
            Dim optimizeForm = New CostControl_Form

            optimizeForm.ShowOptimization(Me)

        Else ' cost

            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                Dim costForm = New CostControl_Form
                costForm.ShowCST(Me, False)

            Else
                Dim costForm = New CostControl_Form
                costForm.ShowCST(Me, True)

            End If

        End If

    End Sub

    Friend Sub MNU_ArrangeSort()

        ' The Sort dialog only supports one scenario grouping!
        If OutputData.MultiScenDisplay = 1 Then

            Dim msg As String
            msg = "Multiple-Scenario output cannot be sorted."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If

        Dim aForm = New SortOutput_Form
        aForm.ShowDialog(Me)

    End Sub

    Friend Sub MNU_DatabaseManager()
        ' Edits link databases.

        DBManager()

        'Update the workspace if necessary
        If PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW Then
            ' UndoFlag is reset to EditNone only when the Workspace is the active primary window.
            ' Otherwise it is left alone.
            FORMWorkspace.UndoFlag = editEnum.EditNone
        End If

    End Sub

    ''' <summary>
    ''' Each selected junction is handled by its selection index from 1 to NumSelectedJcts. A
    ''' non-tee gets a message naming its J number and is skipped. A tee is destroyed and then
    ''' created again at the same index nJct, with NDeleted passed to both calls.
    ''' </summary>
    Friend Sub MNU_Dev_TeeBranch()
        'DESCRIPTION: This routine calculates the branch volumes of selected Tee junctions.
        'NOTE:  It does NOT calculate branch volumes of PLUGS.
        'It assumes that selected tees have their Tees data cleared out (arrangement is Auto).

        Dim nJct As Integer

        Cursor.Current = Cursors.WaitCursor

        Dim NDeleted As Integer
        Dim Msg As String

        For i As Integer = 1 To SelectedObjs.NumSelectedJcts

            nJct = SelectedObjs.GetSelectedJct(i)

            If Not JctObj(nJct).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                Msg = "Tee junction not selected as Junction J" & ToSTR(JctObj(nJct).Number)
                ' The wait cursor is dropped while the message box is up and restored for the
                ' remaining junctions.
                Cursor.Current = Cursors.Default
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                Cursor.Current = Cursors.WaitCursor
            Else

                ' "Delete" the junction object
                ComponentData.DestroyJctObject(nJct, True, NDeleted, True)

                ' "Re-create" the junction
                ComponentData.CreateJctObject("", nJct, 1, True, NDeleted)

            End If

            Dim n As Integer = JctObj(nJct).ImageIndex
        Next

        Cursor.Current = Cursors.Default

    End Sub

    Friend Sub MNU_DevHideMenu()
        'Are you sure?
        Dim msg As String
        msg = "Show Sizing Panel?"
        ' ShowMessage's DialogResult.Yes and MsgBoxResult.Yes share the value 6, so this
        ' comparison matches a Yes answer.
        If ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing) = MsgBoxResult.Yes Then
            ANSEnabled = True
            FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork
            ' Yes enables ANS, sets network sizing mode and opens a new sizing panel each time. No
            ' hides the whole Developer menu.
            FORMSizingPanel = New SizingConfigPanel_Form
            FORMSizingPanel.Show()

        Else
            FORMMenus.ts_Developer.Visible = False

        End If

    End Sub

    Friend Sub MNU_DevOpenDOTFile()

        If IsAutomatedSizingUsedAny() Then
        End If

    End Sub

    Friend Sub MNU_DevOptDebug()

        'toggle debugging for different code

        FORMMenus.TB_DEVELOPER_OPT_DEBUGALL.Checked = Not FORMMenus.TB_DEVELOPER_OPT_DEBUGALL.Checked
        OptDebug = 1
        ' After the toggle, OptDebug is 2 when both Debug All and Debug Link Basis are checked,
        ' and 1 otherwise, even when Debug All has just been switched off. For example, with Link
        ' Basis checked and Debug All going from off to on, the result is 2.
        If (FORMMenus.TB_DEVELOPER_OPT_DEBUGALL.Checked And FORMMenus.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Checked) Then
            OptDebug = 2
        End If

    End Sub

    Friend Sub MNU_DevRestartBackup()
    End Sub

    Friend Sub MNU_DevOptDebugLinkBasis()

        FORMMenus.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Checked = Not FORMMenus.TB_DEVELOPER_OPT_DEBUGLINKBASIS.Checked
        ' Toggling Link Basis always sets OptDebug to 2, whichever way the check moved.
        OptDebug = 2

    End Sub

    ''' <summary>
    ''' Copies a bitmap of the active primary window to the clipboard. The Workspace copies only the
    ''' selection plus the labels of selected junction images. The Visual Report copies the whole
    ''' document. The Graph window copies either a single graph image or, for grouped
    ''' multi-objective graphs, a screen capture of the graph area chosen in a dialog.
    ''' </summary>
    Friend Sub MNU_EditCopyGraphics()

        Dim b As AFTBounds
        Dim grect As RectangleF
        Dim obj As GoObject
        Dim viewJct As AFTView_Junction
        Dim labellist As New List(Of AFTDiagramLabel)
        Dim label As AFTDiagramLabel

        Cursor.Current = Cursors.WaitCursor

        Select Case PrimaryWindowActive

            Case PrimaryWindowEnum.WORKSPACE_WINDOW

                With FORMWorkspace.DiagramWS

                    'get the bounds of the selection
                    .AFTBoundsCompute(True)
                    b = .AFTBoundsSelectedAll
                    grect = New RectangleF(b.Left, b.Top, b.Right - b.Left, b.bottom - b.Top)

                    ' The selection is saved into AFTLastSelection and then cleared, so the bitmap
                    ' is built from the saved list rather than the live selection.
                    .AFTSaveSelection()
                    .Selection.Clear()

                    For Each obj In .AFTLastSelection

                        ' For each selected junction image, the label of its parent junction is
                        ' collected so that the copied picture shows the junction's label with it.
                        If TypeOf obj Is AFTDiagramImage Then
                            'get junction attached to selected label
                            viewJct = CType(CType(obj, AFTDiagramImage).ParentNode, AFTView_Junction)
                            labellist.Add(viewJct.AFTLabel)

                        End If
                    Next

                    'now add all the labels to the selectedlist
                    For Each label In labellist
                        .AFTLastSelection.Add(label)
                    Next

                    My.Computer.Clipboard.SetImage(.GetBitmapFromCollection(.AFTLastSelection))

                    ' The saved objects, now including the added labels, become the live selection
                    ' again once the bitmap is on the clipboard.
                    .Selection.AddRange(.AFTLastSelection)
                    .AFTRemoveSelectionHandles()

                End With

            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW

                With FORMVisual.DiagramVR
                    'get the bounds of the scenario
                    .AFTBoundsCompute(True)

                    ' Uses the whole document at scale 1.0 with the bounds computed by
                    ' AFTBoundsCompute just above.
                    My.Computer.Clipboard.SetImage(.GetBitmapFromCollection(.Document, .AFTBoundsAll, 1.0F, True))

                End With

            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                ' The graph goes to the clipboard as a bitmap data object: File > Save Graph As reads
                ' it back, and Mono's clipboard returns a bitmap only under its type's name.

                With FORMGraph.docGraphTiler

                    If .GraphGroup Is Nothing Then
                        'MDI graph
                        If .barAnimate.Visible Then
                            'in animation mode - capture curent cursor in the clipboard image

                            Dim bmpAnimate As Bitmap
                            Dim gr As System.Drawing.Graphics
                            bmpAnimate = FORMGraph.GraphGetImage(Imaging.ImageFormat.Bmp)
                            ' This first clipboard image is replaced by the SetDataObject call
                            ' below, after the animation time label has been drawn onto the same
                            ' bitmap.
                            My.Computer.Clipboard.SetImage(bmpAnimate)
                            gr = gr.FromImage(bmpAnimate)
                            If FORMGraph.TimeLabelShow Then
                                Using fntLabel As New Font(FORMGraph.lblAnimation.Font, FORMGraph.lblAnimation.Font.Style), brLabel As New SolidBrush(Color.Black)
                                    gr.DrawString(FORMGraph.lblAnimation.Text, fntLabel,
                                                brLabel, New Point(FORMGraph.lblAnimation.Location))
                                End Using

                            End If
                            gr.Dispose()

                            ' Passing True keeps the data on the clipboard after the application
                            ' exits.
                            Clipboard.SetDataObject(New DataObject(bmpAnimate), True)

                        Else
                            'not in animation mode
                            Dim bmp As Bitmap
                            bmp = FORMGraph.GraphGetImage(Imaging.ImageFormat.Bmp)
                            Clipboard.SetDataObject(New DataObject(bmp), True)

                        End If

                        Exit Select
                    End If

                End With

                '.GraphGroup MAY exist if the active window is GRAPH if we're dealing with ANS
                With FORMGraph.docGraphTiler
                    ' A multiple-scenario group copies the single current graph image, just like
                    ' the no-group case, and skips the screen capture.
                    If .GraphGroup.MultiScenario Then
                        Dim bmp As Bitmap
                        bmp = FORMGraph.GraphGetImage(Imaging.ImageFormat.Bmp)
                        Clipboard.SetDataObject(New DataObject(bmp), True)
                        Exit Select
                    End If
                End With
                'Multi-Objective Graph - Screenshot
                Dim IGraph As GraphTiler_UC = FORMGraph.docGraphTiler
                ' Multi-objective groups are captured from the screen. The capture starts at the
                ' tiler's client origin converted to screen coordinates and covers its client
                ' size.
                Dim rcGraphRect As Rectangle = IGraph.ClientRectangle
                Dim startPoint As PointF
                startPoint = FORMGraph.docGraphTiler.PointToScreen(New Point(0, 0))

                'Detect if the Toolbar is present -- if it is, then adjust for that.
                '(Because the toolbar isn't part of the rectangle when printing.)
                If IGraph.barAnimate.Visible Then
                    ' For example, with a 30-pixel animation bar the capture starts 30 pixels
                    ' lower and is 30 pixels shorter, so the bar is left out.
                    startPoint.Y = startPoint.Y + IGraph.barAnimate.Height
                    rcGraphRect.Height = rcGraphRect.Height - IGraph.barAnimate.Height

                End If

                ' PrintPReview is switched on and the panel is repainted with DoEvents before the
                ' capture, then switched off and repainted again afterwards.
                FORMGraph.PrintPReview = True
                FORMGraph.pnlMultiGraph.Invalidate()
                Application.DoEvents()
                'Take a snapshot of the graph area of the screen.  (The image must contain the windows scalling factor
                'so it is pixel for pixel what PrintDocument will give the print driver to draw).
                Dim bmpGraphArea As New Bitmap(rcGraphRect.Width, rcGraphRect.Height, Imaging.PixelFormat.Format32bppRgb)
                Dim grGraphImageArea As System.Drawing.Graphics = grGraphImageArea.FromImage(bmpGraphArea)
                ' CopyFromScreen copies whatever pixels are on screen at that spot, so the graph
                ' panel must be visible and not covered when this runs.
                grGraphImageArea.CopyFromScreen(startPoint.X, startPoint.Y, 0, 0, rcGraphRect.Size, CopyPixelOperation.SourceCopy)
                grGraphImageArea.Dispose()
                Application.DoEvents()
                FORMGraph.PrintPReview = False
                'Refresh the screen back to its proper size
                FORMGraph.pnlMultiGraph.Invalidate()

                ' The screen capture is taken before this dialog opens. Picking option 0 discards
                ' it and copies GraphGetImage's single graph instead.
                Dim ogGraphOptions As New General_RadioButtons_Form
                ogGraphOptions.Text = "Graph Copy Image Options"

                ogGraphOptions.LBL_GeneralOptions.Text = "How would you like to copy multiple graph images?"
                ogGraphOptions.NumOptions = 2
                ogGraphOptions.OPT_GeneralOptions_Option1.Text = "Copy the currently selected graph image"
                ogGraphOptions.OPT_GeneralOptions_Option2.Text = "Copy all graphs in group as displayed as a single image."
                ogGraphOptions.OPT_GeneralOptions_Option1.Checked = True
                ogGraphOptions.ArrangeForm(False)
                If ogGraphOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Select Case ogGraphOptions.OptChosen
                        Case 0
                            Dim bmp As Bitmap = FORMGraph.GraphGetImage(Imaging.ImageFormat.Bmp)
                            Clipboard.SetDataObject(New DataObject(bmp), True)
                            Return
                        Case 1
                            ' OptChosen 1 copies the captured group image. Like every other path
                            ' except Return, it then reaches the cursor reset at the end.
                            Clipboard.SetDataObject(New DataObject(bmpGraphArea), True)

                    End Select
                Else
                    Return
                End If

        End Select

        Cursor.Current = Cursors.Default

    End Sub

    Friend Sub MNU_EditCreateAnnotation()
        ' Toggles annotate mode off when it is on. Any other mode switches to annotate.
        If FORMVisual.VisualReportMode = visualReportModeEnum.visualreportModeAnnotate Then
            FORMVisual.VisualReportMode = visualReportModeEnum.visualreportModeNone
        Else
            FORMVisual.VisualReportMode = visualReportModeEnum.visualreportModeAnnotate
        End If
    End Sub

    ''' <summary>
    ''' On OK, a copy of the selection bounds is saved first. With Increment checked, the selection
    ''' is handed to WorkspaceCut and the diagram is centered on the form's stored original
    ''' location. Without it, WorkspaceCopy is used. Both paths finish with MNU_EditPaste without an
    ''' offset.
    ''' </summary>
    Friend Sub MNU_EditDuplicateSpecial()

        Dim ogDupSpecial As New DuplicateSpecial_Form

        ' ShowDupSpecial runs before ShowDialog, and the modal dialog opens only from the
        ' ShowDialog call.
        ogDupSpecial.ShowDupSpecial()

        If ogDupSpecial.ShowDialog() = Windows.Forms.DialogResult.OK Then

            FORMWorkspace.DiagramWS.AFTBoundsCompute(True)
            ' The bounds are copied before WorkspaceCut or WorkspaceCopy changes the selection.
            LastCopySelectionBounds = FORMWorkspace.DiagramWS.AFTBoundsSelectedAll.Copy()

            If ogDupSpecial.CHK_Increment.Checked Then

                WorkspaceCut(False, True)

                ' OriginalLocation is set after WorkspaceCut and before the paste, so the pasted
                ' objects use the location the dialog stored.
                WorkspacePrePasteObject.OriginalLocation = ogDupSpecial.OrignalLocation

                '  center the item where original location stored
                FORMWorkspace.DiagramWS.AFTSetCenter(AFTDiagram.AFTSetCenterEnum.Point, ogDupSpecial.OrignalLocation)

            Else

                WorkspaceCopy()

            End If

            '  keep steady until user actually moves
            MNU_EditPaste(ProcessClipStrOffsetEnum.none)

        End If

    End Sub

    ''' <summary>
    ''' Runs each time the File menu pops up, so the seven save, import, merge, background and
    ''' password items always follow the current read-only lock state.
    ''' </summary>
    Private Sub HandleReadOnlyFileMenu() Handles ts_File.Popup

        'set file menu properly

        If ComponentData.Lock.GetIsReadOnly Then
            tb_File_save.Enabled = False
            tb_File_saveas.Enabled = False
            tb_File_Excel_Import.Enabled = False
            tb_File_merge.Enabled = False
            tb_File_ImportModel.Enabled = False
            tb_File_LoadBackground.Enabled = False
            tb_File_password.Enabled = False

        Else
            tb_File_save.Enabled = True
            tb_File_saveas.Enabled = True
            tb_File_Excel_Import.Enabled = True
            tb_File_merge.Enabled = True
            tb_File_ImportModel.Enabled = True
            tb_File_LoadBackground.Enabled = True
            tb_File_password.Enabled = True
        End If

    End Sub

    Friend Sub MNU_EditGroupCreate()
        ' With no pipes and no junctions, MaxPipeIndex + MaxJctIndex is 0 and the group manager is
        ' never opened.
        If MaxPipeIndex + MaxJctIndex = 0 Then
            Dim msg As String
            msg = "There are no pipes or junctions for a group."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Exit Sub
        End If

        Dim grpForm = New GroupMgr_Form
        ' True and grouptypeEnum.None are passed to SetUpGroupManagerForm, and the form's
        ' DialogResult is read after that call returns.
        grpForm.SetUpGroupManagerForm(True, Group_Cls.grouptypeEnum.None)

        If Not grpForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

    End Sub

End Class
