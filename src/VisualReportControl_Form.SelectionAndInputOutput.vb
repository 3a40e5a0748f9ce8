' Event handlers for the visual report form. They edit the color map, check, clear or invert rows
' in the parameter and display grids, and switch the form between input, output, transient and
' animate modes. They also set the comparison operator label, reset parts of the scenario's visual
' data to its parent, and filter the pipe and junction display grids. Handlers share form state:
' LoadFlag suppresses reloads, InOutType selects the current mode, and ActiveMap, NumMaps and the
' three parallel ColorMap arrays hold the color map. Option Compare Text makes = and <> string
' tests case-insensitive, but not String methods such as Contains or IndexOf.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class VisualReportControl_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the color map entry at ActiveMap by shifting every later entry down one slot in all
    ''' three parallel arrays, which hold entries at indices 1 to NumMaps. For example, with NumMaps
    ''' = 3 and ActiveMap = 1, entries 2 and 3 move to slots 1 and 2, NumMaps becomes 2, and the
    ''' arrays are trimmed to upper bound 2.
    ''' </summary>
    Private Sub BTN_RemoveColor_RemoveSetting_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RemoveColor_RemoveSetting.Click

        ' Each settings edit in this file begins by clearing CHK_DB.
        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        ' ActiveMap is -1 when no entry is picked, and it is set back to -1 after each removal
        ' below.
        If ActiveMap < 0 Then
            ShowMessage("No map color/value selected yet. Please click on a color or value to select it.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        For i = ActiveMap + 1 To NumMaps
            ColorMapValue(i - 1) = ColorMapValue(i)
            ColorMapOperator(i - 1) = ColorMapOperator(i)
            ColorMapColor(i - 1) = ColorMapColor(i)
        Next i
        NumMaps = NumMaps - 1
        ' Grid row numbers match array indices, so RemoveItem(ActiveMap) drops the row for the
        ' entry just removed. When the last entry goes, the grid is rebuilt through
        ' SetupColorMapGrid instead, and the arrays are not resized.
        If NumMaps > 0 Then
            ReDim Preserve ColorMapValue(NumMaps)
            ReDim Preserve ColorMapOperator(NumMaps)
            ReDim Preserve ColorMapColor(NumMaps)
            GRD_ColorMap.RemoveItem(ActiveMap)
        Else
            SetupColorMapGrid()
        End If
        ActiveMap = -1
        ' Moves the grid cursor to the top-left cell, in step with ActiveMap being cleared just
        ' above.
        GRD_ColorMap.Select(0, 0)
        ' Called after ActiveMap is reset, so it sees that nothing is selected.
        EnableOrDisableButtons()


    End Sub

    ''' <summary>
    ''' Checks every row, including group header rows, unlike the Invert handler, which leaves
    ''' headers alone in its first pass.
    ''' </summary>
    Private Sub BTN_SelectPipeParameters_All_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectPipeParameters_All.Click

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        Dim i As Integer

        For i = 0 To GRD_PipeResults.Rows - 1
            GRD_PipeResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
        Next i

    End Sub

    ''' <summary>
    ''' Runs in two passes. The first flips each non-header row, where a header is marked by RowData
    ''' "0". The second recomputes each header's box with SetGroupHeaderCheckBox, which has to come
    ''' after all child rows have changed.
    ''' </summary>
    Private Sub BTN_SelectPipeParameters_Invert_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectPipeParameters_Invert.Click

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        Dim i As Integer

        For i = 0 To GRD_PipeResults.Rows - 1
            ' With Option Strict Off, RowData is compared with "0" as a string, so any header must
            ' store exactly that value.
            If GRD_PipeResults.RowData(i) = "0" Then
                ' Do not change state of group headers
            ElseIf GRD_PipeResults.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                GRD_PipeResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
            Else
                GRD_PipeResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
            End If
        Next i
        ' Headers are refreshed only after the whole first loop, so each one sees the final state
        ' of its children.
        For i = 0 To GRD_PipeResults.Rows - 1
            If (GRD_PipeResults.RowData(i) = "0") Then SetGroupHeaderCheckBox(GRD_PipeResults, i)
        Next i
    End Sub

    ''' <summary>
    ''' Clears every row, headers included.
    ''' </summary>
    Private Sub BTN_SelectPipeParameters_None_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectPipeParameters_None.Click

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        Dim i As Integer

        For i = 0 To GRD_PipeResults.Rows - 1
            GRD_PipeResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
        Next i

    End Sub

    ''' <summary>
    ''' Junction counterpart of the pipe All handler. It checks all rows, group headers included.
    ''' </summary>
    Private Sub BTN_SelectJctParameters_All_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectJctParameters_All.Click

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        Dim i As Integer

        For i = 0 To GRD_JctResults.Rows - 1
            GRD_JctResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
        Next i

    End Sub

    ''' <summary>
    ''' Junction counterpart of the pipe Invert handler, with the same two-pass order: flip the
    ''' child rows, then recompute the headers.
    ''' </summary>
    Private Sub BTN_SelectJctParameters_Invert_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectJctParameters_Invert.Click

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        Dim i As Integer

        For i = 0 To GRD_JctResults.Rows - 1
            If GRD_JctResults.RowData(i) = "0" Then
                ' Do not change state of group headers
            ElseIf GRD_JctResults.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                GRD_JctResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
            Else
                GRD_JctResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSChecked)
            End If
        Next i
        For i = 0 To GRD_JctResults.Rows - 1
            If (GRD_JctResults.RowData(i) = "0") Then SetGroupHeaderCheckBox(GRD_JctResults, i)
        Next i
    End Sub

    ''' <summary>
    ''' Junction counterpart of the pipe None handler.
    ''' </summary>
    Private Sub BTN_SelectJctParameters_None_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectJctParameters_None.Click

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        Dim i As Integer

        For i = 0 To GRD_JctResults.Rows - 1
            GRD_JctResults.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.TSUnchecked)
        Next i

    End Sub

    ''' <summary>
    ''' This handler and the three map-option handlers below do nothing except clear CHK_DB.
    ''' </summary>
    Private Sub CHK_MapOptions_ColorPipeLabels_CheckStateChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_MapOptions_ColorPipeLabels.CheckStateChanged

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub


    Private Sub CHK_MapOptions_ColorPipes_CheckStateChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_MapOptions_ColorPipes.CheckStateChanged

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    Private Sub CHK_MapOptions_DisplayInLegend_CheckStateChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_MapOptions_DisplayInLegend.CheckStateChanged

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    Private Sub CHK_MapOptions_PrintBW_CheckStateChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_MapOptions_PrintBW.CheckStateChanged

        CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both on check and on uncheck. Only the real check outside loading
    ''' reloads the grids, so each user switch runs Load_ParamGrids once. Mode handlers set LoadFlag
    ''' before they set these options, so they skip this reload and call Load_ParamGrids themselves.
    ''' </summary>
    Private Sub OPT_FilterParams_AllAvailable_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_FilterParams_AllAvailable.CheckedChanged
        If LoadFlag Then
            Exit Sub
        ElseIf Not OPT_FilterParams_AllAvailable.Checked Then
            Exit Sub
        Else
            Load_ParamGrids()
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the All Available handler: ignore events during loading and on the uncheck
    ''' that follows a switch.
    ''' </summary>
    Private Sub OPT_FilterParams_OutputControl_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_FilterParams_OutputControl.CheckedChanged
        If LoadFlag Then
            Exit Sub
        ElseIf Not OPT_FilterParams_OutputControl.Checked Then
            Exit Sub
        End If
        Load_ParamGrids()

    End Sub

    'Display parameters used for steady state and transient analysis.
    Private Sub OPT_InputOutput_Input_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_InputOutput_Input.CheckedChanged

        ' Errors are trapped only when EXE_Mode is set; otherwise they reach the caller. The
        ' handler below exits without logging.
        If EXE_Mode Then On Error GoTo ErrHandler

        ' The radio button being deselected also raises this event. Only the newly checked mode's
        ' handler does the work.
        If OPT_InputOutput_Input.Checked = False Then
            Exit Sub
        Else
            ' The current grid selections and color map are stored before InOutType changes, so
            ' they are saved while the previous mode is still current. This is skipped when
            ' LoadFlag is set.
            If Not LoadFlag Then
                Call TransferSelectedParametersToVisualPreferencesObject()
                TransferColorMap()
            End If
            InOutType = eDisplayType.Input

            'Another version of InOutType will be used when Legends are displayed for 
            'both Animate and Static Output modes.
            'Currently this portion of the code exists in DisplayVisualData.

            Call GetNumDigitsForDisplay()

            'Disable the fields only used during transient
            Dim OldLoadFlag As Boolean
            ' LoadFlag is raised so that forcing All Available below does not trigger its own
            ' reload. The old value is restored afterwards rather than forced to False, so a
            ' surrounding load stays suppressed.
            OldLoadFlag = LoadFlag
            LoadFlag = True
            ' Input mode has no output control filter, so that option is disabled and All
            ' Available is forced on.
            OPT_FilterParams_OutputControl.Enabled = False

            OPT_FilterParams_AllAvailable.Checked = True
            Load_ParamGrids()
            LoadFlag = OldLoadFlag


            ' After the grids, the color map for the new mode is loaded and any color or entry
            ' selection is cleared. The GreaterThan handler is called directly only to refresh
            ' LBL_Operation; the option buttons are not changed.
            LoadColorMap()
            ActiveColor = -1  'Initalize color box selection to none selected
            ActiveMap = -1
            OPT_Operation_GreaterThan_CheckedChanged(OPT_Operation_GreaterThan, New System.EventArgs())
            Me.Text = "Visual Report Control - Input Mode"
            LBL_InOutDescription_DisplayParameters.Text = "The features on this tab are specified for the input mode only."
            LBL_InOutDescription_ColorMap.Text = LBL_InOutDescription_DisplayParameters.Text
            TAB_ColorMap.PageEnabled = True
            FRM_Animate.Visible = False
            FRM_JctResults.Visible = True
            FRM_PipeResults.Visible = True
            LVW_OutParamDescription.Visible = True
            Exit Sub
        End If

