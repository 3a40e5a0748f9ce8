' Handles the graph-data form's selection buttons, radio options and unit combo boxes, turning
' each click into a change of checked items, visible time controls or units, and then flagging
' what the graph must redo. Selection handlers snapshot the current checks with
' StoreListSelections or StoreGridSelections, apply the change, then compare with
' CheckListSelectionChanged or CheckGridSelectionChanged, and they do so only while DirtySet is
' still False; the solutions list sets DirtySet outright. Unit combos set DirtyBottomTitle for X
' units and DirtyLeftTitle for Y units, and most then call ValidateMe. The slurry X-unit handler
' derives the operating point, the Vsm point and a start/end range from the shared Slurry values.
' Option Compare Text makes every string comparison here ignore case, including the Select Case on
' flow parameter names.
Option Compare Text

Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Header
Imports DevExpress.Data
Imports DevExpress.Utils.Diagnostics
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon.Internal
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraSpreadsheet.Model
Imports ParametricDataDotNetStandard
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region "Select list Button Clicks"
    ''' <summary>
    ''' The All, None, Special, Workspace and Invert handlers for the XTS list differ only in the
    ''' mode they pass to SelectList: 0, 1, 4, 3 and 2 respectively. The snapshot must be taken
    ''' before SelectList changes the checks, because CheckListSelectionChanged compares against it
    ''' afterwards. Once DirtySet is True, both steps are skipped because the set is already marked
    ''' as needing a rebuild.
    ''' </summary>
    Private Sub BTN_SelectListTransientXTS_All_Click(sender As Object, e As EventArgs) Handles btn_XTSObjects_All.Click
        If Not DirtySet Then StoreListSelections(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)

        ' The third SelectList argument is False only when the selected XTS type is pipe
        ' transient, and True for every other type.
        If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
            SelectList(0, chklst_XTSObjects, False)
        Else
            SelectList(0, chklst_XTSObjects, True)
        End If
        If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)
        ' Clearing SelectedIndex removes the row highlight without touching the checked states
        ' just set.
        chklst_XTSObjects.SelectedIndex = -1
    End Sub
    Private Sub BTN_SelectListTransientXTS_None_Click(sender As Object, e As EventArgs) Handles btn_XTSObjects_None.Click
        If Not DirtySet Then StoreListSelections(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)

        If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
            SelectList(1, chklst_XTSObjects, False)
        Else
            SelectList(1, chklst_XTSObjects, True)
        End If
        If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)
        chklst_XTSObjects.SelectedIndex = -1
    End Sub
    Private Sub BTN_SelectListTransientXTS_Special_Click(sender As Object, e As EventArgs) Handles btn_XTSObjects_Special.Click
        If Not DirtySet Then StoreListSelections(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)

        If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
            SelectList(4, chklst_XTSObjects, False)
        Else
            SelectList(4, chklst_XTSObjects, True)
        End If
        If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)
        chklst_XTSObjects.SelectedIndex = -1
    End Sub
    Private Sub BTN_SelectListTransientXTS_Workspace_Click(sender As Object, e As EventArgs) Handles btn_XTSObjects_Workspace.Click
        If Not DirtySet Then StoreListSelections(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)

        If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
            SelectList(3, chklst_XTSObjects, False)
        Else
            SelectList(3, chklst_XTSObjects, True)
        End If
        If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)
        chklst_XTSObjects.SelectedIndex = -1
    End Sub
    Private Sub BTN_SelectListTransientXTS_Invert_Click(sender As Object, e As EventArgs) Handles btn_XTSObjects_Invert.Click
        If Not DirtySet Then StoreListSelections(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)

        If cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value = objtypesEnum.objtypePipeTransient Then
            SelectList(2, chklst_XTSObjects, False)
        Else
            SelectList(2, chklst_XTSObjects, True)
        End If
        If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_XTSObjects, NumSelectedObjects, SelectedObjects)
        chklst_XTSObjects.SelectedIndex = -1
    End Sub
    ''' <summary>
    ''' Column 0 of the forces grid holds the check boxes and row 0 is the header, so the range runs
    ''' from row 1 to Rows - 1. The Rows &gt; 1 test stops a header-only grid from getting the
    ''' reversed range 1 to 0.
    ''' </summary>
    Private Sub BTN_SelectGridPair_None_Click(sender As Object, e As EventArgs) Handles btn_SelectGridPair_None.Click
        Dim Index As Integer = 0
        With GRD_ForcesGraphData
            If .Rows > 1 Then .Cell(CellPropertySettings.flexcpChecked, 1, Index, .Rows - 1, Index) = CellCheckedSettings.flexUnchecked
        End With

        ' SetForceCheckList runs after every change to the grid's checks, so whatever it builds
        ' from them follows the new state.
        SetForceCheckList()
    End Sub
    Private Sub BTN_SelectGridPair_Invert_Click(sender As Object, e As EventArgs) Handles btn_SelectGridPair_Invert.Click
        Dim i As Integer
        Dim Index As Integer = 0
        With GRD_ForcesGraphData
            ' Each row is flipped on its own, and with only a header row (Rows = 1) the loop runs
            ' zero times. A row whose state is anything other than checked ends up checked.
            For i = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, i, Index, i, Index) = CellCheckedSettings.flexChecked Then
                    .Cell(CellPropertySettings.flexcpChecked, i, Index, i, Index) = CellCheckedSettings.flexUnchecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, i, Index, i, Index) = CellCheckedSettings.flexChecked
                End If
            Next i
        End With

        SetForceCheckList()
    End Sub
    Private Sub BTN_SelectGridPair_All_Click(sender As Object, e As EventArgs) Handles btn_SelectGridPair_All.Click
        Dim Index As Integer = 0
        With GRD_ForcesGraphData
            If .Rows > 1 Then .Cell(CellPropertySettings.flexcpChecked, 1, Index, .Rows - 1, Index) = CellCheckedSettings.flexChecked
        End With
        SetForceCheckList()
    End Sub
    Private Sub BTN_SelectListGradeline_Workspace_Click(sender As Object, e As EventArgs) Handles btn_GradelineSelectList_Workspace.Click
        ' Profile path type 0 keeps the pipes in the check list and type 1 keeps them in column 0
        ' of GRD_GradelinePipes, so each case uses the matching store-and-compare pair. Any other
        ' index does nothing.
        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
                SelectList(3, chklst_GradelinePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)

            Case 1
                If Not DirtySet Then StoreGridSelections(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
    End Sub
    Private Sub BTN_SelectListGradeline_None_Click(sender As Object, e As EventArgs) Handles btn_GradelineSelectList_None.Click

        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
                SelectList(1, chklst_GradelinePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)

            Case 1
                If Not DirtySet Then StoreGridSelections(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
                With GRD_GradelinePipes
                    ' The rows are unchecked between the snapshot and the comparison, so
                    ' CheckGridSelectionChanged sees the difference.
                    .Cell(CellPropertySettings.flexcpChecked, 1, 0, .Rows - 1, 0) = CellCheckedSettings.flexUnchecked
                End With
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
    End Sub
    Private Sub BTN_SelectListGradeline_Special_Click(sender As Object, e As EventArgs) Handles btn_GradelineSelectList_Special.Click
        Select Case cmb_ProfilePathType.SelectedIndex
            Case 0
                If Not DirtySet Then StoreListSelections(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)
                SelectList(4, chklst_GradelinePipes, False)
                If Not DirtySet Then DirtySet = CheckListSelectionChanged(chklst_GradelinePipes, NumSelectedObjects, SelectedObjects)

            Case 1
                If Not DirtySet Then StoreGridSelections(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
                If Not DirtySet Then DirtySet = CheckGridSelectionChanged(GRD_GradelinePipes, 0, NumSelectedObjects, SelectedObjects, True)
        End Select
    End Sub
    Private Sub BTN_SelectListSelected_All_Click(sender As Object, e As EventArgs) Handles btn_SolutionsComponentsSelectListSelected_All.Click
        Dim ShowNotes As Boolean
        ' Filter index 1 sets the third SelectList argument, named ShowNotes here, to True; any
        ' other index, including -1, sets it to False.
        If cmb_SolutionsComponentsFilter.SelectedIndex = 1 Then
            ShowNotes = True
        Else
            ShowNotes = False
        End If
        SelectList(0, chklst_SolutionsComponents, ShowNotes)
        ' Unlike the XTS and gradeline lists, this list takes no snapshot and makes no comparison,
        ' so any button press marks the set dirty even when no check changed.
        DirtySet = True
    End Sub
    Private Sub BTN_SelectListSelected_None_Click(sender As Object, e As EventArgs) Handles btn_SolutionsComponentsSelectListSelected_None.Click
        Dim ShowNotes As Boolean
        If cmb_SolutionsComponentsFilter.SelectedIndex = 1 Then
            ShowNotes = True
        Else
            ShowNotes = False
        End If
        SelectList(1, chklst_SolutionsComponents, ShowNotes)
        DirtySet = True
    End Sub
    Private Sub BTN_SelectListSelected_Special_Click(sender As Object, e As EventArgs) Handles btn_SolutionsComponentsSelectListSelected_Special.Click
        Dim ShowNotes As Boolean
        If cmb_SolutionsComponentsFilter.SelectedIndex = 1 Then
            ShowNotes = True
        Else
            ShowNotes = False
        End If
        SelectList(4, chklst_SolutionsComponents, ShowNotes)
        DirtySet = True
    End Sub
    Private Sub BTN_SelectListSelected_Workspace_Click(sender As Object, e As EventArgs) Handles btn_SolutionsComponentsSelectListSelected_Workspace.Click
        Dim ShowNotes As Boolean
        If cmb_SolutionsComponentsFilter.SelectedIndex = 1 Then
            ShowNotes = True
        Else
            ShowNotes = False
        End If
        SelectList(3, chklst_SolutionsComponents, ShowNotes)
        DirtySet = True
    End Sub
    Private Sub BTN_SelectListSelected_Invert_Click(sender As Object, e As EventArgs) Handles btn_SolutionsComponentsSelectListSelected_Invert.Click
        Dim ShowNotes As Boolean
        If cmb_SolutionsComponentsFilter.SelectedIndex = 1 Then
            ShowNotes = True
        Else
            ShowNotes = False
        End If
        SelectList(2, chklst_SolutionsComponents, ShowNotes)
        DirtySet = True
    End Sub
#End Region

#Region "Option Button Clicks"
    Private Sub OPT_StartStopTimeXTSObject_AllTimes_CheckedChanged(sender As Object, e As EventArgs) Handles opt_XTSTimeRange_AllTimes.CheckedChanged
        ' CheckedChanged fires on the button being unchecked as well as on the one being checked,
        ' so each handler acts only on the checked side. Without this, the two handlers of a pair
        ' would undo each other.
        If Not opt_XTSTimeRange_AllTimes.Checked Then Exit Sub
        tl_XTSTimes.Enabled = False
        tl_XTSTimes.Visible = False
        lbl_XTSTimes.Visible = False
        ValidateMe()

    End Sub
    Private Sub OPT_StartStopTimeXTSObject_UserSpecified_CheckedChanged(sender As Object, e As EventArgs) Handles opt_XTSTimeRange_UserSpecified.CheckedChanged
        If Not opt_XTSTimeRange_UserSpecified.Checked Then Exit Sub
        tl_XTSTimes.Enabled = True
        tl_XTSTimes.Visible = True
        lbl_XTSTimes.Visible = True
        ' Only an empty box is filled, so values the user typed survive toggling the option. The
        ' stored StartTime or StopTime is multiplied by GetConversionFactor, which converts from
        ' the stored TimeUnits to the unit chosen in cmb_XTSXUnits, so the default appears in the
        ' graph's X units.
        If String.IsNullOrEmpty(txt_XTSTimeRangeStart.Text) Then txt_XTSTimeRangeStart.Text = ToSTR(ComponentData.TransientControl.StartTime * GetConversionFactor(24, ComponentData.TransientControl.TimeUnits, cmb_XTSXUnits.RENVEVIAListSelectedNameText()))
        If String.IsNullOrEmpty(txt_XTSTimeRangeStop.Text) Then txt_XTSTimeRangeStop.Text = ToSTR(ComponentData.TransientControl.StopTime * GetConversionFactor(24, ComponentData.TransientControl.TimeUnits, cmb_XTSXUnits.RENVEVIAListSelectedNameText()))

        ValidateMe()
    End Sub
    Private Sub OPT_StartStopTimeForce_AllTimes_CheckedChanged(sender As Object, e As EventArgs) Handles opt_StartStoptimeForce_AllTimes.CheckedChanged
        If Not opt_StartStoptimeForce_AllTimes.Checked Then Exit Sub
        tl_ForcesTimes.Visible = False
        lbl_ForcesTimes.Visible = False
        tl_ForcesTimes.Enabled = False
        lbl_ForcesTimes.Enabled = False
        ' The forces pair calls ResizeMe instead of ValidateMe, so the form layout is recalculated
        ' after the time controls are hidden or shown.
        ResizeMe()

    End Sub
    Private Sub OPT_StartStopTimeForce_UserSpecified_CheckedChanged(sender As Object, e As EventArgs) Handles opt_StartStoptimeForce_UserSpecified.CheckedChanged
        If Not opt_StartStoptimeForce_UserSpecified.Checked Then Exit Sub
        tl_ForcesTimes.Visible = True
        lbl_ForcesTimes.Visible = True
        tl_ForcesTimes.Enabled = True
        lbl_ForcesTimes.Enabled = True
        ' This uses the same defaulting as the XTS times, but converts into the unit chosen in
        ' cmb_XUnits_Forces.
        If String.IsNullOrEmpty(txt_StartTimeForce.Text) Then txt_StartTimeForce.Text = ToSTR(ComponentData.TransientControl.StartTime * GetConversionFactor(24, ComponentData.TransientControl.TimeUnits, cmb_XUnits_Forces.RENVEVIAListSelectedNameText()))
        If String.IsNullOrEmpty(txt_Stoptimeforce.Text) Then txt_Stoptimeforce.Text = ToSTR(ComponentData.TransientControl.StopTime * GetConversionFactor(24, ComponentData.TransientControl.TimeUnits, cmb_XUnits_Forces.RENVEVIAListSelectedNameText()))
        ResizeMe()
    End Sub
    Private Sub OPT_DisplayPairs_ShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles opt_DisplayPairs_ShowAll.CheckedChanged
        If Not opt_DisplayPairs_ShowAll.Checked Then Exit Sub
        ' The last argument is False for Show all and True for Show applied; column 0 is the same
        ' check column the pair buttons set.
        HideGridUncheckedRows(GRD_ForcesGraphData, 0, False)

    End Sub
    Private Sub OPT_DisplayPairs_ShowApplied_CheckedChanged(sender As Object, e As EventArgs) Handles opt_DisplayPairs_ShowApplied.CheckedChanged
        If Not opt_DisplayPairs_ShowApplied.Checked Then Exit Sub
        HideGridUncheckedRows(GRD_ForcesGraphData, 0, True)

    End Sub

#End Region

#Region "Combo Box SelectedIndexChanged"
    Private Sub CMB_XUnits_PumpVsSystem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_PvSXUnits.SelectedIndexChanged
        ' The bottom title is marked before the guard, so it is flagged even when the unit list
        ' has not been loaded.
        DirtyBottomTitle = True
        If cmb_PvSXUnits.RENVEVIAList Is Nothing Then Exit Sub

        ' Flow data is recomputed before each list box is reloaded, so the lists show values in
        ' the newly chosen units.
        UpdatePumpFlowData()
        UpdatePumpListBox()
        UpdateControlValveFlowData()
        UpdateControlValveListBox()
        ' When the panel's option index is 0, the automatic-range handler is called directly to
        ' recompute the flow range in the new units; other option indexes keep the current range.
        If GetOptionGD(pnl_PvSFlowRange) = 0 Then opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New System.EventArgs())
        lbl_PvSFlowStartUnits.Text = cmb_PvSXUnits.RENVEVIAListSelectedNameText()
        ValidateMe()
    End Sub
    Private Sub CMB_XUnits_SystemCurve_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SystemXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        UpdateSystemJctFlowData()
        Load_SystemJctsIntoList()
        LBL_SystemFlowUnits.Text = cmb_SystemXUnits.RENVEVIAListSelectedNameText()
        ValidateMe()
    End Sub
    Private Sub CMB_YUnits_EGLProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_GradelineYUnits.SelectedIndexChanged
        ValidateMe()
        DirtyLeftTitle = True
    End Sub
    Private Sub CMB_XUnits_EGLProfile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_GradelineXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_YUnits_Forces_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_YUnits_Forces.SelectedIndexChanged
        DirtyLeftTitle = True
    End Sub
    Private Sub CMB_XUnits_Forces_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_XUnits_Forces.SelectedIndexChanged
        DirtyBottomTitle = True

    End Sub
    Private Sub CMB_XUnits_ProfilePath_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ProfileXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        ValidateMe()
    End Sub
    Private Sub cmb_ProfileYUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_ProfileYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_YUnits_PumpVsSystem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_PvSYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_YUnits_SlurrySystem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SlurryYUnits.SelectedIndexChanged
        ValidateMe()
        DirtyLeftTitle = True
    End Sub
    Private Sub CMB_YUnits_Solutions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SolutionsYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_XUnits_Solutions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SolutionsXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_YUnits_SystemCurve_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SystemYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_YUnits_XTS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_XTSYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
        ValidateMe()
        ' The XTS unit combos also mark the data set dirty, which no other unit combo in this
        ' region does.
        DirtySet = True
    End Sub
    Private Sub CMB_XUnits_XTS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_XTSXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        ValidateMe()
        DirtySet = True
    End Sub
    Private Sub CMB_YUnits_TransientPipe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_TransientPipeYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
    End Sub
    Private Sub CMB_XUnits_TransientPipe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_TransientPipeXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        ' The pipe time-range handler is reused with Nothing for both sender and e, so that
        ' handler must not read either argument.
        OPT_StartStopTimePipe_UserSpecified_CheckedChanged(Nothing, Nothing)
    End Sub
    Private Sub CMB_YUnits_TransientJct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_TransientJunctionsYUnits.SelectedIndexChanged
        DirtyLeftTitle = True
        ValidateMe()
    End Sub
    Private Sub CMB_XUnits_TransientJct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_TransientJunctionsXUnits.SelectedIndexChanged
        DirtyBottomTitle = True
        ' As with the pipe combo, the junction time-range handler is called with Nothing for both
        ' arguments.
        OPT_StartStopTimeJct_UserSpecified_CheckedChanged(Nothing, Nothing)
    End Sub
    Private Sub cmb_XUnits_SlurrySystem_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmb_SlurryXUnits.DrawItem
        ' The background is drawn first, so the selection highlight is repainted even when e.Index
        ' is -1 and there is no item to draw.
        e.DrawBackground()
        If e.Index = -1 Then
            Exit Sub
        Else
            ' While the inverse-time label is visible, each unit name is drawn with ^-1 appended,
            ' so an item named s reads s^-1. The text is drawn in black from the item's top-left
            ' corner.
            If lbl_SlurryInverseTime.Visible Then
                e.Graphics.DrawString(cmb_SlurryXUnits.Items(e.Index).name & "^-1", e.Font, Brushes.Black, e.Bounds.Location)
            Else
                e.Graphics.DrawString(cmb_SlurryXUnits.Items(e.Index).name, e.Font, Brushes.Black, e.Bounds.Location)
            End If
        End If
    End Sub
    Private Sub CMB_XUnits_SlurrySystem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SlurryXUnits.SelectedIndexChanged
        Dim FromFlow As Single
        Dim ToFlow As Single
        Dim ToFlowStr As String
        Dim FromFlowStr As String

        Dim FlowParameter As String
        DirtyBottomTitle = True
        If cmb_SlurryXUnits.SelectedIndex = -1 Then Exit Sub
        lbl_SlurryStart.Text = cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText

        'First the text labels
        FlowParameter = cmb_SlurryFlowParameter.RENVEVIAListSelectedNameText
        ' FromFlow is the operating point taken from SlurryMdot, SlurryV or SlurryQ, and ToFlow is
        ' the same quantity scaled by SlurryVsm / SlurryV. A parameter name that matches no case
        ' leaves both values at 0.
        Select Case FlowParameter
            Case "Mass Flowrate"
                FromFlow = SlurryMdot
                ' Each stored value is multiplied by the factor returned for the selected unit
                ' name; the three -1 arguments are passed unchanged.
                FromFlow = FromFlow * Convert_from_lbm_s(cmb_SlurryXUnits.RENVEVIAListSelectedNameText(), -1, -1, -1)
                ToFlow = (SlurryVsm / SlurryV) * SlurryMdot
                ToFlow = ToFlow * Convert_from_lbm_s(cmb_SlurryXUnits.RENVEVIAListSelectedNameText(), -1, -1, -1)
            Case "Velocity"
                FromFlow = SlurryV
                FromFlow = FromFlow * Convert_From_FPS(cmb_SlurryXUnits.RENVEVIAListSelectedNameText())
                ToFlow = SlurryVsm
                ToFlow = ToFlow * Convert_From_FPS(cmb_SlurryXUnits.RENVEVIAListSelectedNameText())
            Case "Volumetric Flowrate"
                FromFlow = SlurryQ
                FromFlow = FromFlow * Convert_From_CFS(cmb_SlurryXUnits.RENVEVIAListSelectedNameText())
                ToFlow = (SlurryVsm / SlurryV) * SlurryQ
                ToFlow = ToFlow * Convert_From_CFS(cmb_SlurryXUnits.RENVEVIAListSelectedNameText())
            Case "8V/D"
                ' 8V/D has units of inverse time, so the per-second value is divided by the
                ' seconds conversion instead of multiplied by it, and the start label gets ^-1 to
                ' match.
                FromFlow = (8 * SlurryV / SlurryID)
                FromFlow /= Convert_From_seconds(cmb_SlurryXUnits.RENVEVIAListSelectedNameText())
                ToFlow = (8 * SlurryVsm / SlurryID)
                ToFlow /= Convert_From_seconds(cmb_SlurryXUnits.RENVEVIAListSelectedNameText())
                lbl_SlurryStart.Text = lbl_SlurryStart.Text & "^-1"
        End Select
        FromFlowStr = FormattedNumber(FromFlow, FromFlow, FromFlow, 4)
        ToFlowStr = FormattedNumber(ToFlow, ToFlow, ToFlow, 4)
        lbl_SlurryOperatingPoint.Text = FromFlowStr & " " & cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText()
        lbl_SlurryVsm.Text = ToFlowStr & " " & cmb_SlurryXUnits.RENVEVIAListSelectedNameDisplayText
        ' The axis range is built around both points. When the operating point is below the Vsm
        ' point, the two go through SwapSingle so that FromFlow holds the larger. The lower end
        ' then gets a 5% margin if it is already under 75% of the upper end, or a 25% margin
        ' otherwise, and the upper end is doubled. Example: From 2 and To 5 become To 2 and From
        ' 5; since 2 < 3.75, To becomes 1.9 and From becomes 10.
        If FromFlow < ToFlow Then
            SwapSingle(ToFlow, FromFlow)
            If ToFlow < 0.75 * FromFlow Then
                ToFlow = ToFlow * 0.95
            Else
                ToFlow = ToFlow * 0.75
            End If
            FromFlow = FromFlow * 2
        Else
            ' The ratio is taken only when ToFlow is positive, which avoids dividing by zero.
            ' Example: From 5 and To 4.5 give a ratio of 1.11 < 1.25, so From becomes 6.75, then
            ' To becomes 3.375 and From becomes 8.1. With To 0 and From 5, the range is 0 to 6.
            If ToFlow > 0 Then
                If FromFlow / ToFlow < 1.25 Then FromFlow = ToFlow * 1.5
            End If
            ToFlow = ToFlow * 0.75
            FromFlow = FromFlow * 1.2
        End If
        ' The lower end goes into the start box and the upper end into the end box, each formatted
        ' by FormattedNumber with 4 as its last argument.
        txt_SlurryStart.Text = FormattedNumber(ToFlow, ToFlow, ToFlow, 4)
        txt_SlurryEnd.Text = FormattedNumber(FromFlow, FromFlow, FromFlow, 4)
        ValidateMe()
    End Sub

#End Region

#Region "Combo Box DropDownClosed"
    Private Sub cmb_XTSParameterFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_XTSParameterFilter.SelectedIndexChanged
        ' The value of the selected XTS type decides which output parameters are loaded; a
        ' negative value stops the handler before either list is touched.
        Dim ParameterType As ComponentData.objtypesEnum = cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value
        'added to get rid of exception bad cast "-1 is not in ... enumiration
        If ParameterType < 0 Then Exit Sub
        ' Y and Y2 are filled with the same parameter list, and Y2 then gets an extra (none) item
        ' at index 0.
        LoadOutputParametersIntoList(cmb_XTSParameterY, ParameterType, True, False)

        LoadOutputParametersIntoList(cmb_XTSParameterY2, ParameterType, True, False)
        'adding a  blank item to the Y2 list
        cmb_XTSParameterY2.RENVEVIAList.Insert(0, New AFTListItem("(none)", -1))
        ' The -1 passed here is the same value given to the (none) item inserted just above.
        cmb_XTSParameterY2.RENVEVIAListSetSelectedItem(-1, True)

        LoadXTSParameters(cmb_XTSParameterY)

        ValidateMe()

        ' Any filter change marks the set dirty, whether or not the reloaded lists differ from
        ' before.
        DirtySet = True
    End Sub

#End Region

#Region "Button Clicks or Checked Changed Events"
    Private Sub Btn_showclick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim b As Boolean

        ' BuildGraph is called with an empty string. Only when it returns True is FORMMDI set
        ' TopMost and then released, which raises it above other windows without leaving it pinned
        ' on top.
        b = BuildGraph("")
        If b = True Then
            FORMMDI.TopMost = True
            FORMMDI.TopMost = False
        End If

    End Sub

#End Region

End Class
