Option Strict Off
Option Explicit On

Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents LST_ShowPipes As RENVEVIACheckedListBox
    Public WithEvents LBL_PipeCount As System.Windows.Forms.Label
    Public WithEvents LST_ShowJcts As RENVEVIACheckedListBox
    Public WithEvents LBL_JctCount As System.Windows.Forms.Label
    Public WithEvents LST_Deltas As RENVEVIAListBox
    Public WithEvents VSC_DeltaList As System.Windows.Forms.VScrollBar
    Public WithEvents CMB_Units As UnitComboBox
    Public WithEvents CMB_Parameters As RENVEVIAComboBox
    Public WithEvents OPT_Inlet_Upstream As System.Windows.Forms.RadioButton
    Public WithEvents LST_JctList_Upstream As RENVEVIAListBox
    Public WithEvents LST_JctList_Downstream As RENVEVIAListBox
    Public WithEvents OPT_Inlet_Downstream As System.Windows.Forms.RadioButton
    Public WithEvents BTN_ChangeColor As System.Windows.Forms.Button

    Private Sub GRD_OutputTypeParamsShown_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_OutputTypeParamsShown.AfterEdit
        If EXE_Mode Then On Error Resume Next

        ' A row move can fire AfterEdit with the wrong row's units already in the cell, so the
        ' saved units text is put back and the flag cleared. Returning here keeps that text out of
        ' the display units arrays.
        If MovingSummaryRows Then
            'restore original units and cancel moving until next event
            'GRD_OutputTypeParamsShown.Col = 2 gets the edit text set to the new units before AfterEdit even is called.
            'So it resets the temptext again to be incorrect by 1 row.....

            GRD_OutputTypeParamsShown.TextMatrix(eventArgs.Row, eventArgs.Col) = UnitsForMoveReset
            ColOnFocusSummary = 0
            RowOnFocusSummary = 0
            MovingSummaryRows = False
            Exit Sub
        End If


        Dim ComboIndex As Integer
        Dim NewCode As String

        ' Column 0 carries the units family in its cell data. BeforeEdit reads the same value and
        ' blocks editing when it is negative, so this only runs for rows with a units list.
        ComboIndex = GRD_OutputTypeParamsShown.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, eventArgs.Row, 0, eventArgs.Row, 0) 'using the "patched" code 10/28/05

        'Get the code from the text string
        NewCode = GetRENVEVIAInternalUnit(ComboIndex, GRD_OutputTypeParamsShown.TextMatrix(eventArgs.Row, eventArgs.Col))

        Select Case WorkingOutputType
            Case objtypesEnum.objtypePipe
                ' The grid row number indexes the display order array directly, so grid rows and
                ' array positions must stay in step, including after row drags.
                OutputData.DisplayOrderPipe(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypePipeTransient
                OutputData.DisplayOrderPipeTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypePipeHTOutput
                OutputData.DisplayOrderPipeHT(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeJct
                OutputData.DisplayOrderJct(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeJctTransient
                OutputData.DisplayOrderJctTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypePumpSummary
                OutputData.DisplayOrderPumpSum(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypePumpTransient
                OutputData.DisplayOrderPumpTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeValveSummary
                OutputData.DisplayOrderValveSum(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeValveTransient
                OutputData.DisplayOrderValveTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeHexSummary
                OutputData.DisplayOrderHexSum(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeHexTransient
                OutputData.DisplayOrderHexTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeTankSummary
                OutputData.DisplayOrderTankSum(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeTankTransient
                OutputData.DisplayOrderTankTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypePipeOptOutput
                OutputData.DisplayOrderPipeOpt(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeCostReport
                OutputData.DisplayOrderCostReport(eventArgs.Row).OutputDisplayUnits = NewCode
                ' Only the cost report also passes the new code on to SetAllUnitsForFamily for the
                ' same combo index.
                Call SetAllUnitsForFamily(ComboIndex, NewCode, False)
            Case objtypesEnum.objtypeSlurryOutput
                OutputData.DisplayOrderSlurry(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeSlurryTransient
                OutputData.DisplayOrderSlurryTrans(eventArgs.Row).OutputDisplayUnits = NewCode
            Case objtypesEnum.objtypeForceSet
                OutputData.DisplayOrderForceSum(eventArgs.Row).OutputDisplayUnits = NewCode
            ' These output types keep no per-row units here, so an edit on them stores nothing.
            Case objtypesEnum.objtypePipeJctAnnotation
            Case objtypesEnum.objtypeCustomPipeSteadyOutput
            Case objtypesEnum.objtypeCustomJctSteadyOutput
            Case objtypesEnum.objtypeCustomPipeTransientOutput
            Case objtypesEnum.objtypeCustomJctTransientOutput
            Case objtypesEnum.objtypeCustomSummary
            Case objtypesEnum.objtypeSummaryTables
            Case objtypesEnum.objtypeDualDiamDynamics
            Case objtypesEnum.objtypePipe2PhaseHTOutput
            Case objtypesEnum.objtypeRimeIceHTOutput
            Case objtypesEnum.objtypePipeRangeSet
        End Select

        ColOnFocusSummary = 0
        RowOnFocusSummary = 0

        Exit Sub

    End Sub

    Private Sub GRD_OutputTypeParamsShown_AfterDragRow(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_OutputTypeParamsShown.AfterDragRow
        ' A drop onto the row it started from changes nothing, so the move and reselect are
        ' skipped.
        If eventArgs.Row = eventArgs.Position Then Exit Sub

        Call MoveShownParam(eventArgs.Row, eventArgs.Position)
        GRD_OutputTypeParamsShown.Select(eventArgs.Position, 0)
    End Sub

    Private Sub GRD_OutputTypeParamsShown_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_OutputTypeParamsShown.BeforeEdit
        If EXE_Mode Then On Error Resume Next

        Dim UnitsType As Integer
        GRD_OutputTypeParamsShown.ComboList = "" 'this allows edit even when combolist is resident in the grid from the last edit event
        eventArgs.Cancel = False
        WorkingShownParamRow = 0

        With GRD_OutputTypeParamsShown

            Select Case eventArgs.Col
                Case 0, 1 'needed for move type rows
                    'Exit now because no editing on this object type will be allowed 
                    ColOnFocusSummary = 0
                    RowOnFocusSummary = 0
                    eventArgs.Cancel = True
                    Exit Sub
                Case 2
                    'This is set to load the appropriate unit type
                    UnitsType = .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpData, eventArgs.Row, 0, eventArgs.Row, 0) 'using the "patched" code 10/28/05
                    ' A negative family in the column 0 data means the row has no units choice.
                    If UnitsType < 0 Then
                        'these items have no editable units option
                        ColOnFocusSummary = 0
                        RowOnFocusSummary = 0
                        eventArgs.Cancel = True
                    Else
                        .ComboList = GetGridComboUnitString(UnitsType, True)
                    End If
            End Select
        End With

    End Sub

    Private Sub GRD_OutputTypeParamsShown_BeforeDragRow(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_OutputTypeParamsShown.BeforeDragRow

    End Sub

    Private Sub GRD_OutputTypeParamsShown_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_OutputTypeParamsShown.MouseDown

        With GRD_OutputTypeParamsShown

            ' A click in column 0 selects the whole row across columns 0 to 2 for moving.
            ' Selecting 0,0 first replaces any earlier range.
            If .MouseCol = 0 Then
                'set move select
                .Select(0, 0)
                .Select(.MouseRow, 0, .MouseRow, 2)
            End If
        End With
    End Sub

    Private Sub GRD_ScenarioColors_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScenarioColors.BeforeEdit

        'on second click or subsequent clicks combolist is blank so this forces an error back to this event
        'when the user wants to edit
        If eventArgs.Col = 1 And eventArgs.Row <> 0 Then
            ' In FlexGrid a ComboList of "..." shows an ellipsis button, which raises
            ' CellButtonClick. Every other cell is made read-only.
            GRD_ScenarioColors.ComboList = "..."
        Else
            GRD_ScenarioColors.ComboList = ""
            eventArgs.Cancel = True
        End If

        'Disable the movement buttons for 1st and last row
        With GRD_ScenarioColors
            ' Row 0 is the header, so row 1 is the first scenario and cannot move up, and the last
            ' row cannot move down.
            If eventArgs.Row = 1 Then
                BTN_MoveScenario_Up.Enabled = False
            Else
                BTN_MoveScenario_Up.Enabled = True
            End If
            If eventArgs.Row = .Rows - 1 Then
                BTN_MoveScenario_Down.Enabled = False
            Else
                BTN_MoveScenario_Down.Enabled = True
            End If
        End With

        Exit Sub
    End Sub

    Private Sub GRD_ScenarioColors_BeforeMouseDown(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_ScenarioColors.BeforeMouseDown
        'This event is designed to allow movement of objects outside of boundaries of flexgrid borders
        'Row and column read functions do not work in this event
        'Mouse row and mouse column do work
        TopCoord = eventArgs.Y
        With GRD_ScenarioColors

            ' A press inside column 0 acts as a row selector: the whole row is highlighted and the
            ' focus box is hidden.
            If eventArgs.X < .ColWidth(0) Then
                'Highlight the row when in this mode
                'Focus rect is the rectangle that highlights a cell when clicked on in flexgrid - removing it removes the box the defines the active cell
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
            Else
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            End If
        End With
    End Sub

    Private Sub GRD_ScenarioColors_CellButtonClick(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ScenarioColors.CellButtonClick
        If eventArgs.Col = 1 Then 'the caption column
            BTN_ChangeColor_Click(BTN_ChangeColor, New System.EventArgs())
        End If
    End Sub

    Private Sub GRD_ScenarioColors_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles GRD_ScenarioColors.DoubleClick
        With GRD_ScenarioColors
            If .Row = 0 Then Exit Sub
            ' A double click whose press landed inside the header height is ignored even if the
            ' current row is a data row.
            If TopCoord < .RowHeight(0) Then Exit Sub
            ' Column 1 holds the ellipsis button, so the cursor is moved to column 0 before the
            ' colour dialog opens.
            If .Col = 1 Then
                'Set the column to 0 -- The column needs to not be be a yes/no type of column (not be the column if for checkbox inputs)
                .Col = 0
                'This line selects the cell at the column specified above and on the current row the user just double clicked on
                .Select(.Row, .Col)
            End If
            'Highlight the row when in this mode
            'Focus rect is the rectangle that highlights a cell when clicked on in flexgrid - removing it removes the box the defines the active cell
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
            .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        End With

        BTN_ChangeColor_Click(BTN_ChangeColor, New System.EventArgs())

    End Sub

    Private Sub LST_ShowJcts_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_ShowJcts.SelectedIndexChanged

        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub

    Private Sub LST_ShowPipes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_ShowPipes.SelectedIndexChanged

        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub

    Private Sub LoadPipesIntoListAndSelect(Optional ByVal FromListZLCsChange As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        ' Nothing is loaded while LoadFlag is set or when there are no pipes.
        If LoadFlag Or MaxPipeIndex = 0 Then
            Exit Sub
        End If

        If Not FormIsLoaded Then
            'it happens once anyway
            Exit Sub
        End If

        ' Taken before the reload so the saved checks can be matched against the old list size.
        Dim NumPipesLoaded As Integer = LST_ShowPipes.RENVEVIAList.Count

        Dim TempSavedSelection(1) As Integer

        'Store current selection in list
        Call SaveItemsInListToArray(LST_ShowPipes, TempSavedSelection, True)

        ' Junction connectors are listed only while the box is checked. Otherwise only normal
        ' pipes are loaded.
        If CHK_ShowJctConnectors.Checked Then
            'this selection makes sure that the number for pipes always displayed is the actual
            'exe pipe index number, not the array position number in lpipeobj prepended by the -1
            Call LoadPipesIntoList(LST_ShowPipes, False, False, False, pipeListLoadType.All, -1)
        Else
            Call LoadPipesIntoList(LST_ShowPipes, False, False, False, pipeListLoadType.NormalPipes, -1)
        End If

        Dim I As Integer

        If FromListZLCsChange Then
            'automatic deselection of junction connectors, not from change in the show jct connectors checkbox
            For I = 0 To LST_ShowPipes.Items.Count - 1
                ' Only connectors are touched. When the box is checked their check mark is set
                ' again after the reload.
                If PipeObj(LST_ShowPipes.RENVEVIAList(I).Value).isJctConnector Then 'only interested if this is a junction connector
                    If CHK_ShowJctConnectors.Checked Then
                        'no change to selection status
                        LST_ShowPipes.RENVEVIAListSetCheckedItem(LST_ShowPipes.RENVEVIAList(I).Value)
                    Else
                        'deselect
                        '5/23/08 No longer deselect things, there are bugs in the coverup code in the list box and a 
                        'bigger one that is unknown that crashes delete and establish object type functions
                        'the bugs in the list box are solved by ClearSelected fx in the list add causing the selection
                        'to always happen, they do not if one single list item is selected not matter what else is going on
                        ', but that selection is then left alone by the list copy design almost always (bug)
                        'The solution apparently is to always deselect, at least in afticheckedlistbox
                        'This is almost a show stopper for this update and has no reasonable explanation

                    End If
                End If
            Next
        End If

        ' Checks saved before the reload are put back on the new list.
        Call SelectItemsInListFromArray(LST_ShowPipes, TempSavedSelection, NumPipesLoaded, False)

        'Remove index selection - this does not remove check marks
        LST_ShowPipes.ClearSelected()

        'Update selection counter
        LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")

    End Sub

    Private Sub LoadJctsIntoListAndSelect()

        If EXE_Mode Then On Error Resume Next

        ' Same guards as the pipe list: skip while loading, when there are no junctions, or before
        ' the form has loaded.
        If LoadFlag Or MaxJctIndex = 0 Then Exit Sub

        If Not FormIsLoaded Then
            'it happens once anyway
            Exit Sub
        End If

        ' Count taken before the reload, for matching the saved checks.
        Dim NumJcts As Integer = LST_ShowJcts.RENVEVIAList.Count


        Dim TempSavedSelection(1) As Integer

        'Store current selection in list
        Call SaveItemsInListToArray(LST_ShowJcts, TempSavedSelection, True)

        Call LoadJctsIntoList(LST_ShowJcts, 0, False, 0, False, False, True, True, -1)

        Call SelectItemsInListFromArray(LST_ShowJcts, TempSavedSelection, NumJcts, False)

        'Remove index selection - this does not not remove check marks
        LST_ShowJcts.SelectedIndex = -1

        'Update selection counter
        LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")

    End Sub

    Private Sub BTN_AddDelta_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AddDelta.Click

        Dim TempJct As Integer
        Dim DeltaAUnit As Integer
        Dim DeltaBUnit As Integer

        ' Both an upstream and a downstream junction must be selected.
        If LST_JctList_Upstream.SelectedIndex < 0 Then Exit Sub
        If LST_JctList_Downstream.SelectedIndex < 0 Then Exit Sub

        TempJct = LST_JctList_Upstream.RENVEVIAListSelectedValue
        DeltaAUnit = JctObj(TempJct).Number

        TempJct = LST_JctList_Downstream.RENVEVIAListSelectedValue
        DeltaBUnit = JctObj(TempJct).Number

        ' A delta between a junction and itself is not added.
        If DeltaAUnit = DeltaBUnit Then Exit Sub

        ' The working copy TempDelta and the list grow together, one entry per add.
        TempNumDeltas = TempNumDeltas + 1
        ' Grow by five spare slots so most adds skip reallocation. Example: with TempDelta(0 To 3)
        ' and TempNumDeltas now 4, the array becomes 0 To 9. TempNumDeltas is raised before use,
        ' so entries start at index 1 and slot 0 of TempDelta is never filled here.
        If UBound(TempDelta) < TempNumDeltas Then ReDim Preserve TempDelta(TempNumDeltas + 5)

        TempDelta(TempNumDeltas).DeltaType = CMB_Parameters.RENVEVIAListSelectedValue
        TempDelta(TempNumDeltas).JctDeltaUnits = CMB_Units.RENVEVIAListSelectedNameText
        ' JctDeltas(0) gets the same type, units and junctions as the new entry, and the list text
        ' below is built from index 0, so every write to JctDeltas(0) must happen before
        ' BuildDeltaString(0).
        JctDeltas(0).DeltaType = CMB_Parameters.RENVEVIAListSelectedValue
        JctDeltas(0).JctDeltaUnits = CMB_Units.RENVEVIAListSelectedNameText

        If OPT_Inlet_Upstream.Checked Then
            TempDelta(TempNumDeltas).UpJct = DeltaAUnit
            JctDeltas(0).UpJct = DeltaAUnit
        Else
            ' The sign records the radio choice: positive when the inlet option is checked,
            ' negated otherwise. Example: junction number 12 with the option unchecked is stored
            ' as -12.
            TempDelta(TempNumDeltas).UpJct = -DeltaAUnit
            JctDeltas(0).UpJct = -DeltaAUnit
        End If

        If OPT_Inlet_Downstream.Checked Then
            TempDelta(TempNumDeltas).DownJct = DeltaBUnit
            JctDeltas(0).DownJct = DeltaBUnit
        Else
            TempDelta(TempNumDeltas).DownJct = -DeltaBUnit
            JctDeltas(0).DownJct = -DeltaBUnit
        End If

        'populate the deltalist
        LST_Deltas.RENVEVIAListAdd(BuildDeltaString(0), TempDelta(TempNumDeltas).DeltaType)

        ' A WinForms scrollbar only reaches Maximum - LargeChange + 1, so LargeChange - 1 is added
        ' to let the last item be reached. Example: 10 items with LargeChange 5 gives Maximum 13
        ' and a top Value of 9.
        VSC_DeltaList.Maximum = LST_Deltas.RENVEVIAList.Count - 1 + VSC_DeltaList.LargeChange - 1

    End Sub

End Class