' Trapped errors leave the mode switch half done and are not logged.
ErrHandler:
        Exit Sub
    End Sub

    Private Sub OPT_InputOutput_Output_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_InputOutput_Output.CheckedChanged

        ' Same error and uncheck guards as input mode, but trapped errors are logged below.
        If EXE_Mode Then On Error GoTo ErrHandler

        If OPT_InputOutput_Output.Checked = False Then
            Exit Sub
        Else
            If Not LoadFlag Then
                Call TransferSelectedParametersToVisualPreferencesObject()
                TransferColorMap()
            End If

            ' Both conditions are evaluated, because And does not short-circuit. Output uses the
            ' ComputedXTS display type only when XTS is enabled and the analysis is transient XTS.
            If XTSEnabled And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                'XTS in future replaces shared values with discharge.  
                InOutType = eDisplayType.ComputedXTS
            Else
                InOutType = eDisplayType.Output
            End If

            'Another version of InOutType will be used when Legends are displayed for 
            'both Animate and Static Output modes.
            'Currently this portion of the code exists in DisplayVisualData.

            Call GetNumDigitsForDisplay()


            'Enable the fields only used during transient/Output
            Dim OldLoadFlag As Boolean
            ' Grids reload under LoadFlag, so the filter option set below does not trigger a
            ' second reload.
            OldLoadFlag = LoadFlag
            LoadFlag = True
            OPT_FilterParams_OutputControl.Enabled = True

            ' The filter option is restored from the preference saved for this display type. Any
            ' other filter value leaves both options as they are.
            Select Case VisualOutput.VRParamFilter(InOutType)
                Case Graphics.VisualPrefInfo.VRFilter.OutputControlParameters
                    OPT_FilterParams_OutputControl.Checked = True
                Case Graphics.VisualPrefInfo.VRFilter.AllAvailableParams
                    OPT_FilterParams_AllAvailable.Checked = True
            End Select
            Load_ParamGrids()
            LoadFlag = OldLoadFlag

            LoadColorMap()
            ActiveColor = -1  'Initalize color box selection to none selected
            ActiveMap = -1
            OPT_Operation_GreaterThan_CheckedChanged(OPT_Operation_GreaterThan, New System.EventArgs())

            ' Only the title and label text differ by analysis type. A transient WH analysis calls
            ' this mode steady output.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                Me.Text = "Visual Report Control - Steady Output Mode"
                LBL_InOutDescription_DisplayParameters.Text = "The features on this tab are specified for the steady output mode only."
                LBL_InOutDescription_ColorMap.Text = LBL_InOutDescription_DisplayParameters.Text
            Else
                Me.Text = "Visual Report Control - Output Mode"
                LBL_InOutDescription_DisplayParameters.Text = "The features on this tab are specified for the output mode only."
                LBL_InOutDescription_ColorMap.Text = LBL_InOutDescription_DisplayParameters.Text
            End If

            TAB_ColorMap.PageEnabled = True
            FRM_Animate.Visible = False
            FRM_JctResults.Visible = True
            FRM_PipeResults.Visible = True
            LVW_OutParamDescription.Visible = True
            Exit Sub
        End If

