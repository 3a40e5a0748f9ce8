' Manages the output control form's list of shown parameters and one of its grids. It reorders a
' parameter within its output type's display-order array, applies one unit choice to every
' parameter of a unit family, and shows the description of the selected parameter. It also sizes
' the scenario colour grid. The code branches on the form's WorkingOutputType to pick which
' ComponentData.OutputData array, and which parameter catalogue, to use. Each shown entry carries
' a ParamID that indexes that catalogue, and the catalogue's UnitType links the entry to a unit
' family. Changes are written straight into ComponentData.OutputData, and UnitsForMoveReset and
' WorkingShownParamRow are left on the form for its other handlers.
Option Compare Text
Imports System.Data
Imports C1.Win.C1FlexGrid.Classic


Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Move a row from FromRow to ToRow and renumber the display order.
    ''' </summary>
    Private Sub MoveShownParam(ByRef FromRow As Integer, ByRef ToRow As Integer)
        ' Equal rows return at once, so neither array is touched and UnitsForMoveReset keeps
        ' whatever value it held before the call.
        If FromRow = ToRow Then Exit Sub  ' nothing to do
        ' The record being moved is held here because the shift loop below overwrites its slot
        ' first; without this copy the moved record would be lost.
        Dim TempStore As ComponentData.OutputDisplayStruct  ' to save one record while it is being shuffled.
        Dim Increment As Integer
        Dim Index As Integer
        ' The direction decides which way the entries between the two rows slide. Moving to a
        ' higher row pulls each intervening entry up one slot toward FromRow. Moving to a lower
        ' row pushes each one down one slot.
        If FromRow < ToRow Then
            Increment = +1
        Else
            Increment = -1
        End If
        ' Every case below repeats the same rotation on its own array. A WorkingOutputType with no
        ' case leaves every array and UnitsForMoveReset unchanged.
        Select Case WorkingOutputType
            Case ComponentData.objtypesEnum.objtypePipe
                With ComponentData.OutputData
                    TempStore = .DisplayOrderPipe(FromRow)
                    ' The loop stops one slot short of ToRow so that ToRow is free for the saved
                    ' record. For FromRow 2 and ToRow 5 it runs for 2, 3 and 4, copying 3 into 2,
                    ' 4 into 3 and 5 into 4. For FromRow 5 and ToRow 2 it runs for 5, 4 and 3 with
                    ' a step of -1, copying 4 into 5, 3 into 4 and 2 into 3.
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderPipe(Index) = .DisplayOrderPipe(Index + Increment)
                    Next
                    ' Writing the saved record into ToRow completes the rotation, so every entry
                    ' appears exactly once. Neither row is range-checked here, so both must
                    ' already be valid indexes of the array.
                    .DisplayOrderPipe(ToRow) = TempStore
                    ' This is read after the shift, so it takes the units of the entry that now
                    ' sits at FromRow. In the 2-to-5 example, that is the entry that was at row 3.
                    UnitsForMoveReset = .DisplayOrderPipe(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypePipeTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderPipeTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderPipeTrans(Index) = .DisplayOrderPipeTrans(Index + Increment)
                    Next
                    .DisplayOrderPipeTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderPipeTrans(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypePipeHTOutput
                With ComponentData.OutputData
                    TempStore = .DisplayOrderPipeHT(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderPipeHT(Index) = .DisplayOrderPipeHT(Index + Increment)
                    Next
                    .DisplayOrderPipeHT(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderPipeHT(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeJct
                With ComponentData.OutputData
                    TempStore = .DisplayOrderJct(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderJct(Index) = .DisplayOrderJct(Index + Increment)
                    Next
                    .DisplayOrderJct(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderJct(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeJctTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderJctTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderJctTrans(Index) = .DisplayOrderJctTrans(Index + Increment)
                    Next
                    .DisplayOrderJctTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderJctTrans(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypePumpSummary
                With ComponentData.OutputData
                    TempStore = .DisplayOrderPumpSum(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderPumpSum(Index) = .DisplayOrderPumpSum(Index + Increment)
                    Next
                    .DisplayOrderPumpSum(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderPumpSum(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypePumpTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderPumpTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderPumpTrans(Index) = .DisplayOrderPumpTrans(Index + Increment)
                    Next
                    .DisplayOrderPumpTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderPumpTrans(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeValveSummary
                With ComponentData.OutputData
                    TempStore = .DisplayOrderValveSum(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderValveSum(Index) = .DisplayOrderValveSum(Index + Increment)
                    Next
                    .DisplayOrderValveSum(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderValveSum(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeValveTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderValveTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderValveTrans(Index) = .DisplayOrderValveTrans(Index + Increment)
                    Next
                    .DisplayOrderValveTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderValveTrans(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeHexSummary
                With ComponentData.OutputData
                    TempStore = .DisplayOrderHexSum(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderHexSum(Index) = .DisplayOrderHexSum(Index + Increment)
                    Next
                    .DisplayOrderHexSum(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderHexSum(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeHexTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderHexTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderHexTrans(Index) = .DisplayOrderHexTrans(Index + Increment)
                    Next
                    .DisplayOrderHexTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderHexTrans(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeTankSummary
                With ComponentData.OutputData
                    TempStore = .DisplayOrderTankSum(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderTankSum(Index) = .DisplayOrderTankSum(Index + Increment)
                    Next
                    .DisplayOrderTankSum(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderTankSum(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeTankTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderTankTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderTankTrans(Index) = .DisplayOrderTankTrans(Index + Increment)
                    Next
                    .DisplayOrderTankTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderTankTrans(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypePipeOptOutput
                With ComponentData.OutputData
                    TempStore = .DisplayOrderPipeOpt(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderPipeOpt(Index) = .DisplayOrderPipeOpt(Index + Increment)
                    Next
                    .DisplayOrderPipeOpt(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderPipeOpt(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeCostReport
                With ComponentData.OutputData
                    TempStore = .DisplayOrderCostReport(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderCostReport(Index) = .DisplayOrderCostReport(Index + Increment)
                    Next
                    .DisplayOrderCostReport(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderCostReport(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                With ComponentData.OutputData
                    TempStore = .DisplayOrderSlurry(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderSlurry(Index) = .DisplayOrderSlurry(Index + Increment)
                    Next
                    .DisplayOrderSlurry(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderSlurry(FromRow).OutputDisplayUnits
                End With
            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                With ComponentData.OutputData
                    TempStore = .DisplayOrderSlurryTrans(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderSlurryTrans(Index) = .DisplayOrderSlurryTrans(Index + Increment)
                    Next
                    .DisplayOrderSlurryTrans(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderSlurryTrans(FromRow).OutputDisplayUnits
                End With
            ' The force set type is moved within the DisplayOrderForceSum array, following the
            ' same rotation as the other cases.
            Case ComponentData.objtypesEnum.objtypeForceSet
                With ComponentData.OutputData
                    TempStore = .DisplayOrderForceSum(FromRow)
                    For Index = FromRow To ToRow - Increment Step Increment
                        .DisplayOrderForceSum(Index) = .DisplayOrderForceSum(Index + Increment)
                    Next
                    .DisplayOrderForceSum(ToRow) = TempStore
                    UnitsForMoveReset = .DisplayOrderForceSum(FromRow).OutputDisplayUnits
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Writes NewUnits onto every shown parameter whose catalogue unit type equals UnitFamily. It
    ''' does this either for the current output type only or for a range of output types, and then
    ''' refreshes the units column of the shown-parameters grid.
    ''' </summary>
    Private Sub SetAllUnitsForFamily(ByRef UnitFamily As Integer, ByRef NewUnits As String, ByRef ChangeAllTypes As Boolean)

        ' Only in EXE_Mode are run-time errors skipped, with execution carrying on at the next
        ' statement. An out-of-range ParamID would then leave that entry unchanged instead of
        ' stopping the update. Outside EXE_Mode errors go back to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim JtoUse As Integer
        Dim StartOT As ComponentData.objtypesEnum, EndOT As ComponentData.objtypesEnum
        ' With ChangeAllTypes the loop walks the enum by numeric value from objtypeJct to
        ' objtypeCostReportJcts. A type outside that span is never visited, and a type inside it
        ' with no Case below is simply passed over.
        If ChangeAllTypes Then
            StartOT = ComponentData.objtypesEnum.objtypeJct
            EndOT = ComponentData.objtypesEnum.objtypeCostReportJcts
        Else
            ' Setting both bounds to WorkingOutputType makes the loop run exactly once, for the
            ' type currently being edited.
            StartOT = WorkingOutputType
            EndOT = WorkingOutputType
        End If

        For OT = StartOT To EndOT
            Select Case OT
                ' These types hold no per-parameter display units, so they are skipped explicitly.
                Case ComponentData.objtypesEnum.objtypePipeJctAnnotation
                    Continue For

                Case ComponentData.objtypesEnum.objtypeSummaryTables
                    Continue For

                Case ComponentData.objtypesEnum.objtypePipeRangeSet
                    Continue For
                Case ComponentData.objtypesEnum.objtypePipe
                    With ComponentData.OutputData
                        ' The count of used entries bounds the loop, so a type with no shown
                        ' parameters (count 0) runs no iterations.
                        For Index = 1 To .NumPipeParamsUsed
                            ' ParamID is the entry's index into the type's parameter catalogue.
                            ' Its UnitType there decides whether the entry belongs to the family.
                            JtoUse = .DisplayOrderPipe(Index).ParamID
                            ' Only matching entries are overwritten. For example, with a family
                            ' for pressure, flow-rate entries in the same list keep their own
                            ' units.
                            If ComponentData.PipeOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderPipe(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypePipeTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumPipeTransParamsUsed
                            JtoUse = .DisplayOrderPipeTrans(Index).ParamID
                            If ComponentData.PipeTransOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderPipeTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypePipeHTOutput
                    With ComponentData.OutputData
                        For Index = 1 To .NumPipeHTParamsUsed
                            JtoUse = .DisplayOrderPipeHT(Index).ParamID
                            If ComponentData.PipeHTOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderPipeHT(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeJct
                    With ComponentData.OutputData
                        For Index = 1 To .NumJctParamsUsed
                            JtoUse = .DisplayOrderJct(Index).ParamID
                            If ComponentData.JctOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderJct(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeJctTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumJctTransParamsUsed
                            JtoUse = .DisplayOrderJctTrans(Index).ParamID
                            If ComponentData.JctTransOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderJctTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypePumpSummary
                    With ComponentData.OutputData
                        For Index = 1 To .NumPumpSumParamsUsed
                            JtoUse = .DisplayOrderPumpSum(Index).ParamID
                            If ComponentData.PumpSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderPumpSum(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypePumpTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumPumpTransSumParamsUsed
                            JtoUse = .DisplayOrderPumpTrans(Index).ParamID
                            If ComponentData.PumpTransSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderPumpTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeValveSummary
                    With ComponentData.OutputData
                        For Index = 1 To .NumValveSumParamsUsed
                            JtoUse = .DisplayOrderValveSum(Index).ParamID
                            If ComponentData.ValveSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderValveSum(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeValveTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumValveTransSumParamsUsed
                            JtoUse = .DisplayOrderValveTrans(Index).ParamID
                            If ComponentData.ValveTransSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderValveTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeHexSummary
                    With ComponentData.OutputData
                        For Index = 1 To .NumHexSumParamsUsed
                            JtoUse = .DisplayOrderHexSum(Index).ParamID
                            If ComponentData.HexSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderHexSum(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeHexTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumHexTransSumParamsUsed
                            JtoUse = .DisplayOrderHexTrans(Index).ParamID
                            If ComponentData.HexTransSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderHexTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeTankSummary
                    With ComponentData.OutputData
                        For Index = 1 To .NumTankSumParamsUsed
                            JtoUse = .DisplayOrderTankSum(Index).ParamID
                            If ComponentData.TankSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderTankSum(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeTankTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumTankTransSumParamsUsed
                            JtoUse = .DisplayOrderTankTrans(Index).ParamID
                            If ComponentData.TankTransSumOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderTankTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypePipeOptOutput
                    With ComponentData.OutputData
                        For Index = 1 To .NumPipeOptParamsUsed
                            JtoUse = .DisplayOrderPipeOpt(Index).ParamID
                            If ComponentData.PipeOptOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderPipeOpt(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next

                    End With
                ' The cost report parameters follow the same pattern as the other types, using
                ' their own count and catalogue.
                Case ComponentData.objtypesEnum.objtypeCostReport
                    With ComponentData.OutputData
                        For Index = 1 To .NumCostReportParamsUsed
                            JtoUse = .DisplayOrderCostReport(Index).ParamID
                            If ComponentData.CostReportOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderCostReport(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With

                Case ComponentData.objtypesEnum.objtypeSlurryOutput
                    With ComponentData.OutputData
                        For Index = 1 To .NumSlurryParamsUsed
                            JtoUse = .DisplayOrderSlurry(Index).ParamID
                            If ComponentData.SlurryOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderSlurry(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With
                Case ComponentData.objtypesEnum.objtypeSlurryTransient
                    With ComponentData.OutputData
                        For Index = 1 To .NumSlurryTransParamsUsed
                            JtoUse = .DisplayOrderSlurryTrans(Index).ParamID
                            If ComponentData.SlurryTransOutputParams(JtoUse).UnitType = UnitFamily Then
                                .DisplayOrderSlurryTrans(Index).OutputDisplayUnits = NewUnits
                            End If
                        Next
                    End With

            End Select
        Next

        ' update the list of shown parameters.

        For Index = 1 To GRD_OutputTypeParamsShown.Rows - 1
            ' Row 0 is not visited because the loop starts at 1. Column 0's cell data holds the
            ' row's unit family. Only the grid for the currently shown type is refreshed, even
            ' when ChangeAllTypes has updated other types' arrays.
            If GRD_OutputTypeParamsShown.Cell(CellPropertySettings.flexcpData, Index, 0, Index, 0) = UnitFamily Then
                ' NewUnits is ByRef, so the caller receives the value returned here. Each later
                ' matching row passes the result of the previous call rather than the original
                ' argument.
                NewUnits = GetCustomDisplayUnit(UnitFamily, NewUnits)
                ' Column 2 of the grid is the displayed units text.
                GRD_OutputTypeParamsShown.TextMatrix(Index, 2) = NewUnits
            End If
        Next
    End Sub
   
    ''' <summary>
    ''' Briefly selects the tracked row WorkingShownParamRow across all columns, then puts the
    ''' selection back where it was. Passing False for ShowFlag also stops tracking the row.
    ''' </summary>
    Private Sub ShowClearInsertRow_DEAD(ByRef ShowFlag As Boolean)

        ' A zero WorkingShownParamRow means no row is tracked, so the grid is left alone.
        If WorkingShownParamRow = 0 Then Exit Sub 'No row id being tracked.

        Dim HoldRow As Integer
        With GRD_OutputTypeParamsShown
            'save the current selected row 
            HoldRow = .Row
            'Select the row with the working row id
            .Select(WorkingShownParamRow, 0, WorkingShownParamRow, .Cols - 1)
            ' return to original selected row
            .Row = HoldRow
            ' Re-selecting HoldRow across all columns leaves the user's selection as it was before
            ' the call, so the tracked row is selected only in passing.
            .Select(HoldRow, 0, HoldRow, .Cols - 1)

        End With

        ' Clearing the tracked row makes every later call exit at the first check until a row is
        ' tracked again.
        If Not ShowFlag Then WorkingShownParamRow = 0

    End Sub
    ''' <summary>
    ''' This sub-routine displays the parameter description of the item last selected in the shown parameter panel.
    ''' </summary>
    ''' <param name="LocalIndex"> the output parameter to be displayed
    ''' This parameter will remain unchanged. It is sent simply becuase the text value in the grid should always trigger the "Row entered" event.
    ''' </param>
    Private Sub ShowOutputParamDiscription(ByRef LocalIndex As Integer)

        ' Zero or negative indexes show nothing and leave the current description in place.
        If LocalIndex <= 0 Then
            Exit Sub
        End If
        ' When no case matches WorkingOutputType, this new blank instance is what reaches
        ' UpdateParamDescription. Otherwise it is replaced by the catalogue entry for LocalIndex.
        Dim OP As New OutputParameter
        Select Case WorkingOutputType
            Case ComponentData.objtypesEnum.objtypePipe
                OP = ComponentData.PipeOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypePipeTransient
                OP = ComponentData.PipeTransOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeJct
                OP = ComponentData.JctOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeJctTransient
                OP = ComponentData.JctTransOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypePumpSummary
                OP = ComponentData.PumpSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypePumpTransient
                OP = ComponentData.PumpTransSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeValveSummary
                OP = ComponentData.ValveSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeValveTransient
                OP = ComponentData.ValveTransSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeHexSummary
                OP = ComponentData.HexSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeHexTransient
                OP = ComponentData.HexTransSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeTankSummary
                OP = ComponentData.TankSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeTankTransient
                OP = ComponentData.TankTransSumOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypePipeOptOutput
                OP = ComponentData.PipeOptOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypePipeHTOutput
                OP = ComponentData.PipeHTOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeCostReport
                OP = ComponentData.CostReportOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                OP = ComponentData.SlurryOutputParams(LocalIndex)
            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                OP = ComponentData.SlurryTransOutputParams(LocalIndex)

            Case ComponentData.objtypesEnum.objtypeForceSet
                OP = ComponentData.ForceSumOutputParams(LocalIndex)
        End Select
        ' The description panel is filled from the chosen catalogue entry. LocalIndex must be a
        ' valid index into the catalogue for the current type.
        UpdateParamDescription(OP)
        ' Only the local reference is dropped here; the catalogue entry itself is not affected.
        OP = Nothing

    End Sub
   
    ''' <summary>
    ''' Fixes the colour column at 70 and auto-sizes column 0 within 320 to 645. It then makes the
    ''' grid exactly wide enough for both columns plus 5.
    ''' </summary>
    Private Sub SizeMultiScenColorGrid()
        ' Only in EXE_Mode are errors skipped so that sizing carries on. Outside EXE_Mode they go
        ' back to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If
        With GRD_ScenarioColors
            .ColWidth(1) = 70 ' set color column width
            .AutoSizeCol(0, 2)
            ' A width below 320 is raised to 320, so short scenario names still leave a usable
            ' column.
            If .ColumnCollection(0).Width < 320 Then
                .ColumnCollection(0).Width = 320
            End If
            ' The upper limit is 320 * 2 + 5 = 645, so an auto-sized width of 900 is cut to 645.
            ' If column 1 is still 70, the grid ends up 645 + 70 + 5 = 720 wide.
            If .ColumnCollection(0).Width > 320 * 2 + 5 Then
                .ColumnCollection(0).Width = 320 * 2 + 5
            End If
            'Set grid width
            .Width = .ColumnCollection(0).Width + .ColumnCollection(1).Width + 5
        End With
    End Sub


End Class
