' Computes the bottom-right cell of the Excel range that one row of the GRD_ExportObjs grid will
' fill. DetermineEndCell reads that row's start cell from grid column 8, the header and units
' checkboxes, the exported object and the orientation. From these it picks a row offset and a
' column offset, using counts from ComponentData, PipeObj, the time-step settings,
' NumberOfRowsToAnticipate or NumberOfParametersToAnticipate. It adds the offsets to the parsed
' start and joins them into a column-letters-plus-row-number reference.
' NumberOfRowsToAnticipateFromLibrarySources serves one text-driven case by counting a block of
' lines in FORMOutput's general output list.
Partial Friend Class ExcelExportManager_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns "" when the grid row has no start cell, otherwise the end cell. Offsets are
    ''' zero-based, so a block of n rows gets an offset of n - 1, and zero offsets return the start
    ''' cell itself. The final assembly adds EndRow to the column index and EndColumn to the row
    ''' number. So in every branch below, EndRow counts columns across and EndColumn counts rows
    ''' down.
    ''' </summary>
    Friend Function DetermineEndCell(ByVal CurrentGridRow As String) As String

        Dim StartRow As Integer
        Dim StartColumn As Integer
        Dim StartSheet As String

        Dim EndRow As Integer
        Dim EndColumn As Integer

        Dim EndCell As String

        ' Count of time points for the time-series objects. It stays at its default of zero unless
        ' the transient XTS condition in that branch holds.
        Dim tss As Integer

        ' Column 8 holds the starting cell reference, despite the variable name. It is parsed into
        ' StartRow, StartColumn and StartSheet below.
        EndCell = GRD_ExportObjs.TextMatrix(CurrentGridRow, 8)

        ' With no start cell there is nothing to size, so the method returns at once without
        ' reading checkboxes, objects or counts.
        If EndCell = "" Then
            DetermineEndCell = ""
            Exit Function
        End If

        Dim tempCell As String = ""

        ' In most branches a header adds one column and one row to the block, and units add one
        ' more row. The steady-state force sums and the generic horizontal layout instead add one
        ' column each.
        Dim ExcelHeaders As Boolean = GetCheckboxCellBool(CurrentGridRow, grdExportObjsColEnum.grdExportObjsColExcelHeader)
        'header is phrase like "Time (sec.)"
        Dim ExcelUnits As Boolean = GetCheckboxCellBool(CurrentGridRow, grdExportObjsColEnum.grdExportObjsColExcelUnits)

        ' StartSheet is filled here, but the returned reference carries no sheet name.
        ConvertExcelCellReferenceToRC(EndCell, StartRow, StartColumn, StartSheet)

        Dim ExportedObject As Integer = GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObject)

        ' Each branch only sets the two offsets. Any orientation value a branch does not list
        ' leaves both at zero, so the result collapses to the start cell.
        Select Case ExportedObject

            Case OutputExportObject.STEADY_STATE_RPT_OBJ_FORCE_SUM_PIPE_OUTPUT,
                OutputExportObject.STEADY_STATE_RPT_OBJ_FORCE_SUM_MANIFOLD_OUTPUT

                ' Steady-state force sums: horizontal layouts stay one row tall and widen by one
                ' column each for header and units. Vertical layouts span NumberOfRowsToAnticipate
                ' rows whatever the checkboxes say.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                    Case OrientationOptions.HorizontalPrimary, OrientationOptions.HorizontalSecondary

                        ' With both checked, EndRow 2 gives a block three columns wide and one row
                        ' tall.
                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = 0
                            EndRow = 2
                        ElseIf ExcelHeaders Then
                            EndColumn = 0
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = 0
                            EndRow = 1
                        Else
                            EndColumn = 0
                            EndRow = 0
                        End If


                    Case OrientationOptions.VerticalPrimary, OrientationOptions.VerticalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            ' The height comes from NumberOfRowsToAnticipate, minus one for the
                            ' zero-based offset. In this branch, headers and units widen the block
                            ' but never lengthen it.
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 2
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 1
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 0
                        End If
                End Select

            ' Object values 31 to 36 and 38 are sized from the time-step count (tss) in horizontal
            ' layouts, and from the parameter count in secondary layouts.
            Case 31 To 36, 38 ' relies on length of time array
                ' also relies on columns exported from more parameters (more output specified per row)

                If XTSTotkenState = copyproStateEnum.copyproStateCheckedOut And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    ' Reached only when the XTS token is checked out and the analysis is transient
                    ' XTS. TotalTimeSteps + 1 counts the time points, including the first one.
                    tss = ComponentData.TransientControl.TotalTimeSteps + 1
                    ' A TotalTimeSteps of -1 gives zero here, so the count is rebuilt from the
                    ' time window. For example, start 0, stop 10 and step 0.5 give 20 steps
                    ' through NearLong, which becomes 21 points.
                    If tss = 0 Then
                        tss = NearLong((ComponentData.TransientControl.StopTimeSeconds - ComponentData.TransientControl.StartTimeSeconds) / ComponentData.TransientControl.TimeStepSeconds, True) + 1
                    End If
                    ' Ensures at least one time point on this path.
                    If tss = 0 Then tss = 1
                End If
                ' Horizontal layouts run the time points down the rows. For example, tss = 21 with
                ' both boxes checked gives EndColumn 22 and EndRow 1, a block 23 rows tall and 2
                ' columns wide.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                    Case OrientationOptions.HorizontalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = tss + 1
                            EndRow = 1
                        ElseIf ExcelHeaders Then
                            EndColumn = tss
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = tss
                            EndRow = 0
                        Else
                            EndColumn = tss - 1
                            EndRow = 0
                        End If

                    ' Vertical primary takes its height from NumberOfRowsToAnticipate instead of
                    ' tss. It applies the same header and units adjustments, so the width is one
                    ' or two columns.
                    Case OrientationOptions.VerticalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = 1
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = 0
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 0
                        End If

                    ' Secondary layouts widen the block to one column per parameter from
                    ' NumberOfParametersToAnticipate. The header still adds one column and one
                    ' row, and units add one row.
                    Case OrientationOptions.HorizontalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = tss + 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = tss
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = tss
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = tss - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                    Case OrientationOptions.VerticalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                End Select

            Case OutputExportObject.STEADY_STATE_RPT_OBJ_PIPE_OUTPUT
                ' Number of points along the pipe, which sets the block height in horizontal
                ' layouts.
                Dim numsegs As Integer

                ' Once results exist, the actual result segment count plus one is used. Otherwise
                ' the count is estimated from the solution settings.
                If ComponentData.OutputData.IsThereOutput Then
                    ' The object column value is handed to PipeIndexFromTag to locate the pipe.
                    numsegs = ActualPipeResultsSegments(PipeIndexFromTag(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObject))) + 1
                Else
                    Select Case ComponentData.SolutionData.SolutionMethod

                        Case SolutionMethodOptions.SolutionMethodMethodOfBoundedIncrement,
                            SolutionMethodOptions.SolutionMethodMethodOfCharacteristics,
                            SolutionMethodOptions.SolutionMethodRectangularGrid

                            ' When segment length units are set, ConvertFactor is one segment's
                            ' length in feet (the unit factor times LengthSegments). For example,
                            ' a 1000 ft pipe with 50 ft segments gives numsegs = 20 after
                            ' NearLong.
                            If UnitsExist(ComponentData.SolutionData.LengthSegmentUnits) = True Then
                                Dim ConvertFactor As Single = GetConversionFactor(UnitDomain.UnitDomainLength, ComponentData.SolutionData.LengthSegmentUnits, "feet") * ComponentData.SolutionData.LengthSegments
                                numsegs = NearLong(PipeObj(PipeIndexFromTag(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObject))).LengthTotalFeet / ConvertFactor, True)
                            Else
                                ' Without units, LengthSegments is used as a segment count, plus
                                ' one.
                                numsegs = ComponentData.SolutionData.LengthSegments + 1
                            End If
                        Case Else
                            ' Any other solution method gets a fixed two-point series.
                            numsegs = 2
                    End Select
                End If

                ' Same layout rules as the time-series branch, with numsegs in place of tss.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                    Case OrientationOptions.HorizontalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = numsegs + 1
                            EndRow = 1
                        ElseIf ExcelHeaders Then
                            EndColumn = numsegs
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = numsegs
                            EndRow = 0
                        Else
                            EndColumn = numsegs - 1
                            EndRow = 0
                        End If

                    Case OrientationOptions.VerticalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = 1
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = 0
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 0
                        End If

                    Case OrientationOptions.HorizontalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = numsegs + 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = numsegs
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = numsegs
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = numsegs - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                    Case OrientationOptions.VerticalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                End Select

            Case OutputExportObject.STEADY_STATE_RPT_OBJ_PIPE_SUMMARY_TABLE
                ' Rows counts table entries and Columns counts values per entry. Both start at
                ' zero and Columns stays zero when there is no output.
                Dim Rows As Integer = 0
                Dim Columns As Integer = 0

                If ComponentData.OutputData.IsThereOutput Then

                    ' MaxMin tables carry 4 values per entry; every other type carries 6.
                    If ComponentData.OutputData.MaxMinTransientType = MaxMinTransientOptions.MaxMinTransientMaxMin Then Columns = 4 Else Columns = 6

                    Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                        'was shown as all by now we show only selected pipe
                        Case OrientationOptions.HorizontalPrimary, OrientationOptions.HorizontalSecondary
                            ' Horizontal layouts size only the pipe named in the ObjTag column.
                            ' That pipe gives NSections + 1 entries for MaxMin, and a single entry
                            ' otherwise.
                            If ComponentData.OutputData.MaxMinTransientType = MaxMinTransientOptions.MaxMinTransientMaxMin Then
                                Dim pind As Integer = PipeIndexFromTag(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObjTag))
                                Rows = Rows + (PipeObj(pind).NSections + 1)
                            Else
                                Rows = 1
                            End If

                        Case Else
                            If ComponentData.OutputData.MaxMinTransientType = MaxMinTransientOptions.MaxMinTransientMaxMin Then
                                ' Other orientations add NSections + 1 for each pipe flagged
                                ' ShowInOutput. For example, shown pipes with 3 and 5 sections
                                ' give 4 + 6 = 10 rows.
                                For i As Integer = 1 To MaxPipeIndex
                                    If PipeObj(i).ShowInOutput Then
                                        Rows = Rows + PipeObj(i).NSections + 1
                                    End If
                                Next
                            Else
                                ' Outside MaxMin, one entry is counted per pipe index up to
                                ' MaxPipeIndex, regardless of ShowInOutput.
                                Rows = MaxPipeIndex
                            End If
                    End Select
                Else
                    ' Without output the height falls back to MaxPipeIndex while Columns remains
                    ' zero.
                    Rows = MaxPipeIndex
                End If

                ' Horizontal primary puts Rows down and Columns across. For example, a MaxMin pipe
                ' with 9 sections gives Rows 10 and Columns 4. With both boxes checked that yields
                ' EndColumn 11 and EndRow 4, a block of 12 rows by 5 columns.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                    Case OrientationOptions.HorizontalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = Rows + 1  'number of segments plus 
                            EndRow = Columns
                        ElseIf ExcelHeaders Then
                            EndColumn = Rows
                            EndRow = Columns
                        ElseIf ExcelUnits Then
                            EndColumn = Rows
                            EndRow = Columns - 1
                        Else
                            EndColumn = Rows - 1
                            EndRow = Columns - 1
                        End If

                    ' Vertical primary takes its height from NumberOfRowsToAnticipate, not Rows,
                    ' but still uses Columns for the width.
                    Case OrientationOptions.VerticalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = Columns
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = Columns
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = Columns - 1
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = Columns - 1
                        End If

                    ' Horizontal secondary keeps Rows for the height but takes the width from the
                    ' parameter count.
                    Case OrientationOptions.HorizontalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = Rows + 1  'number of segments plus 
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = Rows
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = Rows
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = Rows - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                    Case OrientationOptions.VerticalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                End Select

            ' A transient force sum is laid out according to the SpecialOptions of its
            ' ForceSumOutputParams entry.
            Case OutputExportObject.TRANS_RPT_OBJ_FORCE_SUM  ' array depends on number of timesteps if transient

                ' An object column value of -99999 skips all sizing and takes the single-cell else
                ' branch.
                If GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObject) <> -99999 Then

                    Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                        Case OrientationOptions.HorizontalPrimary
                            ' The ForceSumOutputParams entry is picked by the ObjIndex column.
                            ' SpecialOptions 0 keeps one row and widens by one column each for
                            ' header and units.
                            If ComponentData.ForceSumOutputParams(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObjIndex)).SpecialOptions = 0 Then '0 summ-noncum
                                If ExcelHeaders And ExcelUnits Then
                                    EndColumn = 0
                                    EndRow = 2
                                ElseIf ExcelHeaders Then
                                    EndColumn = 0
                                    EndRow = 1
                                ElseIf ExcelUnits Then
                                    EndColumn = 0
                                    EndRow = 1
                                Else
                                    EndColumn = 0
                                    EndRow = 0
                                End If
                            Else
                                ' SpecialOptions 1 is always at least two columns wide. The header
                                ' adds one column and one row, and units add one row. Any other
                                ' SpecialOptions value sets nothing, leaving the start cell.
                                If ComponentData.ForceSumOutputParams(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObjIndex)).SpecialOptions = 1 Then '1 rule curves
                                    If ExcelHeaders And ExcelUnits Then
                                        EndColumn = 2
                                        EndRow = 2
                                    ElseIf ExcelHeaders Then
                                        EndColumn = 1
                                        EndRow = 2
                                    ElseIf ExcelUnits Then
                                        EndColumn = 1
                                        EndRow = 1
                                    Else
                                        EndColumn = 0
                                        EndRow = 1
                                    End If
                                End If
                            End If

                        Case OrientationOptions.VerticalPrimary
                            ' Vertical layouts take their height from NumberOfRowsToAnticipate.
                            ' SpecialOptions 1 makes the block one column wider than
                            ' SpecialOptions 0.
                            If ComponentData.ForceSumOutputParams(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObjIndex)).SpecialOptions = 0 Then '0 summ-noncum
                                If ExcelHeaders And ExcelUnits Then
                                    EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                                    EndRow = 1
                                ElseIf ExcelHeaders Then
                                    EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                                    EndRow = 1
                                ElseIf ExcelUnits Then
                                    EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                                    EndRow = 0
                                Else
                                    EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                                    EndRow = 0
                                End If
                            Else
                                If ComponentData.ForceSumOutputParams(GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColObjIndex)).SpecialOptions = 1 Then '1 rule curves

                                    If ExcelHeaders And ExcelUnits Then
                                        EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                                        EndRow = 2
                                    ElseIf ExcelHeaders Then
                                        EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                                        EndRow = 2
                                    ElseIf ExcelUnits Then
                                        EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                                        EndRow = 1
                                    Else
                                        EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                                        EndRow = 1
                                    End If
                                End If
                            End If

                        ' Secondary layouts ignore SpecialOptions. Height is fixed at one to three
                        ' rows and width follows the parameter count.
                        Case OrientationOptions.HorizontalSecondary

                            If ExcelHeaders And ExcelUnits Then
                                EndColumn = 2
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                            ElseIf ExcelHeaders Then
                                EndColumn = 1
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                            ElseIf ExcelUnits Then
                                EndColumn = 1
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                            Else
                                EndColumn = 0
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                            End If

                        Case OrientationOptions.VerticalSecondary

                            If ExcelHeaders And ExcelUnits Then
                                EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                            ElseIf ExcelHeaders Then
                                EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                            ElseIf ExcelUnits Then
                                EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                            Else
                                EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                                EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                            End If

                    End Select

                Else
                    ' The range is the start cell alone.
                    EndColumn = 0
                    EndRow = 0
                End If

            Case Else

                ' All remaining objects use fixed small blocks, except orientation 5, which
                ' depends on text in the grid.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, CurrentGridRow, grdExportObjsColEnum.grdExportObjsColOrientation)

                    ' A single row that widens by one column each for header and units, as in the
                    ' steady-state force sum branch.
                    Case OrientationOptions.HorizontalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = 0
                            EndRow = 2
                        ElseIf ExcelHeaders Then
                            EndColumn = 0
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = 0
                            EndRow = 1
                        Else
                            EndColumn = 0
                            EndRow = 0
                        End If

                    Case OrientationOptions.VerticalPrimary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = 1
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = 1
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = 0
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = 0
                        End If

                    Case OrientationOptions.HorizontalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = 2
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = 0
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                    Case OrientationOptions.VerticalSecondary

                        If ExcelHeaders And ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) + 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelHeaders Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow)
                        ElseIf ExcelUnits Then
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow)
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        Else
                            EndColumn = NumberOfRowsToAnticipate(CurrentGridRow) - 1
                            EndRow = NumberOfParametersToAnticipate(CurrentGridRow) - 1
                        End If

                    ' Orientation value 4 sets nothing, so both offsets stay zero and the range is
                    ' the start cell.
                    Case 4

                    Case 5
                        ' Orientation 5 is sized by exact string matches against grid column 5.
                        ' Any other text gives a single row.
                        Dim value As Object = GRD_ExportObjs.TextMatrix(CInt(CurrentGridRow), 5)
                        If value = "All General Area Information" Then
                            ' One row per item in the general output list, minus one for the
                            ' zero-based offset.
                            EndColumn = FORMOutput.LST_GeneralOutput.Items.Count - 1
                        ElseIf value = "Library Sources" Then
                            ' The helper's count includes the heading line, so the block covers
                            ' the heading plus each library line.
                            EndColumn = NumberOfRowsToAnticipateFromLibrarySources() - 1
                        Else
                            EndColumn = 0
                        End If

                        ' Orientation 5 blocks are always one column wide.
                        EndRow = 0

                End Select

        End Select

        ' Builds the reference: EndRow shifts the column index and EndColumn shifts the row
        ' number. For example, a start at column index 2, row 5, with EndRow 1 and EndColumn 22,
        ' gives ColumnIndexToColumnLetter(3) followed by "27".
        tempCell = ColumnIndexToColumnLetter(StartColumn + EndRow) & CStr(StartRow + EndColumn)

        DetermineEndCell = tempCell

    End Function

    ''' <summary>
    ''' Counts the heading line and the consecutive non-empty lines after it in FORMOutput's general
    ''' output list.
    ''' </summary>
    Private Function NumberOfRowsToAnticipateFromLibrarySources() As Integer
        ' IndexOf needs the whole item to equal this text exactly, and returns -1 when no item
        ' does.
        Dim i As Integer = FORMOutput.LST_GeneralOutput.Items.IndexOf("The following cost libraries were used:")
        Dim numFound As Integer = 0
        ' When the heading is missing, 2 is returned, so the caller's offset of 1 reserves two
        ' rows.
        If i = -1 Then Return 2 'leave a couple of empty rows anyway
        Dim s As String = CStr(FORMOutput.LST_GeneralOutput.Items(i))
        ' Counting starts at the heading itself and stops at the first empty item. For example,
        ' the heading, three library lines and then "" give numFound = 4.
        Do While s <> ""
            numFound += 1
            i += 1
            s = CStr(FORMOutput.LST_GeneralOutput.Items(i))
        Loop
        Return numFound

    End Function

End Class