ErrHandler:
        LogError("frmVisualReportControl:OPT_InputOutput_Output_CheckedChanged")
        Exit Sub
    End Sub

    Private Sub OPT_InputOutput_TransientOutput_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_InputOutput_TransientOutput.CheckedChanged

        If EXE_Mode Then On Error GoTo ErrHandler

        ' Same sequence as output mode, but always with the Transient display type.
        If OPT_InputOutput_TransientOutput.Checked = False Then
            Exit Sub
        Else
            If Not LoadFlag Then
                Call TransferSelectedParametersToVisualPreferencesObject()
                TransferColorMap()
            End If

            'XTS in future replaces shared values with discharge.  
            InOutType = eDisplayType.Transient

            'Another version of InOutType will be used when Legends are displayed for 
            'both Animate and Static Output modes.
            'Currently this portion of the code exists in DisplayVisualData.

            Call GetNumDigitsForDisplay()

            'Enable the fields only used during transient/Output
            Dim OldLoadFlag As Boolean
            ' The reload is suppressed while the saved filter is applied, then Load_ParamGrids
            ' runs once explicitly.
            OldLoadFlag = LoadFlag
            LoadFlag = True
            OPT_FilterParams_OutputControl.Enabled = True

            ' The filter option is restored from the Transient entry of VRParamFilter, which
            ' animate mode shares.
            Select Case VisualOutput.VRParamFilter(InOutType)
                Case Graphics.VisualPrefInfo.VRFilter.OutputControlParameters
                    OPT_FilterParams_OutputControl.Checked = True
                Case Graphics.VisualPrefInfo.VRFilter.AllAvailableParams
                    OPT_FilterParams_AllAvailable.Checked = True
            End Select
            Load_ParamGrids()

            LoadFlag = OldLoadFlag

            LoadColorMap()
            ActiveColor = -1  'Initalize color box selection to none selected
            ActiveMap = -1
            OPT_Operation_GreaterThan_CheckedChanged(OPT_Operation_GreaterThan, New System.EventArgs())
            Me.Text = "Visual Report Control - Transient Output Mode"
            LBL_InOutDescription_DisplayParameters.Text = "The features on this tab folder are specified for the transient output mode only."
            LBL_InOutDescription_ColorMap.Text = LBL_InOutDescription_DisplayParameters.Text
            TAB_ColorMap.PageEnabled = True
            FRM_Animate.Visible = False
            FRM_JctResults.Visible = True
            FRM_PipeResults.Visible = True
            LVW_OutParamDescription.Visible = True
            Exit Sub
        End If

