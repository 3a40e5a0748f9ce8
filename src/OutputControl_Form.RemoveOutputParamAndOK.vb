' Handles four buttons of the output-control dialog: OK commits the edited output settings and
' rebuilds the main output window, two remove buttons delete entries from working lists, and a
' select button sends junction check states to a modal picker and back. OK ends the editing
' sequence. It reads the form through Transfer_OutputData, re-renders FORMOutput while keeping the
' tab that was showing in each tab control, then releases the temporary deltas and closes. The
' remove handlers keep a displayed list and a 1-based backing array in step by shifting later
' entries down one, so that list position and array index stay aligned. Option Compare Text makes
' every string comparison in this file case-insensitive, including the tab-name checks.
Option Compare Text

Imports System.Math
Imports DevExpress.XtraCharts
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.Utils.DragDrop
Imports System.Drawing
Imports System.Windows.Forms


Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

#Region "Constants, Variable Declarations and Class Instantiations"
	'temporary copies of deltas so you can cancel
#End Region

	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim i As Integer, j As Integer, k As Integer
		Dim TotalCount As Integer

        Dim SelectedGeneralTabName As String, SelectedJctTabName As String, SelectedPipeTabName As String
        Dim TimeIndex As Integer
        Dim DoNotDemandSave As Boolean

        ' In EXE_Mode any runtime error is skipped and execution carries on with the next
        ' statement, so the handler still reaches the flag reset, the TempDelta release and Close
        ' at the end.
        If EXE_Mode = True Then On Error Resume Next

        ' The flag is held True for the whole commit, from here until just before Me.Close.
        ScenarioMgr.ProcessingUnarchive = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' get the data off the form
        Transfer_OutputData(True)

        'Set Internal Flag for which outputs need to be calculated
        SetPipeInternalOutputs()

        ' An empty or Nothing title is replaced with GetDefaultTitle() before the output is
        ' redrawn.
        If String.IsNullOrEmpty(TXT_Title.Text) = True Then
            TXT_Title.Text = GetDefaultTitle()
        End If


        ' Or does not short-circuit, so both conditions are evaluated. The redraw path runs when
        ' there is output or MultiScenDisplay equals 1, and otherwise the output windows are
        ' cleared.
        If OutputData.IsThereOutput Or OutputData.MultiScenDisplay = 1 Then
            'there is output to show

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' we need to know which output control was active and which tab was showing
            '  so that we can restore those after re-showing the form
            ' General outputs
            If FORMOutput.TAB_GeneralOutput.TabPages.Count > 0 Then
                ' The tab names are saved before the rebuild below, which can change the pages and
                ' the selection. A name stays Nothing when its control has no pages, and the
                ' restore step then skips that control.
                SelectedGeneralTabName = FORMOutput.TAB_GeneralOutput.SelectedTab.Name
            End If
            ' Pipe outputs
            If FORMOutput.TAB_PipeOutput.TabPages.Count > 0 Then
                SelectedPipeTabName = FORMOutput.TAB_PipeOutput.SelectedTab.Name
            End If
            ' Junction outputs
            If FORMOutput.TAB_JunctionOutput.TabPages.Count > 0 Then
                SelectedJctTabName = FORMOutput.TAB_JunctionOutput.SelectedTab.Name
            End If

            ' Resize the tab periods and labels for Time Index vertical resolution
            UpdateTimeIndex()
            UpdateTimeLabelTooltip(3)
            UpdateTimeFormatting()
            UpdateTimeLabelSize(3)
            ViewResults(True, False, True, -1) 'SetScenarioIsCurrent
            ArrangeFormOutput()
            ' 07/27/05, add call to ClearOutputDependentWindows which refreshes Animation and Alerting windows
            ' 07/26/04, if we get here then there was output so clear the output dependent windows
            ClearOutputDependentWindows()

            ' 06/10/04, reselect the tabs that was selected before opening the form
            ' General Outputs
            If SelectedGeneralTabName IsNot Nothing And FORMOutput.TAB_GeneralOutput.TabPages.Count > 0 Then
                ' Special case: if General was showing before and the rebuild landed on Warnings
                ' or Design Alerts, that new tab stays selected rather than switching back to
                ' General. Under Option Compare Text these names match regardless of case.
                If SelectedGeneralTabName = "General" And (FORMOutput.TAB_GeneralOutput.SelectedTab.Name = "Warnings" Or FORMOutput.TAB_GeneralOutput.SelectedTab.Name = "Design Alerts") Then
                    ' keep the warnings or design alerts tab showing
                Else
                    ' A saved tab is reselected only if a page with that key still exists after
                    ' the rebuild. If the page is gone, the selection made by the rebuild itself
                    ' is left in place.
                    If FORMOutput.TAB_GeneralOutput.TabPages.Contains(FORMOutput.TAB_GeneralOutput.TabPageFromKey(SelectedGeneralTabName)) Then
                        FORMOutput.TAB_GeneralOutput.SelectedTab = FORMOutput.TAB_GeneralOutput.TabPageFromKey(SelectedGeneralTabName)
                        ' Restoring either GSC tab also sets its grid's Visible to True; other
                        ' tabs get no visibility change here.
                        If SelectedGeneralTabName = "GSC_Variables" Then
                            FORMOutput.GRD_GSCVariables.Visible = True
                        ElseIf SelectedGeneralTabName = "GSC_Goals" Then
                            FORMOutput.GRD_GSCGoals.Visible = True
                        End If
                    End If
                End If
            End If

            ' Pipe outputs
            If SelectedPipeTabName IsNot Nothing And FORMOutput.TAB_PipeOutput.TabPages.Count > 0 Then
                ' This uses the same existence check as the general tabs, with no special cases.
                If FORMOutput.TAB_PipeOutput.TabPages.Contains(FORMOutput.TAB_PipeOutput.TabPageFromKey(SelectedPipeTabName)) Then
                    FORMOutput.TAB_PipeOutput.SelectedTab = FORMOutput.TAB_PipeOutput.TabPageFromKey(SelectedPipeTabName)
                End If
            End If
            ' Junction outputs
            If SelectedJctTabName IsNot Nothing And FORMOutput.TAB_JunctionOutput.TabPages.Count > 0 Then
                ' Junction tabs are restored the same way as pipe tabs.
                If FORMOutput.TAB_JunctionOutput.TabPages.Contains(FORMOutput.TAB_JunctionOutput.TabPageFromKey(SelectedJctTabName)) Then
                    FORMOutput.TAB_JunctionOutput.SelectedTab = FORMOutput.TAB_JunctionOutput.TabPageFromKey(SelectedJctTabName)
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Else
            ' no output to show, so clear the output control
            ' 08/08/05, add the selected index here
            ClearOutputWindows(False, False, False, False, True)
        End If

        ' Any state other than modelNotSavedEraseOutputRequired becomes
        ' modelNotSavedDoNotEraseOutput, so an earlier erase-required mark survives OK.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If

        ' The temporary delta copies edited by BTN_RemoveDelta_Click are released here, after all
        ' the output work above has finished.
        TempDelta = Nothing

        ScenarioMgr.ProcessingUnarchive = False

        Me.Close()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Edits only TempDelta, TempNumDeltas and the on-screen list, not any other delta storage.
    ''' </summary>
    Private Sub BTN_RemoveDelta_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RemoveDelta.Click
        Dim ListIndex As Integer
        Dim i As Integer, DeltaIndex As Integer

        ' SelectedIndex is -1 when no item is selected.
        If LST_Deltas.SelectedIndex < 0 Then
            ShowMessage("No deltas are selected for removing.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        ' note that the deltas are stored from index 1 so add 1 to the item index
        ListIndex = LST_Deltas.SelectedIndex + 1


        ' Note:  WITH THESE DELTAS BUTTONS, THERE NO STORAGE SPOT NEEDED IN THE TEMP ARRAY
        ' since we already know the DeltaIndex to remove.  IT IS THE LIST INDEX
        DeltaIndex = ListIndex

        ' now remove the delta item from the list index
        For i = DeltaIndex + 1 To TempNumDeltas
            ' This shifts the entries down. With TempNumDeltas = 4 and the second list item
            ' selected (ListIndex 2), i runs 3 to 4, copying entries 3 and 4 into 2 and 3. The
            ' count drops to 3 and entry 4 is left as an unused tail. When the last delta is
            ' removed the loop does not run and only the count changes. Only these four fields are
            ' moved.
            TempDelta(i - 1).DeltaType = TempDelta(i).DeltaType
            TempDelta(i - 1).JctDeltaUnits = TempDelta(i).JctDeltaUnits
            TempDelta(i - 1).UpJct = TempDelta(i).UpJct
            TempDelta(i - 1).DownJct = TempDelta(i).DownJct
        Next i
        TempNumDeltas = TempNumDeltas - 1

        ' ListIndex - 1 turns the index back into the list's 0-based position, which is the
        ' selected item. The scroll maximum below is Count - 1 + LargeChange - 1 because a Windows
        ' Forms scroll bar can only reach Maximum - LargeChange + 1. With 5 items and LargeChange
        ' 3, Maximum becomes 6 and the highest reachable value is 4, the last item's index.
        LST_Deltas.RENVEVIAList.RemoveAt(ListIndex - 1)
        'make sure the the min and max for the delta scroll bar are appropriate
        VSC_DeltaList.Maximum = LST_Deltas.RENVEVIAList.Count - 1 + VSC_DeltaList.LargeChange - 1
    End Sub
    ''' <summary>
    ''' Removes every selected parameter row from GRD_OutputTypeParamsShown, together with the
    ''' matching entry of the 1-based DisplayOrder array for WorkingOutputType, so that grid row n
    ''' keeps mapping to array index n.
    ''' </summary>
    Private Sub BTN_RemoveOutputParam_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_RemoveOutputParam.Click

        Dim i As Integer, k As Integer, j As Integer, m As Integer
        Dim TotalRemovable As Integer
        Dim RemovedRow As Integer
        Dim LastRowRemoved As Boolean

        If EXE_Mode = True Then On Error Resume Next
        ' Row 0 is the grid's header row, so a current row of 0 or less means no parameter row is
        ' active.
        If GRD_OutputTypeParamsShown.Row <= 0 Then
            ShowMessage("No parameters are selected for removing.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        ' CHK_DB is unchecked whenever the handler gets past the row check, even if no rows turn
        ' out to be selected.
        If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then
            CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        TotalRemovable = 0
        ' The first pass only marks rows. Each selected data row gets RowData -9999 and is
        ' counted, so the removal pass can still find them after earlier removals shift the row
        ' numbers. The old RowData of these rows is overwritten, but every marked row is deleted
        ' anyway.
        For i = 1 To GRD_OutputTypeParamsShown.Rows - 1
            If GRD_OutputTypeParamsShown.IsSelected(i) Then
                GRD_OutputTypeParamsShown.RowData(i) = -9999 'replace with marker
                TotalRemovable = TotalRemovable + 1
            End If
        Next i
        If TotalRemovable = 0 Then
            ShowMessage("No parameters are selected for removing.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            'remove from displayed list
            i = 0
            k = 0
            LastRowRemoved = False
            ' The loop ends as soon as the TotalRemovable-th marked row is deleted. Example: of
            ' rows 1 to 5, rows 2 and 4 are marked. The scan removes row 2 and restarts, finds the
            ' old row 4 now at row 3, removes it, and k reaches 2.
            Do While Not LastRowRemoved
                i = i + 1
                If GRD_OutputTypeParamsShown.RowData(i) = -9999 Then
                    'found a row to remove
                    k = k + 1
                    If k = TotalRemovable Then 'this is the last one
                        LastRowRemoved = True
                    End If
                    With GRD_OutputTypeParamsShown
                        ' RemovedRow is the grid row before deletion, which is also the index of
                        ' the matching entry in the display-order array changed below.
                        RemovedRow = i
                        .RemoveItem(RemovedRow)
                        'search again from the top because of the way FlexGrid moves rows up
                        i = 0
                    End With

                    ' Each case closes the gap at RemovedRow the same way. Example:
                    ' NumPipeParamsUsed = 5 and RemovedRow = 2, so j runs 3 to 5, copying entries
                    ' 3, 4 and 5 into 2, 3 and 4. The count becomes 4, and ReDim Preserve trims
                    ' the array to upper bound 4, keeping index 0 and entries 1 to 4. Because the
                    ' grid row goes first and the scan restarts, the next marked row found already
                    ' lines up with the shifted array.
                    Select Case WorkingOutputType

                        Case ComponentData.objtypesEnum.objtypePipe
                            With OutputData
                                For j = (RemovedRow + 1) To .NumPipeParamsUsed
                                    .DisplayOrderPipe(j - 1) = .DisplayOrderPipe(j)
                                Next j
                                .NumPipeParamsUsed = .NumPipeParamsUsed - 1
                                ReDim Preserve .DisplayOrderPipe(.NumPipeParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypePipeTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumPipeTransParamsUsed
                                    .DisplayOrderPipeTrans(j - 1) = .DisplayOrderPipeTrans(j)
                                Next j
                                .NumPipeTransParamsUsed = .NumPipeTransParamsUsed - 1
                                ReDim Preserve .DisplayOrderPipeTrans(.NumPipeTransParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypePipeHTOutput
                            With OutputData
                                For j = (RemovedRow + 1) To .NumPipeHTParamsUsed
                                    .DisplayOrderPipeHT(j - 1) = .DisplayOrderPipeHT(j)
                                Next j
                                .NumPipeHTParamsUsed = .NumPipeHTParamsUsed - 1
                                ReDim Preserve .DisplayOrderPipeHT(.NumPipeHTParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeJct
                            With OutputData
                                For j = (RemovedRow + 1) To .NumJctParamsUsed
                                    .DisplayOrderJct(j - 1) = .DisplayOrderJct(j)
                                Next j
                                .NumJctParamsUsed = .NumJctParamsUsed - 1
                                ReDim Preserve .DisplayOrderJct(.NumJctParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeJctTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumJctTransParamsUsed
                                    .DisplayOrderJctTrans(j - 1) = .DisplayOrderJctTrans(j)
                                Next j
                                .NumJctTransParamsUsed = .NumJctTransParamsUsed - 1
                                ReDim Preserve .DisplayOrderJctTrans(.NumJctTransParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypePumpSummary
                            With OutputData
                                For j = (RemovedRow + 1) To .NumPumpSumParamsUsed
                                    .DisplayOrderPumpSum(j - 1) = .DisplayOrderPumpSum(j)
                                Next j
                                .NumPumpSumParamsUsed = .NumPumpSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderPumpSum(.NumPumpSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypePumpTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumPumpTransSumParamsUsed
                                    .DisplayOrderPumpTrans(j - 1) = .DisplayOrderPumpTrans(j)
                                Next j
                                .NumPumpTransSumParamsUsed = .NumPumpTransSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderPumpTrans(.NumPumpTransSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeValveSummary
                            With OutputData
                                For j = (RemovedRow + 1) To .NumValveSumParamsUsed
                                    .DisplayOrderValveSum(j - 1) = .DisplayOrderValveSum(j)
                                Next j
                                .NumValveSumParamsUsed = .NumValveSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderValveSum(.NumValveSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeValveTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumValveTransSumParamsUsed
                                    .DisplayOrderValveTrans(j - 1) = .DisplayOrderValveTrans(j)
                                Next j
                                .NumValveTransSumParamsUsed = .NumValveTransSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderValveTrans(.NumValveTransSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeHexSummary
                            With OutputData
                                For j = (RemovedRow + 1) To .NumHexSumParamsUsed
                                    .DisplayOrderHexSum(j - 1) = .DisplayOrderHexSum(j)
                                Next j
                                .NumHexSumParamsUsed = .NumHexSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderHexSum(.NumHexSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeHexTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumHexTransSumParamsUsed
                                    .DisplayOrderHexTrans(j - 1) = .DisplayOrderHexTrans(j)
                                Next j
                                .NumHexTransSumParamsUsed = .NumHexTransSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderHexTrans(.NumHexTransSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeTankSummary
                            With OutputData
                                For j = (RemovedRow + 1) To .NumTankSumParamsUsed
                                    .DisplayOrderTankSum(j - 1) = .DisplayOrderTankSum(j)
                                Next j
                                .NumTankSumParamsUsed = .NumTankSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderTankSum(.NumTankSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeTankTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumTankTransSumParamsUsed
                                    .DisplayOrderTankTrans(j - 1) = .DisplayOrderTankTrans(j)
                                Next j
                                .NumTankTransSumParamsUsed = .NumTankTransSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderTankTrans(.NumTankTransSumParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypePipeOptOutput
                            With OutputData
                                For j = (RemovedRow + 1) To .NumPipeOptParamsUsed
                                    .DisplayOrderPipeOpt(j - 1) = .DisplayOrderPipeOpt(j)
                                Next j
                                .NumPipeOptParamsUsed = .NumPipeOptParamsUsed - 1
                                ReDim Preserve .DisplayOrderPipeOpt(.NumPipeOptParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeCostReport
                            With OutputData
                                For j = (RemovedRow + 1) To .NumCostReportParamsUsed
                                    .DisplayOrderCostReport(j - 1) = .DisplayOrderCostReport(j)
                                Next j
                                .NumCostReportParamsUsed = .NumCostReportParamsUsed - 1
                                ReDim Preserve .DisplayOrderCostReport(.NumCostReportParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeSlurryOutput
                            With OutputData
                                For j = (RemovedRow + 1) To .NumSlurryParamsUsed
                                    .DisplayOrderSlurry(j - 1) = .DisplayOrderSlurry(j)
                                Next j
                                .NumSlurryParamsUsed = .NumSlurryParamsUsed - 1
                                ReDim Preserve .DisplayOrderSlurry(.NumSlurryParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeSlurryTransient
                            With OutputData
                                For j = (RemovedRow + 1) To .NumSlurryTransParamsUsed
                                    .DisplayOrderSlurryTrans(j - 1) = .DisplayOrderSlurryTrans(j)
                                Next j
                                .NumSlurryTransParamsUsed = .NumSlurryTransParamsUsed - 1
                                ReDim Preserve .DisplayOrderSlurryTrans(.NumSlurryTransParamsUsed)
                            End With

                        Case ComponentData.objtypesEnum.objtypeForceSet
                            With OutputData
                                For j = (RemovedRow + 1) To .NumForceSumParamsUsed
                                    .DisplayOrderForceSum(j - 1) = .DisplayOrderForceSum(j)
                                Next j
                                .NumForceSumParamsUsed = .NumForceSumParamsUsed - 1
                                ReDim Preserve .DisplayOrderForceSum(.NumForceSumParamsUsed)
                            End With


                        ' For these three types only the grid row is removed; no count or array
                        ' changes.
                        Case ComponentData.objtypesEnum.objtypePipeJctAnnotation
                            'do nothing since set in something outside of the user control

                        Case ComponentData.objtypesEnum.objtypeSummaryTables
                            'do nothing since set in something outside of the user control

                        Case ComponentData.objtypesEnum.objtypePipeRangeSet
                            'do nothing since set in something outside of the user control

                    End Select
                End If
            Loop

            ' Moves the selection to cell (0, 0) in the header row, so no data row stays
            ' highlighted after removal.
            GRD_OutputTypeParamsShown.Select(0, 0)
        End If

        'make sure that workingshowparamrow is no longer set because these parameters were removed anyway
        WorkingShownParamRow = 0

    End Sub

    ''' <summary>
    ''' Copies this form's junction check states into a SelectSpecial_Form limited to junctions and
    ''' shows it modally. If the user confirms, the dialog's check states are copied back.
    ''' </summary>
    Private Sub BTN_SelectSpecialJcts_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectSpecialJcts.Click
        Dim i As Integer, k As Integer, j As Integer, m As Integer
        Dim CancelCheck As Boolean, FormJctIndex As Integer

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim MainForm As SelectSpecial_Form = New SelectSpecial_Form(False)

        With MainForm
            'transfer the showjcts value to the selectspecial form and load the form with the correct showjcts
            .AllowOnlyObjType = ComponentData.objtypesEnum.objtypeJct
            ' Each dialog row i is mapped to row j of this form's list through the shared Value,
            ' so the two lists may hold junctions in different orders or counts.
            For i = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                k = .LST_ShowJcts.RENVEVIAList(i).Value
                j = LST_ShowJcts.RENVEVIAListGetIndex(k)
                ' A junction this list does not show (j below 0) starts unchecked.
                If j >= 0 AndAlso LST_ShowJcts.GetItemChecked(j) = True Then
                    .LST_ShowJcts.SetItemChecked(i, True)
                Else
                    .LST_ShowJcts.SetItemChecked(i, False)
                End If
            Next i
            ' The wait cursor is cleared before the modal dialog opens, since ShowDialog blocks
            ' until the user closes it.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MainForm.ShowDialog()
            'The following code was changed from Me.Visible to the statement below to remove
            'the compiler warning which says that "Control 'xxx' on windows form 'yyy.vb'
            'is used by its default or active instance name."  See FormWasCancelled
            'in CommonControls for more detail.
            CancelCheck = CommonControls.FormWasCancelled(MainForm)
            ' On cancel the dialog is disposed, and this form's list checks and count label are
            ' left exactly as they were.
            If CancelCheck = True Then
                MainForm.Dispose()
                Exit Sub
            End If
            'now transfer all selectspecial info backto this form
            LST_ShowJcts.Visible = False
            ' Items are matched through their Value and AFTListGetIndex, not by position, when
            ' copying checks back from the dialog. A junction this list does not show (j below 0)
            ' is passed over.
            For i = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                k = .LST_ShowJcts.RENVEVIAList(i).Value
                j = LST_ShowJcts.RENVEVIAListGetIndex(k)
                If j < 0 Then
                ElseIf .LST_ShowJcts.GetItemChecked(i) = True Then
                    LST_ShowJcts.SetItemChecked(j, True)
                Else
                    LST_ShowJcts.SetItemChecked(j, False)
                End If
            Next i
            ' After the bulk check update, any selection is cleared before the list is shown
            ' again.
            LST_ShowJcts.SelectedIndex = -1
            LST_ShowJcts.Visible = True
        End With
        ' The dialog is disposed on the confirm path too; the cancel path disposes it earlier.
        MainForm.Dispose()

        'update label which lets the user know the number of junctions displayed
        LBL_JctCount.Text = CommonControls.BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

End Class
