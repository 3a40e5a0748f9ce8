Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports AFT.Forms.MsgBoxStyle
Imports DevExpress.XtraGrid.Columns

Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

#Region " STRUCTURE Declarations "
#End Region

#Region " PRIVATE VARIABLE Declarations "

    '  Each object type whose Variables can be displayed has a related OutputType
    '  these are Constant types from ComponentData
#End Region

#Region "   CONTROL EVENTS "

    ''' <summary>
    ''' Adds every selected parameter for the current WorkingOutputType as a contiguous block in the
    ''' shown-parameters grid. The block goes just below WorkingShownParamRow, or at the end of the
    ''' grid when no row is set. Each one is appended to the end of its display-order array and then
    ''' moved up to its insertion row.
    ''' </summary>
    Private Sub BTN_AddOutputParam_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_AddOutputParam.Click

        Dim I As Integer, AddedCount As Integer
        Dim Units As String
        Dim TempRow As Integer
        Dim J As Integer, K As Integer
        Dim TempMsg As String, TempObj As Object

        ' In EXE_Mode any runtime error is skipped and the next statement runs. Outside that mode,
        ' errors are raised normally.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ' The grid is put into list-box selection mode on every click, even when nothing is
        ' selected and nothing is added.
        GRD_OutputTypeParamsShown.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox

        ' SelectedIndex is -1 when the list has no selection, which sends control to the message
        ' in the Else branch.
        If LST_OutputTypeParameters.SelectedIndex >= 0 Then

            ' Any add clears the CHK_DB check box before the display arrays change.
            If CHK_DB.CheckState = CheckState.Checked Then
                CHK_DB.CheckState = CheckState.Unchecked
            End If

            ' Picks the first insertion row. If row 3 is the working row, new parameters go to
            ' rows 4, 5 and so on. With no working row, the grid's row count is the index just
            ' past its last row, so new rows are appended.
            If WorkingShownParamRow > 0 Then
                TempRow = WorkingShownParamRow + 1
            Else ' shown parameters is empty
                TempRow = GRD_OutputTypeParamsShown.Rows
            End If

            AddedCount = 0
            For J = 0 To LST_OutputTypeParameters.SelectedItems.Count - 1
                ' The item's Value holds the parameter's index into that type's output-parameter
                ' table, not its position in the list. That index becomes ParamID.
                I = LST_OutputTypeParameters.SelectedItems(J).Value 'Original code used .Itemdata(listindex)
                ' This is counted for every selected item, including the types in the empty cases
                ' further down.
                AddedCount += 1

                ' Each object type keeps its own counter and DisplayOrder array in OutputData.
                ' Every branch follows the same four steps against its own pair.
                Select Case WorkingOutputType
                    Case ComponentData.objtypesEnum.objtypePipe
                        ' The arrays are used from index 1. With 3 parameters already shown, the
                        ' counter becomes 4, ReDim Preserve grows the array to 4 and keeps the old
                        ' entries, and the new entry is written at 4. GridColumn starts at 0
                        ' because MoveShownParam reassigns it.
                        With ComponentData.OutputData
                            .NumPipeParamsUsed = .NumPipeParamsUsed + 1
                            ReDim Preserve .DisplayOrderPipe(.NumPipeParamsUsed)
                            .DisplayOrderPipe(.NumPipeParamsUsed).GridColumn = 0
                            .DisplayOrderPipe(.NumPipeParamsUsed).ParamID = I
                            ' MoveShownParam must run before the load. LoadShownParamsForType
                            ' reads the DisplayOrder entry at TempRow, which holds the new
                            ' parameter only after the move from the last slot.
                            Call MoveShownParam(.NumPipeParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypePipe, ComponentData.PipeOutputParams(I), I, .DisplayOrderPipe(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypePipeTransient
                        With ComponentData.OutputData
                            .NumPipeTransParamsUsed = .NumPipeTransParamsUsed + 1
                            ReDim Preserve .DisplayOrderPipeTrans(.NumPipeTransParamsUsed)
                            .DisplayOrderPipeTrans(.NumPipeTransParamsUsed).GridColumn = 0
                            .DisplayOrderPipeTrans(.NumPipeTransParamsUsed).ParamID = I
                            Call MoveShownParam(.NumPipeTransParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.PipeTransOutputParams(I), I, .DisplayOrderPipeTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypePipeHTOutput
                        With ComponentData.OutputData
                            .NumPipeHTParamsUsed = .NumPipeHTParamsUsed + 1
                            ReDim Preserve .DisplayOrderPipeHT(.NumPipeHTParamsUsed)
                            .DisplayOrderPipeHT(.NumPipeHTParamsUsed).GridColumn = 0
                            .DisplayOrderPipeHT(.NumPipeHTParamsUsed).ParamID = I
                            Call MoveShownParam(.NumPipeHTParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypePipeHTOutput, ComponentData.PipeHTOutputParams(I), I, .DisplayOrderPipeHT(TempRow), TempRow)
                        End With

                    Case ComponentData.objtypesEnum.objtypeJct
                        With ComponentData.OutputData
                            .NumJctParamsUsed = .NumJctParamsUsed + 1
                            ReDim Preserve .DisplayOrderJct(.NumJctParamsUsed)
                            .DisplayOrderJct(.NumJctParamsUsed).GridColumn = 0
                            .DisplayOrderJct(.NumJctParamsUsed).ParamID = I
                            Call MoveShownParam(.NumJctParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeJct, ComponentData.JctOutputParams(I), I, .DisplayOrderJct(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeJctTransient
                        With ComponentData.OutputData
                            .NumJctTransParamsUsed = .NumJctTransParamsUsed + 1
                            ReDim Preserve .DisplayOrderJctTrans(.NumJctTransParamsUsed)
                            .DisplayOrderJctTrans(.NumJctTransParamsUsed).GridColumn = 0
                            .DisplayOrderJctTrans(.NumJctTransParamsUsed).ParamID = I
                            Call MoveShownParam(.NumJctTransParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeJctTransient, ComponentData.JctTransOutputParams(I), I, .DisplayOrderJctTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypePumpSummary
                        With ComponentData.OutputData
                            .NumPumpSumParamsUsed = .NumPumpSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderPumpSum(.NumPumpSumParamsUsed)
                            .DisplayOrderPumpSum(.NumPumpSumParamsUsed).GridColumn = 0
                            .DisplayOrderPumpSum(.NumPumpSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumPumpSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypePumpSummary, ComponentData.PumpSumOutputParams(I), I, .DisplayOrderPumpSum(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypePumpTransient
                        With ComponentData.OutputData
                            .NumPumpTransSumParamsUsed = .NumPumpTransSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderPumpTrans(.NumPumpTransSumParamsUsed)
                            .DisplayOrderPumpTrans(.NumPumpTransSumParamsUsed).GridColumn = 0
                            .DisplayOrderPumpTrans(.NumPumpTransSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumPumpTransSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypePumpTransient, ComponentData.PumpTransSumOutputParams(I), I, .DisplayOrderPumpTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeValveSummary
                        With ComponentData.OutputData
                            .NumValveSumParamsUsed = .NumValveSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderValveSum(.NumValveSumParamsUsed)
                            .DisplayOrderValveSum(.NumValveSumParamsUsed).GridColumn = 0
                            .DisplayOrderValveSum(.NumValveSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumValveSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeValveSummary, ComponentData.ValveSumOutputParams(I), I, .DisplayOrderValveSum(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeValveTransient
                        With ComponentData.OutputData
                            .NumValveTransSumParamsUsed = .NumValveTransSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderValveTrans(.NumValveTransSumParamsUsed)
                            .DisplayOrderValveTrans(.NumValveTransSumParamsUsed).GridColumn = 0
                            .DisplayOrderValveTrans(.NumValveTransSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumValveTransSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeValveTransient, ComponentData.ValveTransSumOutputParams(I), I, .DisplayOrderValveTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeHexSummary
                        With ComponentData.OutputData
                            .NumHexSumParamsUsed = .NumHexSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderHexSum(.NumHexSumParamsUsed)
                            .DisplayOrderHexSum(.NumHexSumParamsUsed).GridColumn = 0
                            .DisplayOrderHexSum(.NumHexSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumHexSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeHexSummary, ComponentData.HexSumOutputParams(I), I, .DisplayOrderHexSum(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeHexTransient
                        With ComponentData.OutputData
                            .NumHexTransSumParamsUsed = .NumHexTransSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderHexTrans(.NumHexTransSumParamsUsed)
                            .DisplayOrderHexTrans(.NumHexTransSumParamsUsed).GridColumn = 0
                            .DisplayOrderHexTrans(.NumHexTransSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumHexTransSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeHexTransient, ComponentData.HexTransSumOutputParams(I), I, .DisplayOrderHexTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeTankSummary
                        With ComponentData.OutputData
                            .NumTankSumParamsUsed = .NumTankSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderTankSum(.NumTankSumParamsUsed)
                            .DisplayOrderTankSum(.NumTankSumParamsUsed).GridColumn = 0
                            .DisplayOrderTankSum(.NumTankSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumTankSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeTankSummary, ComponentData.TankSumOutputParams(I), I, .DisplayOrderTankSum(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeTankTransient
                        With ComponentData.OutputData
                            .NumTankTransSumParamsUsed = .NumTankTransSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderTankTrans(.NumTankTransSumParamsUsed)
                            .DisplayOrderTankTrans(.NumTankTransSumParamsUsed).GridColumn = 0
                            .DisplayOrderTankTrans(.NumTankTransSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumTankTransSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeTankTransient, ComponentData.TankTransSumOutputParams(I), I, .DisplayOrderTankTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypePipeOptOutput
                        With ComponentData.OutputData
                            .NumPipeOptParamsUsed = .NumPipeOptParamsUsed + 1
                            ReDim Preserve .DisplayOrderPipeOpt(.NumPipeOptParamsUsed)
                            .DisplayOrderPipeOpt(.NumPipeOptParamsUsed).GridColumn = 0
                            .DisplayOrderPipeOpt(.NumPipeOptParamsUsed).ParamID = I
                            Call MoveShownParam(.NumPipeOptParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypePipeOptOutput, ComponentData.PipeOptOutputParams(I), I, .DisplayOrderPipeOpt(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeCostReport
                        With ComponentData.OutputData
                            For K = 1 To .NumCostReportParamsUsed
                                If .DisplayOrderCostReport(K).ParamID = I Then
                                    TempMsg = "Cost Report parameters can only be added once."
                                    TempObj = Me
                                    ShowMessage(TempMsg, MessageBoxButtons.OK, vbExclamation, TempObj)
                                    Exit Sub
                                End If
                            Next K
                            ' DO THIS BEFORE FINAL RESIZING OF THE DISPLAYORDER ARRAY WHICH USES THE OLD NUMBER OF PARAMETERS
                            ' Figure out the 1st instance of this unit in the display list - to use as the Preferred unit
                            If ComponentData.CostReportOutputParams(I).UnitType = 20 Then 'It is a cost number
                                Units = ComponentData.ParameterData.PreferredUnits(20)
                                For K = 1 To .NumCostReportParamsUsed
                                    ' The scan uses each existing entry's ParamID to look up its
                                    ' definition and compare UnitType. It stops at the first
                                    ' match, so list order decides which units win.
                                    If ComponentData.CostReportOutputParams(.DisplayOrderCostReport(K).ParamID).UnitType = ComponentData.CostReportOutputParams(I).UnitType Then
                                        Units = .DisplayOrderCostReport(K).OutputDisplayUnits
                                        Exit For
                                    End If
                                Next K
                            End If
                            ' Insert the new Variable at the appropriate place
                            .NumCostReportParamsUsed = .NumCostReportParamsUsed + 1
                            ' Growing the array after the unit scan keeps the scan limited to the
                            ' parameters that existed before this add.
                            ReDim Preserve .DisplayOrderCostReport(.NumCostReportParamsUsed)
                            ' not really needed, since Move will re-assign, but needs default for new ones
                            .DisplayOrderCostReport(.NumCostReportParamsUsed).GridColumn = 0
                            .DisplayOrderCostReport(.NumCostReportParamsUsed).ParamID = I
                            ' OutputDisplayUnits is written only for parameters flagged UsesUnits.
                            ' Other parameters leave the new entry's units at their default.
                            If ComponentData.CostReportOutputParams(I).UsesUnits Then
                                .DisplayOrderCostReport(.NumCostReportParamsUsed).OutputDisplayUnits = Units
                            End If
                            ' As in the other branches, the move has to happen before the load so
                            ' that DisplayOrderCostReport(TempRow) is the cost-report entry just
                            ' added.
                            Call MoveShownParam(.NumCostReportParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeCostReport, ComponentData.CostReportOutputParams(I), I, .DisplayOrderCostReport(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeSlurryOutput
                        With ComponentData.OutputData
                            .NumSlurryParamsUsed = .NumSlurryParamsUsed + 1
                            ReDim Preserve .DisplayOrderSlurry(.NumSlurryParamsUsed)
                            .DisplayOrderSlurry(.NumSlurryParamsUsed).GridColumn = 0
                            .DisplayOrderSlurry(.NumSlurryParamsUsed).ParamID = I
                            Call MoveShownParam(.NumSlurryParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeSlurryOutput, ComponentData.SlurryOutputParams(I), I, .DisplayOrderSlurry(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeSlurryTransient
                        With ComponentData.OutputData
                            .NumSlurryTransParamsUsed = .NumSlurryTransParamsUsed + 1
                            ReDim Preserve .DisplayOrderSlurryTrans(.NumSlurryTransParamsUsed)
                            .DisplayOrderSlurryTrans(.NumSlurryTransParamsUsed).GridColumn = 0
                            .DisplayOrderSlurryTrans(.NumSlurryTransParamsUsed).ParamID = I
                            Call MoveShownParam(.NumSlurryTransParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeSlurryTransient, ComponentData.SlurryTransOutputParams(I), I, .DisplayOrderSlurryTrans(TempRow), TempRow)
                        End With
                    Case ComponentData.objtypesEnum.objtypeForceSet
                        With ComponentData.OutputData
                            .NumForceSumParamsUsed = .NumForceSumParamsUsed + 1
                            ReDim Preserve .DisplayOrderForceSum(.NumForceSumParamsUsed)
                            .DisplayOrderForceSum(.NumForceSumParamsUsed).GridColumn = 0
                            .DisplayOrderForceSum(.NumForceSumParamsUsed).ParamID = I
                            Call MoveShownParam(.NumForceSumParamsUsed, TempRow)
                            LoadShownParamsForType(ComponentData.objtypesEnum.objtypeForceSet, ComponentData.ForceSumOutputParams(I), I, .DisplayOrderForceSum(TempRow), TempRow)
                        End With

                    ' These three types are matched but change neither OutputData nor the grid.
                    ' TempRow below still advances for them.
                    Case ComponentData.objtypesEnum.objtypePipeJctAnnotation
                    Case ComponentData.objtypesEnum.objtypeSummaryTables
                    Case ComponentData.objtypesEnum.objtypePipeRangeSet


                End Select

                ' Advancing by one keeps the selected parameters in selection order. Items
                ' inserted at rows 4 and 5 leave TempRow at 6.
                TempRow = TempRow + 1

            Next J

            ' Answer message if nothing was added
            If AddedCount = 0 Then
                TempMsg = "No parameters were selected to Add."
                TempObj = Me
                ShowMessage(TempMsg, MessageBoxButtons.OK, vbExclamation, TempObj)
            End If

            ' Reset selection for easier subsequent actions
            With GRD_OutputTypeParamsShown
                ' TempRow - 1 is the last row inserted, 5 in that example. That row is made
                ' current and scrolled into view.
                .Row = TempRow - 1
                .ShowCell(TempRow - 1, 0)
            End With

        Else ' No item selected
            TempMsg = "No parameters are selected for adding."
            TempObj = Me
            ShowMessage(TempMsg, MessageBoxButtons.OK, vbExclamation, TempObj)
        End If

    End Sub
    ''' <summary>
    ''' Discards edits made in the form by copying the saved structure back into the shared
    ''' OutputData.
    ''' </summary>
    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click

        ' -------------------------------------------------------
        ' restore and clean-up
        ' -------------------------------------------------------

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' This must run before the form closes, because other code reads ComponentData.OutputData
        ' directly rather than through this form.
        Call ComponentData.OutputData.CopyMeFrom(SaveOutputDataStructure)

        ' TempDelta is released so that no working delta data remains after cancelling.
        TempDelta = Nothing

        ' -------------------------------------------------------
        ' close
        ' -------------------------------------------------------

        Me.Close()

    End Sub


    ''' <summary>
    ''' Empties the delta list by setting the count to zero and then rebinding. The count has to be
    ''' cleared first so that the rebind sees it.
    ''' </summary>
    Private Sub BTN_ClearAllDeltas_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ClearAllDeltas.Click
        TempNumDeltas = 0
        LST_Deltas.BindStart()
        LST_Deltas.BindEnd() 'To fill the AFTList
        ' A WinForms scroll bar can reach at most Maximum - LargeChange + 1, and this formula
        ' makes that equal to the last item index. With 5 items and LargeChange 3, Maximum is 4 +
        ' 2 = 6, and the top reachable value is 6 - 3 + 1 = 4.
        VSC_DeltaList.Maximum = LST_Deltas.RENVEVIAList.Count - 1 + VSC_DeltaList.LargeChange - 1

    End Sub


    ''' <summary>
    ''' Replaces the current output settings with application defaults and rebuilds the form from
    ''' them. The OK button gets focus afterwards.
    ''' </summary>
    Private Sub BTN_AppDefaults_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_AppDefaults.Click

        ' Set Defaults

        If GlobalDeclarations.EXE_Mode Then
            ' Errors are skipped in EXE_Mode, so the cursor reset at the end is still reached if a
            ' step fails.
            On Error Resume Next
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The check box is cleared before the defaults load, as it is in the add handler.
        CHK_DB.CheckState = CheckState.Unchecked

        ' Loads defaults for objtypeBoth with the True flag, overwriting ComponentData.OutputData
        ' in place. Cancel can still restore the saved copy afterwards.
        Call ComponentData.LoadOutputPrefDefaults(ComponentData.OutputData, ComponentData.objtypesEnum.objtypeBoth, True)

        ' The tab-click handler is called directly with LoadFlag set, which per the comment
        ' removes list items. LoadFlag is cleared before LoadOutputData(False) fills the controls
        ' from the new defaults.
        LoadFlag = True ' To remove List Items
        Call TBS_OutputType_Click(TBS_OutputType, New EventArgs())
        LoadFlag = False ' To put in new List items
        Call LoadOutputData(False)

        ' Focus is requested only when OK is visible and enabled, since a hidden or disabled
        ' control cannot take focus.
        With BTN_OK
            If .Visible And .Enabled Then
                .Focus()
            End If
        End With

        ' Restores the normal cursor set to WaitCursor at the start of the handler.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the help topic registered for the Output_Control_Window entry of HelpSource.HelpEnum.
    ''' </summary>
    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Output_Control_Window).OpenHelpFile()

    End Sub
#End Region

End Class