ErrHandler:
        LogError("frmVisualReportControl:OPT_InputOutput_TransientOutput_CheckedChanged")
        Exit Sub
    End Sub

    ''' <summary>
    ''' Animate mode uses the same Transient display type as transient output, so it reads and
    ''' writes the same preferences. Unlike the other modes, it skips GetNumDigitsForDisplay and the
    ''' operator label refresh, hides the result frames and disables the color map tab.
    ''' </summary>
    Private Sub OPT_InputOutput_Animate_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_InputOutput_Animate.CheckedChanged

        If EXE_Mode Then On Error GoTo ErrHandler

        If OPT_InputOutput_Animate.Checked = False Then
            Exit Sub
        Else
            If Not LoadFlag Then
                Call TransferSelectedParametersToVisualPreferencesObject()
                TransferColorMap()
            End If

            'XTS in future replaces shared values with discharge.  
            InOutType = eDisplayType.Transient

            'Animate uses different routines. But causes windows to come out
            '   This added code skips new input to document as well.
            Dim OldLoadFlag As Boolean
            ' Raised before the filter option and the junction frame controls are changed, so
            ' their handlers do not reload the grids before Load_ParamGrids runs.
            OldLoadFlag = LoadFlag
            LoadFlag = True

            OPT_FilterParams_OutputControl.Enabled = True

            Select Case VisualOutput.VRParamFilter(InOutType)
                Case Graphics.VisualPrefInfo.VRFilter.OutputControlParameters
                    OPT_FilterParams_OutputControl.Checked = True
                Case Graphics.VisualPrefInfo.VRFilter.AllAvailableParams
                    OPT_FilterParams_AllAvailable.Checked = True
            End Select

            'These are together and are input/output related
            'The rest is control
            CommonControls.EnableControlsInContainer(Me, FRM_JctResults, False, False, True)

            ' The grids are reloaded once, after the filter option and the frame controls are set.
            Load_ParamGrids()

            LoadFlag = OldLoadFlag

            LoadColorMap()
            ActiveColor = -1  'Initalize color box selection to none selected
            ActiveMap = -1

            LBL_InOutDescription_DisplayParameters.Text = "The features on this tab folder are specified for the animate output mode only."
            LBL_InOutDescription_ColorMap.Text = LBL_InOutDescription_DisplayParameters.Text
            Me.Text = "Visual Report Control - Animate Mode"
            TAB_ColorMap.PageEnabled = False
            FRM_Animate.Visible = True
            FRM_JctResults.Visible = False
            FRM_PipeResults.Visible = False
            ' FRM_Animate takes the place of the hidden pipe frame: same left edge, fixed top of 5
            ' and fixed height of 330.
            FRM_Animate.Left = FRM_PipeResults.Left
            FRM_Animate.Top = 5
            FRM_Animate.Height = 330

            ' The color map page is now disabled, so a selection resting on it moves to the
            ' Display Parameters page.
            If TAB_Output.SelectedTab Is TAB_ColorMap Then
                TAB_Output.SelectedTab = TAB_DisplayParameters
            End If

            LVW_OutParamDescription.Visible = False
            Exit Sub
        End If

ErrHandler:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Each operator option writes one fixed slot of Oper to LBL_Operation, trimmed. A Nothing or
    ''' empty slot gives a blank label instead of an exception. These handlers do not test Checked,
    ''' so they also run when their option is deselected.
    ''' </summary>
    Private Sub OPT_Operation_Equal_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Operation_Equal.CheckedChanged
        LBL_Operation.Text = If(String.IsNullOrEmpty(Oper(2)), "", Oper(2).Trim)    '"="
    End Sub

    Private Sub OPT_Operation_GreaterThan_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Operation_GreaterThan.CheckedChanged
        LBL_Operation.Text = If(String.IsNullOrEmpty(Oper(4)), "", Oper(4).Trim)    '">"
    End Sub

    Private Sub OPT_Operation_GreaterThanEqualTo_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Operation_GreaterThanEqualTo.CheckedChanged
        LBL_Operation.Text = If(String.IsNullOrEmpty(Oper(3)), "", Oper(3).Trim)    '">="
    End Sub

    Private Sub OPT_Operation_LessThan_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Operation_LessThan.CheckedChanged
        LBL_Operation.Text = If(String.IsNullOrEmpty(Oper(0)), "", Oper(0).Trim)    '"<"
    End Sub

    Private Sub OPT_Operation_LessThanEqualTo_CheckedChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Operation_LessThanEqualTo.CheckedChanged
        LBL_Operation.Text = If(String.IsNullOrEmpty(Oper(1)), "", Oper(1).Trim)    '"<="
    End Sub

    ''' <summary>
    ''' Resets one part of the current scenario's visual report data, chosen by menu item, to its
    ''' parent's values for the current InOutType. The flag values are 0 for all data, 1 to 6 for
    ''' one part each, and 7 for label locations. An item matching no name leaves flag at its
    ''' default 0, so it acts like All Data.
    ''' </summary>
    Private Sub cmParams_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmParams.ItemClicked

        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        Dim savedVizPref As Graphics.VisualPrefInfo
        Dim i, j As Integer
        Dim flag As Integer
        Dim savedPipeShowOnVr(), savedJctShowOnVr() As Integer

        Select Case e.ClickedItem.Name
            Case mPipeParameters.Name : flag = 1
            Case mJunctionParameters.Name : flag = 2
            Case mGeneralDisplay.Name : flag = 3
            Case mPipeDisplayOptions.Name : flag = 4
            Case mJunctionDisplayOptions.Name : flag = 5
            Case mColorMap.Name : flag = 6
            Case mLabelLocations.Name : flag = 7
            Case mAllData.Name : flag = 0
        End Select

        ' Display-option resets (4, or 0 for all) may change each pipe's ShowOnVR. Those values
        ' are saved here, at indices 1 to MaxPipeIndex, and put back after the reload.
        If flag = 4 Or flag = 0 Then
            'Depending on the parameter selections being changed,
            '   the selected pipe/junction arrays could be
            '   changed.  When done changing it may be necessary to 
            '   restore the pipe/junction Selected arrays.  save them here.
            ReDim savedPipeShowOnVr(MaxPipeIndex)
            For i = 1 To MaxPipeIndex
                savedPipeShowOnVr(i) = PipeObj(i).ShowOnVR
            Next i
        End If
        ' Junction counterpart of the pipe save, for flag 5 or 0, covering JctObj indices 1 to
        ' MaxJctIndex.
        If flag = 5 Or flag = 0 Then
            'Depending on the parameter selections being changed,
            '   the selected pipe/junction arrays could be
            '   changed.  When done changing it may be necessary to 
            '   restore the pipe/junction Selected arrays.  save them here.
            ReDim savedJctShowOnVr(MaxJctIndex)
            For j = 1 To MaxJctIndex
                savedJctShowOnVr(j) = JctObj(j).ShowOnVR
            Next j
        End If

        ' VisualOutput is snapshotted before the transfers below write the form's current state
        ' into preferences. It is copied back from this snapshot at the end, after the form has
        ' been reloaded.
        savedVizPref.CopyMeFrom(VisualOutput)

        Call TransferVisOpt(True)

        Call TransferSelectedParametersToVisualPreferencesObject()
        TransferColorMap()
        Select Case flag
            Case 0
                ' Flag 0 and flags 1 to 6 pass the flag straight through. Only the label locations
                ' reset asks for confirmation first.
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetVRDataSameAsParent(0, InOutType)
            Case 1 To 6
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetVRDataSameAsParent(flag, InOutType)
            Case 7
                Dim msg As New Text.StringBuilder
                msg.AppendLine("All current text locations will be reset to the parent locations.")
                msg.AppendLine("Do you want to continue?")

                ' The default button is No (Button2). Declining restores the cursor and exits, but
                ' the transfers above have already run and the snapshot is not restored.
                If ShowMessage(msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Me.Cursor = Windows.Forms.Cursors.Default
                    Exit Sub
                End If

                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetVRDataSameAsParent(7, InOutType)
        End Select

        ' The form is reloaded from the scenario data that was just reset.
        LoadVisualControlOptions()

        LoadFlag = True

        LoadFlag = False

        ' ShowOnVR values are restored after SetPipeGrid(0), so the reset does not lose them. For
        ' flag 0, both blocks run and SetPipeGrid(0) is called twice.
        If flag = 4 Or flag = 0 Then
            SetPipeGrid(0)  'actually Labels

            For i = 1 To MaxPipeIndex
                PipeObj(i).ShowOnVR = savedPipeShowOnVr(i)
            Next i
        End If
        If flag = 5 Or flag = 0 Then
            SetPipeGrid(0)  'actually Labels
            For j = 1 To MaxJctIndex
                JctObj(j).ShowOnVR = savedJctShowOnVr(j)
            Next j
        End If
        ' The parameter grids are reloaded after ShowOnVR is restored and before VisualOutput is
        ' returned to the snapshot.
        Load_ParamGrids()

        VisualOutput.CopyMeFrom(savedVizPref)

        Me.Cursor = Windows.Forms.Cursors.Default

    End Sub


    ''' <summary>
    ''' The parameter frame is enabled exactly while the user color map option is checked.
    ''' </summary>
    Private Sub RadioBtnUserColorMap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnUserColorMap.CheckedChanged

        If RadioBtnUserColorMap.Checked = False Then
            FRM_Parameters.Enabled = False
        Else
            FRM_Parameters.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The auto color map group is enabled exactly while its option is checked.
    ''' </summary>
    Private Sub RadioBtnAutoColorMap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnAutoColorMap.CheckedChanged

        If RadioBtnAutoColorMap.Checked = False Then
            GrpBoxAutoColorMap.Enabled = False
        Else
            GrpBoxAutoColorMap.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Reverses only the colors; values and operators stay in place. For example, with a color
    ''' array of length 4 (slot 0 unused, entries 1 to 3), new slot 1 takes old 3, 2 keeps 2 and 3
    ''' takes old 1. Slot 0 becomes 0 after the ReDim.
    ''' </summary>
    Private Sub ButtonReverseColorSpread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReverseColorSpread.Click
        Dim ReverseColorMapColor(ColorMapColor.Length - 1) As Integer
        Dim CountNumberOfRowsPrev As Integer = GRD_ColorMap.Rows - 1
        ' Rows are removed from the bottom up so the remaining row indices stay valid. Row 0 is
        ' kept.
        For i = CountNumberOfRowsPrev To 1 Step -1
            GRD_ColorMap.RemoveItem(i)
        Next i
        ColorMapColor.CopyTo(ReverseColorMapColor, 0)
        ' ReDim without Preserve clears the array, so each slot 1 to Length-1 is refilled from the
        ' copy in the loop below.
        ReDim ColorMapColor(ColorMapColor.Length - 1)  'Also set the new color value 
        For i = 1 To ReverseColorMapColor.Length - 1
            ColorMapColor(i) = ReverseColorMapColor(ReverseColorMapColor.Length - i)
            ' Each row is re-added right after its color is set, using matching slot and row
            ' numbers.
            AddColorMapToGrid(i, i)
        Next
        GRD_ColorMap.Select(0, 0)

    End Sub

    ''' <summary>
    ''' Ignored during loading. Otherwise the min and max text is refreshed for the new number of
    ''' digits.
    ''' </summary>
    Private Sub CMB_Digits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Digits.SelectedIndexChanged

        If LoadFlag Then Exit Sub
        UpdateMinMaxText()

    End Sub

    ''' <summary>
    ''' One handler serves both grids. A sender name containing "PIPE" in any case picks the pipe
    ''' grid; ToUpper is needed because Contains ignores Option Compare. Rows 0 and 1 are never
    ''' changed, and rows hidden by a search filter keep their state.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllPipes.Click, btnSelectAllJcts.Click
        Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        If CType(sender, Button).Name.ToUpper.Contains("PIPE") Then
            grd = GRD_DisplayPipes
        Else
            grd = GRD_DisplayJunctions
        End If
        For i = 2 To grd.Rows - 1
            If grd.RowHidden(i) Then
                'Do nothing
            Else
                grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
            End If

        Next
        ' CheckGrdChecks runs after the bulk change, then the grid is repainted.
        CheckGrdChecks(grd)
        grd.Invalidate()
    End Sub

    ''' <summary>
    ''' Same grid choice and rules as Select All: rows 2 onward, visible rows only.
    ''' </summary>
    Private Sub btnSelectNonePipes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNonePipes.Click, btnSelectNoneJcts.Click
        Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        If CType(sender, Button).Name.ToUpper.Contains("PIPE") Then
            grd = GRD_DisplayPipes
        Else
            grd = GRD_DisplayJunctions
        End If
        For i = 2 To grd.Rows - 1
            If grd.RowHidden(i) Then
                'Do nothing
            Else
                grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
            End If
        Next
        CheckGrdChecks(grd)
        grd.Invalidate()
    End Sub

    ''' <summary>
    ''' Visible rows that are Checked become Unchecked. Any other state becomes Checked.
    ''' </summary>
    Private Sub btnSelectInvertPipes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectInvertPipes.Click, btnSelectInvertJcts.Click
        Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        If CType(sender, Button).Name.ToUpper.Contains("PIPE") Then
            grd = GRD_DisplayPipes
        Else
            grd = GRD_DisplayJunctions
        End If
        For i = 2 To grd.Rows - 1
            If Not grd.RowHidden(i) Then
                If grd.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                Else
                    grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                End If
            End If
        Next
        CheckGrdChecks(grd)
        grd.Invalidate()
    End Sub

    ''' <summary>
    ''' Copies each object's Selected flag into its row's check box, hidden rows included. RowData
    ''' holds the pipe or junction index.
    ''' </summary>
    Private Sub btnSelectWrkPipes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectWrkPipes.Click, btnSelectWrkJcts.Click
        Dim PJId As Integer
        Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        If CType(sender, Button).Name.ToUpper.Contains("PIPE") Then
            grd = GRD_DisplayPipes
        Else
            grd = GRD_DisplayJunctions
        End If
        For i = 2 To grd.Rows - 1
            PJId = grd.RowData(i)
            ' The junction grid is recognized by a case-sensitive Contains on its name, because
            ' Option Compare does not apply to String methods.
            If CType(grd.Name, String).Contains("Junctions") Then
                If JctObj(PJId).Selected Then
                    grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                Else
                    grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                End If
            Else
                If PipeObj(PJId).Selected Then
                    grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                Else
                    grd.SetCellCheck(i, 0, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                End If
            End If
        Next
        CheckGrdChecks(grd)
        grd.Invalidate()
    End Sub

    ''' <summary>
    ''' Column 1 is made read-only again on every cell change in either display grid.
    ''' </summary>
    Private Sub GRD_DisplayJunctions_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_DisplayPipes.RowColChange, GRD_DisplayJunctions.RowColChange
        Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = sender
        grd.ColumnCollection(1).AllowEditing = False

    End Sub

    ''' <summary>
    ''' With no junction type chosen in the combo, rows are filtered by the typed text. Otherwise
    ''' they are filtered by the chosen type through the type overload, and the typed text is
    ''' ignored.
    ''' </summary>
    Private Sub txtSearchJ_RENVEVIASeachTextChanged(ByVal textSearch As String) Handles txtSearchJ.AFTSearchTextChanged
        If txtSearchJ.ComboBox1.SelectedIndex = -1 Then
            SearchGrid(GRD_DisplayJunctions, textSearch)
        Else
            SearchGrid(GRD_DisplayJunctions, JCTTypes(txtSearchJ.ComboBox1.SelectedItem.ToString))
        End If

    End Sub

    ''' <summary>
    ''' Removes the "&lt;Search&gt;" text when the user types next to it. The &lt;&gt; test is
    ''' case-insensitive under Option Compare Text, but IndexOf is not. The filter still uses the
    ''' textSearch argument as passed.
    ''' </summary>
    Private Sub txtSearchP_RENVEVIASeachTextChanged(ByVal textSearch As String) Handles txtSearchP.AFTSeachTextChanged
        If txtSearchP.Text <> "<Search>" AndAlso txtSearchP.Text.IndexOf("<Search>") >= 0 Then
            txtSearchP.Text = txtSearchP.Text.Replace("<Search>", "")
            txtSearchP.Select(2, 2)
        End If
        SearchGrid(GRD_DisplayPipes, textSearch)
    End Sub
    ''' <summary>
    ''' Shows only the rows from 2 onward whose column 1 text contains txt, ignoring case. For
    ''' example, "p1" keeps both "P1" and "P10". A Nothing or empty txt shows every row, because
    ''' VB's = treats Nothing and "" alike.
    ''' </summary>
    Private Sub SearchGrid(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal txt As String)
        ' BeginUpdate and EndUpdate hold back repainting while row visibility changes.
        grd.BeginUpdate()
        If txt = "" Then
            For i = 2 To grd.Rows - 1
                grd.RowHidden(i) = False
            Next
        Else
            For i = 2 To grd.Rows - 1
                If grd.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, i, 1).ToString.ToUpper.Contains(txt.ToUpper) Then
                    grd.RowHidden(i) = False
                Else
                    grd.RowHidden(i) = True
                End If
            Next
        End If
        grd.EndUpdate()
        ' The check-related refresh runs after visibility changes, the same step the bulk select
        ' handlers take.
        CheckGrdChecks(grd)
    End Sub

    ''' <summary>
    ''' A type of -1 shows every row. Otherwise only rows whose junction, found through RowData, has
    ''' that JctType stay visible.
    ''' </summary>
    Private Sub SearchGrid(ByVal grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal jcttype As GlobalDeclarations.JunctionTypeEnum)
        grd.BeginUpdate()
        ' Any exception inside the loop is swallowed and rows not yet reached keep their previous
        ' visibility. EndUpdate and CheckGrdChecks still run afterwards.
        Try
            If jcttype = -1 Then
                For i = 2 To grd.Rows - 1
                    grd.RowHidden(i) = False
                Next
            Else
                For i = 2 To grd.Rows - 1
                    If JctObj(grd.RowData(i)).JctType = jcttype Then
                        grd.RowHidden(i) = False
                    Else
                        grd.RowHidden(i) = True
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        grd.EndUpdate()
        CheckGrdChecks(grd)
    End Sub

End Class
