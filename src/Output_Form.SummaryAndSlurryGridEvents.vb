' Handles mouse, keyboard and drag events for the output form's summary grids and its two slurry
' pipe grids, plus a form-level key handler and two setup helpers. SummaryGrid_MouseUp stores the
' released cell in MouseDownRow and MouseDownCol, and the double-click handlers branch on those
' values rather than the live cursor. Row 0 column 0 toggles collapse, a row header opens the spec
' window for the object in RowData, and a column header opens ChangeUnits_Form for the parameter
' shown there. The drag handlers pass the old and new column positions, with the matching slurry
' display-order array, to ReorderOutputColumns.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branches on the cell recorded by SummaryGrid_MouseUp. A body cell on a pump row opens the
    ''' results diagram. The corner toggles collapse. A row header opens the junction spec window.
    ''' Every other cell, including a body cell on a non-pump row, reaches the last branch, which
    ''' resolves the column to a parameter and opens the units dialog for it.
    ''' </summary>
    Private Sub SummaryGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim col As Integer
        Dim row As Integer
        Dim index As Integer
        Dim displayindex As Integer
        Dim UsesUnits As OutputParameter
        Dim parametercode As Integer
        Dim tempColsShown As Integer

        Dim tempGrid As SummaryGrid = sender
        With tempGrid
            ' A negative row or column means the mouse was released outside any cell, so nothing
            ' runs.
            If .MouseDownRow < 0 Or .MouseDownCol < 0 Then Exit Sub

            ' This count of leading columns is used only by the Titan pump case, to skip those
            ' columns before mapping the column to a parameter.
            tempColsShown = OutputData.ShowResultsDiagCol

            If .MouseDownRow > 0 And .MouseDownCol > 0 Then
                row = .MouseDownRow
                ' RowData can hold a negative value, and only its magnitude is used as the
                ' junction index, so RowData of -5 selects junction 5.
                index = CInt(System.Math.Abs(.RowData(row)))
                Select Case JctObj(index).JctType
                    Case objtypesEnum.objtypePump
                        Dim diagram As New ResultsDiagram_Form()
                        diagram.SetupPumpData(index, row)
                        diagram.ShowDialog(FORMOutput)
                        Exit Sub
                End Select
            End If

            ' GridCollapsed records the current state, so successive double-clicks on the corner
            ' alternate between collapsing and expanding. Select(0, 0) then moves the selection
            ' back to the corner.
            If .MouseDownRow = 0 And .MouseDownCol = 0 Then
                If .GridCollapsed Then
                    ExpandEntireGrid(tempGrid)
                    .GridCollapsed = False
                Else
                    CollapseEntireGrid(tempGrid)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ' Setting WorkspacePipeIndex to 0 together with the junction index means the spec
            ' window opens for the junction only. Rows whose RowData gives 0 open nothing.
            ElseIf .MouseDownRow > 0 And .MouseDownCol = 0 Then
                row = .MouseDownRow
                col = .MouseDownCol
                index = CInt(System.Math.Abs(tempGrid.RowData(row)))
                If index > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = index
                        .WorkspacePipeIndex = 0
                    End With
                    ShowJctSpecForm(1, True, specwinUsageEnum.specwinUsageDataReview, index)
                End If
            Else
                col = .MouseDownCol
                ' -1 marks "no parameter found". It stays -1 when SummaryGridIndex matches none of
                ' the cases below, and the check after the Select then exits.
                parametercode = -1
                With tempGrid
                    Select Case .SummaryGridIndex
                        Case objtypesEnum.objtypePumpTitan
                            ' When one leading column is shown, column 1 is that column and has no
                            ' parameter, so it is ignored. Later columns are shifted back by the
                            ' count; for example, col 3 with tempColsShown 1 looks up display
                            ' column 2. The other cases pass col unshifted.
                            If (col = 1 And tempColsShown = 1) Then Exit Sub
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumPumpSumParamsUsed, .DisplayOrderPumpSum, col - tempColsShown)
                                parametercode = .DisplayOrderPumpSum(index).ParamID
                            End With
                            UsesUnits = PumpSumOutputParams(parametercode)
                        Case objtypesEnum.objtypeValveTitan
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumValveSumParamsUsed, .DisplayOrderValveSum, col)
                                parametercode = .DisplayOrderValveSum(index).ParamID
                            End With
                            UsesUnits = ValveSumOutputParams(parametercode)
                        Case objtypesEnum.objtypeHeatExch
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumHexSumParamsUsed, .DisplayOrderHexSum, col)
                                parametercode = .DisplayOrderHexSum(index).ParamID
                            End With
                            UsesUnits = HexSumOutputParams(parametercode)
                        Case objtypesEnum.objtypeCentrifuge
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumTankSumParamsUsed, .DisplayOrderTankSum, col)
                                parametercode = .DisplayOrderTankSum(index).ParamID
                            End With
                            UsesUnits = TankSumOutputParams(parametercode)

                        Case objtypesEnum.objtypePumpTrans
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumPumpTransSumParamsUsed, .DisplayOrderPumpTrans, col)
                                parametercode = .DisplayOrderPumpTrans(index).ParamID
                            End With
                            UsesUnits = PumpTransSumOutputParams(parametercode)
                        Case objtypesEnum.objtypeValveTrans
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumValveTransSumParamsUsed, .DisplayOrderValveTrans, col)
                                parametercode = .DisplayOrderValveTrans(index).ParamID
                            End With
                            UsesUnits = ValveTransSumOutputParams(parametercode)
                        Case objtypesEnum.objtypeHexTrans
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumHexTransSumParamsUsed, .DisplayOrderHexTrans, col)
                                parametercode = .DisplayOrderHexTrans(index).ParamID
                            End With
                            UsesUnits = HexTransSumOutputParams(parametercode)

                        Case objtypesEnum.objtypeCentTrans
                            With OutputData
                                index = GetDisplayIndexFromColumn(.NumTankTransSumParamsUsed, .DisplayOrderTankTrans, col)
                                parametercode = .DisplayOrderTankTrans(index).ParamID
                            End With
                            UsesUnits = TankTransSumOutputParams(parametercode)

                    End Select
                End With
                If parametercode = -1 Then Exit Sub

                ' The dialog opens only when the column maps to a positive display-order index.
                If index > 0 Then
                    Dim ChangeUnitsDialog As New ChangeUnits_Form
                    With ChangeUnitsDialog
                        .ObjType = objtypesEnum.objtypeGraph
                        .UsesUnits = UsesUnits.UsesUnits
                        .SummaryGridIndex = CType(tempGrid.SummaryGridIndex, summarygridEnum)
                        .OutputParameter = parametercode
                        .DisplayOrderIndex = index
                        .LocalTabIndex = FORMOutput.TAB_GeneralOutput.SelectedIndex
                        .ChangeColumn = col
                    End With
                    tempGrid.Row = 0
                    ChangeUnitsDialog.ShowDialog(Me)
                    UsesUnits = Nothing
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter moves the current row down one row and stops at the last row. For example, with Rows =
    ''' 10, Row 8 becomes 9 and Row 9 stays 9. Setting Handled stops the grid's own Enter handling;
    ''' other keys pass through.
    ''' </summary>
    Private Sub SummaryGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim Summary As SummaryGrid
        Summary = CType(sender, SummaryGrid)

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            With Summary
                If .Row < .Rows - 1 Then
                    .Row = .Row + 1
                Else
                    .Row = .Rows - 1
                End If
            End With
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Captures the cell under the pointer when the button is released, and the double-click
    ''' handler later reads it. JctTopShow and SummaryTopShow both receive the pointer's Y position.
    ''' </summary>
    Private Sub SummaryGrid_MouseUp(ByVal sender As Object,
                                  ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Summary As SummaryGrid
        Summary = CType(sender, SummaryGrid)

        With Summary
            .MouseDownRow = .MouseRow
            .MouseDownCol = .MouseCol
        End With
        FORMOutput.JctTopShow = e.Y
        ' A right-click on a row header hides the shared tooltip.
        If Summary.MouseDownCol = 0 And Summary.MouseDownRow > 0 Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                globalToolTip.Hide()
            End If
        End If


        FORMOutput.SummaryTopShow = e.Y

    End Sub

    ''' <summary>
    ''' EventArgs.Col is the column's position before the drag and Position is where it was dropped.
    ''' Both go to ReorderOutputColumns together with the slurry display order and the count of
    ''' parameters in use.
    ''' </summary>
    Private Sub GRD_PipeSlurry_AfterDragColumn(ByVal eventSender As System.Object, ByVal EventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_PipeSlurry.AfterDragColumn
        Dim OriginalPos As Integer = EventArgs.Col
        Dim NewPos As Integer = EventArgs.Position

        Dim tempGrid As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)
        Dim Count As Integer = OutputData.NumSlurryParamsUsed
        Dim DisplayStruct(Count) As OutputDisplayStruct

        DisplayStruct = OutputData.DisplayOrderSlurry
        ReorderOutputColumns(tempGrid, OriginalPos, NewPos, Count, DisplayStruct, False)
    End Sub

    ''' <summary>
    ''' Same layout of branches as the summary grid, applied to pipes. Body cells do nothing, the
    ''' corner toggles collapse, a row header opens the pipe's spec window, and a column header
    ''' opens the units dialog.
    ''' </summary>
    Private Sub GRD_PipeSlurry_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeSlurry.DoubleClick
        Dim col As Integer
        Dim row As Integer
        Dim index As Integer
        Dim parametercode As Integer
        With GRD_PipeSlurry
            If .MouseDownRow > 0 And .MouseDownCol > 0 Then
                Exit Sub
            ElseIf .MouseDownRow = 0 And .MouseDownCol = 0 Then
                If .GridCollapsed Then
                    ExpandEntireGrid(GRD_PipeSlurry)
                    .GridCollapsed = False
                Else
                    CollapseEntireGrid(GRD_PipeSlurry)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf .MouseDownRow > 0 And .MouseDownCol = 0 Then
                row = .MouseDownRow
                col = .MouseDownCol
                ' There is no Abs here, so a row whose RowData is negative fails the index > 0
                ' test; for example, RowData of -3 opens nothing.
                index = CInt(.RowData(row))
                If index > 0 Then
                    ' The junction index is cleared so the spec window opens for the pipe.
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0
                        .WorkspacePipeIndex = index
                    End With
                    OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageDataReview)
                End If
            ElseIf .MouseDownRow = 0 And .MouseDownCol > 0 Then
                col = .MouseDownCol
                ' GetOutputParameterIndex returns -1 when the column has no slurry parameter, and
                ' the handler then exits before building the dialog.
                parametercode = GetOutputParameterIndex(objtypesEnum.objtypeSlurryOutput, col)
                If parametercode = -1 Then Exit Sub

                Dim ChangeUnitsDialog As New ChangeUnits_Form
                With ChangeUnitsDialog
                    .ObjType = objtypesEnum.objtypeSlurryOutput
                    .UsesUnits = SlurryOutputParams(parametercode).UsesUnits
                    ' The display-order slot is derived from the same column, so the dialog
                    ' receives both the parameter code and its position in DisplayOrderSlurry.
                    .DisplayOrderIndex = GetDisplayIndexFromColumn(OutputData.NumSlurryParamsUsed, OutputData.DisplayOrderSlurry, col)
                    .OutputParameter = parametercode
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = col
                End With

                GRD_PipeSlurry.Row = 0
                ChangeUnitsDialog.ShowDialog(Me)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Transient counterpart of the slurry drag handler. It reorders against
    ''' DisplayOrderSlurryTrans and NumSlurryTransParamsUsed.
    ''' </summary>
    Private Sub GRD_PipeSlurryTransient_AfterDragColumn(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles GRD_PipeSlurryTransient.AfterDragColumn
        Dim OriginalPos As Integer = eventArgs.Col
        Dim NewPos As Integer = eventArgs.Position

        Dim tempGrid As RENVEVIAGrid = CType(eventSender, RENVEVIAGrid)
        Dim Count As Integer = OutputData.NumSlurryTransParamsUsed
        Dim DisplayStruct(Count) As OutputDisplayStruct

        DisplayStruct = OutputData.DisplayOrderSlurryTrans
        ReorderOutputColumns(tempGrid, OriginalPos, NewPos, Count, DisplayStruct, False)

    End Sub

    ''' <summary>
    ''' Transient counterpart of the slurry double-click handler. It uses the transient slurry
    ''' object type, parameter table and display order; the branches are otherwise the same.
    ''' </summary>
    Private Sub GRD_PipeSlurryTransient_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeSlurryTransient.DoubleClick
        With GRD_PipeSlurryTransient
            If .MouseDownRow > 0 And .MouseDownCol > 0 Then
                Exit Sub
            ElseIf .MouseDownRow = 0 And .MouseDownCol = 0 Then
                If .GridCollapsed Then
                    ExpandEntireGrid(GRD_PipeSlurryTransient)
                    .GridCollapsed = False
                Else
                    CollapseEntireGrid(GRD_PipeSlurryTransient)
                    .GridCollapsed = True
                End If
                .Select(0, 0)
            ElseIf .MouseDownRow > 0 And .MouseDownCol = 0 Then
                Dim row As Integer
                Dim col As Integer
                Dim index As Integer
                Dim parametercode As Integer
                row = .MouseDownRow
                col = .MouseDownCol
                index = CInt(.RowData(row))
                If index > 0 Then
                    With FORMWorkspace
                        .WorkspaceJctIndex = 0
                        .WorkspacePipeIndex = index
                    End With
                    OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageDataReview)
                End If
            ElseIf .MouseDownRow = 0 And .MouseDownCol > 0 Then
                Dim row As Integer
                Dim col As Integer
                Dim index As Integer
                Dim UsesUnits As OutputParameter
                Dim parametercode As Integer
                row = .MouseDownRow
                col = .MouseDownCol
                ' As in the steady slurry grid, -1 means the column has no transient parameter.
                parametercode = FORMOutput.GetOutputParameterIndex(objtypesEnum.objtypeSlurryTransient, col)
                If parametercode = -1 Then Exit Sub

                Dim ChangeUnitsDialog As New ChangeUnits_Form
                With ChangeUnitsDialog
                    .ObjType = objtypesEnum.objtypeSlurryTransient
                    .UsesUnits = SlurryTransOutputParams(parametercode).UsesUnits
                    .DisplayOrderIndex = GetDisplayIndexFromColumn(OutputData.NumSlurryTransParamsUsed, OutputData.DisplayOrderSlurryTrans, col)
                    .OutputParameter = parametercode
                    .LocalTabIndex = TAB_PipeOutput.SelectedIndex
                    .ChangeColumn = col
                End With

                GRD_PipeSlurryTransient.Row = 0
                ChangeUnitsDialog.ShowDialog(Me)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Makes sure the MDI parent treats this form as the active content, then handles the F10 and
    ''' F2 shortcuts.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData keeps the key code in its low 16 bits and the modifier flags above them. Integer
        ' division by &H10000 leaves 1 for Shift, 2 for Control and 4 for Alt, summed, so
        ' Ctrl+Shift gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Dim DefaultFile As String

        Try
            ' ActiveContentChanged is called only when the output window is not already the
            ' primary window. Any exception is swallowed so that the shortcut checks below still
            ' run.
            Dim tmpPrimaryWindow As Boolean = FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW
            If tmpPrimaryWindow Then
            Else
                FORMMDI.ActiveContentChanged(Me)
            End If
        Catch ex As Exception
        End Try

        ' VB's And evaluates every operand, so each condition is read on every key press.
        If KeyCode = System.Windows.Forms.Keys.F10 And EXE_Mode Then
            DefaultFile = BuildFilePath("DEVELOPERTITAN.TB", 1, 0)
        ElseIf KeyCode = System.Windows.Forms.Keys.F2 And GSCWarning = True And FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse Then
            ChangeGSCParameters()
        End If
    End Sub

    Public Sub SetupPrintFormatting()
        PrintFormat.Setup(TAB_GeneralOutput, TAB_PipeOutput, TAB_JunctionOutput, Nothing, False)
    End Sub
    ''' <summary>
    ''' Turns off column sorting and the sort glyph, so users cannot re-sort rows that the code
    ''' places in a fixed order.
    ''' </summary>
    Public Sub SetDefaultOutputGridProperties(LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        With LocalGrid
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        End With
    End Sub
End Class
