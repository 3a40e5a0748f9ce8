' Builds the compressor/fan summary grid on the output form, one row per entry in MSPumpSumOutput
' and one column per pump-summary parameter chosen for display. Each selected parameter's values
' are gathered into a tab-separated StringBuilder per row. Those strings are then written into
' FORMOutput.GRDLST_Summary(1), either on a newly created tab page (SetupOutput true) or into the
' existing grid. After the grid is filled, the header row is written, rows that share a scenario
' object index are grouped, and unit indices are stored per column. Finally the transient
' compressor/fan tab is removed, or built through DispGenPumpTransientData.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text
Partial Module SolveMod
	
    Private Sub DispGenPumpData(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer

        Dim Max As Double = 0.0
        Dim Min As Double = 0.0
        Dim U As Integer
        Dim OldGroup As Integer
        Dim NewGroup As Integer

        Dim LastCol As Integer

        Dim pumpsumoutput() As GlobalDeclarations.pumpsumOutputEnum
        Dim colheader() As String
        Dim entries As Integer
        Dim UseCompareColors As Boolean
        Dim Xresults As String
        Dim SubTotals As Boolean

        Dim ReportOnlyExternal As Boolean

        ' LastCol is used as a 0/1 column count. When it is 1, grid column 1 holds the "Show"
        ' results-diagram buttons and the data columns move one place right.
        LastCol = OutputData.ShowResultsDiagCol
        ' Cluster display turns off both scenario compare colours and subtotal grouping.
        ' Output-file-only mode turns compare colours back on but leaves subtotals off.
        If OutputData.MultiScenDisplay = MultiScenarioDisplayTypeEnum.MSDISPLAY_CLUSTER Then
            UseCompareColors = False
            SubTotals = False
        Else
            UseCompareColors = True
            SubTotals = True
        End If

        If UseOutputFileOnly Then
            UseCompareColors = True
        End If


        'Setup pump output headers

        If NumberOfComponentTypes(17) = 0 Then Exit Sub


        Dim NumberOfParams As Integer

        ' NumberOfParams first holds the parameter count. It is reused later as the grid row
        ' count.
        NumberOfParams = OutputData.NumPumpSumParamsUsed

        ' k counts only the parameters that actually get a grid column, so it can end up smaller
        ' than NumPumpSumParamsUsed.
        k = 0 'Number of columns added to the output array (component data)
        If NumberOfParams <> 0 Then
            FORMMDI.displayStatus("Preparing Output -- Pump Results")
            Application.DoEvents()

            ReDim pumpsumoutput(NumberOfParams)
            ReDim colheader(NumberOfParams)

            For j = 1 To OutputData.NumPumpSumParamsUsed
                Select Case OutputData.DisplayOrderPumpSum(j).ParamID
                    ' Parameter IDs 12 through 14 get a column only when ReportOnlyExternal is
                    ' true. Otherwise their GridColumn is set to 0, which marks them as not shown.
                    Case 12 To 14
                        If ReportOnlyExternal Then
                            k = k + 1
                            pumpsumoutput(k) = CType(OutputData.DisplayOrderPumpSum(j).ParamID, GlobalDeclarations.pumpsumOutputEnum)
                            colheader(k) = OutputData.DisplayOrderPumpSum(j).OutputDisplayUnits
                            ' GridColumn records the parameter's position among the data columns
                            ' (1..k), not the absolute grid column, which is k + LastCol.
                            OutputData.DisplayOrderPumpSum(j).GridColumn = k
                        Else
                            OutputData.DisplayOrderPumpSum(j).GridColumn = 0
                        End If
                    Case Else
                        k = k + 1
                        pumpsumoutput(k) = CType(OutputData.DisplayOrderPumpSum(j).ParamID, GlobalDeclarations.pumpsumOutputEnum)
                        colheader(k) = OutputData.DisplayOrderPumpSum(j).OutputDisplayUnits
                        OutputData.DisplayOrderPumpSum(j).GridColumn = k
                End Select
            Next j


            entries = MSPumpSumOutput.NumItems
            If entries = 0 Then Exit Sub
            Dim AnObjInd() As Integer

            Dim EntriesIndex As Integer

            ' AnObjInd is 1-based, copying MSPumpSumOutput's item indices so the value getters can
            ' look up each row's object.
            ReDim AnObjInd(entries)
            For EntriesIndex = 1 To entries
                AnObjInd(EntriesIndex) = MSPumpSumOutput(EntriesIndex)
            Next EntriesIndex
            ' Row count is entries plus one header row. For example, 4 entries give 5 grid rows,
            ' with data in rows 1 to 4.
            NumberOfParams = entries + 1
            If NumberOfParams <= 1 Then Exit Sub

            FORMOutput.GRDLST_Summary(1).SuspendLayout()

            ' Index 0 of this list is never filled. Builders 1..entries each hold one grid row's
            ' text, excluding the label column.
            Dim Xresults_Object As New System.Collections.Generic.List(Of System.Text.StringBuilder)(entries)
            Dim JVAl As Integer

            Dim Jcnt As Integer

            Dim IVAl As Integer

            Dim Icnt As Integer
            'create objects for each column
            For JVAl = 0 To entries
                Xresults_Object.Add(New System.Text.StringBuilder)
            Next JVAl

            'Add names of scenarios to each row
            If LastCol = 1 Then
                ' A leading tab leaves the results-diagram cell empty, so the parameter values
                ' line up from column LastCol+1.
                For Jcnt = 1 To entries
                    Xresults_Object(Jcnt).Append(vbTab)
                Next Jcnt
            End If

            'fill array.
            For Icnt = 1 To k
                If PumpSumOutputParams(pumpsumoutput(Icnt)).TextOnlyOutput Then
                    ' Text-only parameters are copied straight into the row strings. Numeric ones
                    ' below are formatted against the column's absolute min and max.
                    Dim row As String() = New String(entries) {}
                    GetPumpSumTextOnlyVars(entries, AnObjInd, row, pumpsumoutput(Icnt), -1)
                    For Jcnt = 1 To entries
                        Xresults_Object(Jcnt).Append(row(Jcnt)).Append(vbTab)
                    Next Jcnt
                Else
                    Dim row As Double() = New Double(entries) {}
                    GetPumpSumOutputVars(entries, AnObjInd, row, pumpsumoutput(Icnt), colheader(Icnt), -1, ReportOnlyExternal, True, TimeStep, UseCompareColors)
                    ' Min and Max come from absolute values of the whole column, so
                    ' FormattedNumber gives every row in that column consistent formatting.
                    CommonNumbers.Find_MaxMin_AbsoluteValues_In_Array(row, entries, Min, Max)
                    For Jcnt = 1 To entries
                        ' Values at or below the special-output threshold are flag codes rather
                        ' than results. They are shown as their text meaning instead of a number.
                        If row(Jcnt) > GetSpecialOutputFlags(0, True) Then 'Value is normal number
                            Xresults_Object(Jcnt).Append(FormattedNumber(row(Jcnt), Min, Max, OutputData.Digits)).Append(vbTab)
                        Else
                            Xresults_Object(Jcnt).Append(GetSpecialOutputText(row(Jcnt))).Append(vbTab)
                        End If
                    Next Jcnt
                End If
            Next Icnt

            Err.Clear()

            If SetupOutput Then
                'Add to output form
                With FORMOutput.TAB_GeneralOutput
                    ' The tab page takes ownership of the summary grid control. Its name
                    ' "Compressor_Fan_Summary" is the key later used to remove the tab.
                    Dim NewPage As New RENVEVIATabPage
                    With NewPage
                        .Name = "Compressor_Fan_Summary"
                        .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Summary")
                        .Tag = FORMOutput.GridTagSummary(1)
                        .Controls.Add(FORMOutput.GRDLST_Summary(1))
                        FORMOutput.GRDLST_Summary(1).Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
                        .BackColor = System.Drawing.SystemColors.Control
                    End With
                    .TabPages.Add(NewPage)
                End With
            End If
            With FORMOutput.GRDLST_Summary(1)
                If SetupOutput Then
                    .Visible = False
                    .Clear()
                    .Tag = FORMOutput.GridTagSummary(1)
                    .Dock = System.Windows.Forms.DockStyle.Fill
                    .InitRENVEVIAGrid(FORMOutput.Name, True)
                    OldGroup = 0
                    ' Cols = label column + k data columns + optional diagram column. For example,
                    ' k=3 and LastCol=1 give 5 columns: 0 label, 1 diagram, 2–4 data.
                    .Rows = NumberOfParams
                    .Cols = 1 + k + LastCol
                End If
                'Write Entries
                For EntriesIndex = 1 To entries
                    If SetupOutput Then
                        ' The row label is prefixed into the builder, and the full tab-separated
                        ' string is spread across columns 0 to Cols-1 of the row.
                        Xresults_Object(EntriesIndex).Insert(0, GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypePumpSummary, EntriesIndex, UseCompareColors, TimeStep) & vbTab)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, EntriesIndex, 0, EntriesIndex, .Cols - 1) = Xresults_Object(EntriesIndex).ToString
                        .InitCellDataStructForRow(EntriesIndex)
                    Else
                        ' In refresh mode the grid is not cleared or resized. The row is selected
                        ' as a range and Clip overwrites it from the same tab-separated text.
                        .Row = EntriesIndex
                        .RowSel = EntriesIndex
                        .Col = 0
                        .ColSel = 1 + k + LastCol - 1
                        'No Need for a clear becuase everything will be overwritten
                        .Clip = GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypePumpSummary, EntriesIndex, UseCompareColors, TimeStep) & vbTab & Xresults_Object(EntriesIndex).ToString
                    End If
                    'NOTE: This depends on having the entries in order.
                    .RowData(EntriesIndex) = MSPumpSumOutput.CurrentScenarioObjIndex(EntriesIndex)
                Next EntriesIndex

                For NewGroup = 1 To entries
                    If SubTotals Then
                        ' In subtotal mode each row takes its scenario's colour; otherwise rows
                        ' are reset to white. Column 0 is left uncoloured in both cases.
                        CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(1), MSOutputScenarioColor(MSPumpSumOutput.MSOutScenIndex(NewGroup)), NewGroup, 1, NewGroup, 1 + k + LastCol - 1)
                    Else
                        CommonControls.SetGridCellColor(FORMOutput.GRDLST_Summary(1), System.Drawing.Color.White, NewGroup, 1, NewGroup, 1 + k + LastCol - 1)
                    End If
                    If SubTotals Then
                        ' A row starts a new outline group when its RowData differs from the
                        ' previous row's. For example, RowData 5,5,7 makes rows 1 and 3 subtotal
                        ' rows with a top border, and leaves row 2 inside the first group.
                        If OldGroup <> .RowData(NewGroup) Then
                            .OutlineCol = 0
                            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                            .IsSubtotal(NewGroup) = True
                            .DrawTopBorder(NewGroup, 0, NewGroup, 1 + k + LastCol - 1, 1)
                        Else
                            .IsSubtotal(NewGroup) = False
                        End If
                        OldGroup = .RowData(NewGroup)
                    End If
                Next NewGroup
                ' A grid with only its header row means nothing is shown. The tab is removed and
                ' the method returns, skipping the transient-tab handling at the end.
                If .Rows = 1 Then
                    CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Compressor_Fan_Summary")
                    .ResumeLayout()
                    Exit Sub
                End If

                'Fills column titles and sets up header data struct
                .Row = 0
                .Col = 0
                ' A negative TimeStep means no specific time. Otherwise the corner cell shows the
                ' time text above the "Jct" label on separate lines.
                If TimeStep < 0 Then
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
                Else

                    Xresults = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time") & ":"
                    Xresults = Xresults & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
                    Xresults = Xresults & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
                    .Text = Xresults
                End If
                For EntriesIndex = 1 To k
                    .Col = EntriesIndex + LastCol
                    .Row = 0
                    ' A single-line header is used only when refreshing with header wrapping off.
                    ' Initial setup always uses the three-line form.
                    If Not SetupOutput And OutputData.WrapHeaders = False Then
                        .Text = PumpSumOutputParams(pumpsumoutput(EntriesIndex)).HeaderText(colheader(EntriesIndex))
                    Else
                        .Text = PumpSumOutputParams(pumpsumoutput(EntriesIndex)).HeaderText3Lines(colheader(EntriesIndex))
                    End If
                    .AutoSizeCol(.Col)

                    If Not PumpSumOutputParams(pumpsumoutput(EntriesIndex)).TextOnlyOutput Then
                        CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(1), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                        CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(1), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If

                    With PumpSumOutputParams(pumpsumoutput(EntriesIndex))
                        ' ColData stores the unit index for the column's display units, or -1 when
                        ' the parameter has no unit type. Column 1 below gets -1 as well.
                        If .UnitType >= 0 Then
                            U = Units_Mod.GetUnitIndex(.UnitType, colheader(EntriesIndex))
                        Else
                            U = -1
                        End If
                    End With
                    .ColData(.Col) = U
                Next EntriesIndex
                ' LastCol is tested as a Boolean here: any non-zero value adds the "Show" column
                ' and makes its buttons always visible.
                If LastCol Then
                    .Col = 1
                    .Row = 0
                    If Not SetupOutput And OutputData.WrapHeaders = False Then
                        .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results Diagram")
                    Else
                        .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Results") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Diagram")
                    End If
                    For EntriesIndex = 1 To entries
                        .TextMatrix(EntriesIndex, .Col) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Show")
                    Next EntriesIndex

                    CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(1), C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    .ColData(.Col) = -1
                    .AutoSizeCol(.Col)
                    ' Ten extra width units are added beyond the autosized width of the button
                    ' column.
                    .ColWidth(.Col) = .ColWidth(.Col) + 10
                    .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
                Else
                    .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing
                End If
                If SetupOutput Then
                    If SubTotals Then
                        CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(1), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    Else
                        CommonControls.SetGridColAlignment(FORMOutput.GRDLST_Summary(1), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    End If
                End If
                If SubTotals Then
                    .AutoSizeCol(0)
                    ' In subtotal mode column 0 also carries the outline bar and is widened by
                    ' AutoDetectCount beyond its autosized width.
                    .ColWidth(0) = .ColWidth(0) + AutoDetectCount
                Else
                    .AutoSizeCol(0)
                End If
                .Row = -1 'Clears selection mode
                .Col = -1
                ' Scrolls the grid back to the first data row and column after any earlier
                ' scrolling.
                .TopRow = 1
                .LeftCol = 1
                .Visible = True
                .ResumeLayout()
            End With
        End If

        ' The transient tab is removed unless this is an XTS transient analysis that finished
        ' without solver errors. Otherwise it is built only during setup, not on refresh.
        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientXTS Or TransientSolverError <> SolverErrorEnum.NO_ERRORS Then
            CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_GeneralOutput, "Compressor_Fan_Transient")
        Else
            If SetupOutput Then
                'Transient data
                DispGenPumpTransientData()
            End If
        End If
    End Sub
	
End Module
