' Builds two result tables on the output form, one for pipe sizing and one for junction transient
' values, and provides a pressure-difference helper for a junction. Each display routine first
' maps the selected output parameters, in display order, to grid columns 1..N and writes each
' column number back into its display-order entry. It then gathers one parameter at a time for all
' rows, formats each value against that column's absolute min/max, and appends it with a tab to a
' per-row StringBuilder. Each finished row string is pushed into the grid in one call. Headers,
' alignment, unit indexes in ColData, colors and outline grouping are applied last, while the grid
' is still hidden or not drawing.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Text
Partial Module SolveMod

    Private Sub DispPipeOptOutput()

        'This routine writes the pipe sizing results to the output grid

        If GlobalDeclarations.EXE_Mode And ErrorTrap Then
            ' Error trapping is switched on only when both EXE_Mode and ErrorTrap are set; after
            ' that, a failing statement is skipped and the routine goes on with the next one.
            On Error Resume Next
        End If

        ' No sizing table is built when optimization is off (level 0) or when OptimizationUse is
        ' the GSC mode.
        If Optimization_Mod.OptimizationData.OptimizeLevel = 0 Then Exit Sub
        If Optimization_Mod.OptimizationUse = Optimization_Mod.OptimizationUseEnum.OptimizationUseGSC Then Exit Sub

        Dim NumRows As Integer
        Dim ColNum As Integer
        Dim RowNum As Long
        Dim MaxRow As Long
        Dim MinValue As Double
        Dim MaxValue As Double
        Dim GridColCount As Integer = 0
        Dim GridRowIndex() As Integer
        Dim OutputParamIndex() As Integer
        Dim ParamUnitType() As String
        Dim UnitIndex As Integer
        Dim ColThisScenario As Boolean
        Dim UseDiffColors As Boolean

        ' Showing only the current scenario turns off both scenario colors and scenario grouping;
        ' every other MultiScenDisplay setting turns both on.
        If (ComponentData.OutputData.MultiScenDisplay = GlobalDeclarations.MultiScenDisplayEnum.MS_CurrentScenarioOnly) Then
            ColThisScenario = False
            UseDiffColors = False
        Else
            ColThisScenario = True
            UseDiffColors = True
        End If
        ' Output-file-only mode forces ColThisScenario on but leaves the color choice as set
        ' above.
        If UseOutputFileOnly Then
            ColThisScenario = True
        End If

        ' These arrays are 1-based, with slot 0 unused, so slot n describes grid column n.
        ReDim OutputParamIndex(ComponentData.OutputData.NumPipeOptParamsUsed)
        ReDim ParamUnitType(ComponentData.OutputData.NumPipeOptParamsUsed)

        Dim IParam As Integer
        ' GridColCount ends equal to NumPipeOptParamsUsed; each display-order entry records the
        ' grid column it landed in.
        For IParam = 1 To ComponentData.OutputData.NumPipeOptParamsUsed
            GridColCount = GridColCount + 1
            OutputParamIndex(GridColCount) = ComponentData.OutputData.DisplayOrderPipeOpt(IParam).ParamID
            ParamUnitType(GridColCount) = ComponentData.OutputData.DisplayOrderPipeOpt(IParam).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderPipeOpt(IParam).GridColumn = GridColCount
        Next IParam

        ' An empty sizing result exits before the grid or tab page is touched.
        NumRows = MSOptPipeOutput.NumItems
        If NumRows = 0 Then Exit Sub

        ReDim GridRowIndex(NumRows)
        ' GridRowIndex(n) holds the MSOptPipeOutput item for grid row n and is handed to the value
        ' getters, so their arrays line up with grid rows.
        For RowNum = 1 To NumRows
            GridRowIndex(RowNum) = MSOptPipeOutput(RowNum)
        Next RowNum
        ' One extra row for the header row 0; for example, 8 sized pipes give 9 grid rows.
        MaxRow = NumRows + 1

        If GridColCount = 0 Then Exit Sub

        'Start Output
        GlobalDeclarations.FORMMDI.displayStatus("Preparing Output -- Pipe Sizing Results")
        ' DoEvents lets the status text repaint before the long fill.
        System.Windows.Forms.Application.DoEvents()

        With FORMOutput.GRD_PipeOptOutput
            .Tag = FORMOutput.GridTagPipeOptimization
            .Dock = DockStyle.Fill
            .InitRENVEVIAGrid(FORMOutput.Name, True)
            ' The grid stays hidden while it is filled and is not made visible again in this
            ' routine.
            .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            .Visible = False
            .Rows = MaxRow
            ' A header-only grid is shrunk to 15 high and disabled, and the routine stops before
            ' the tab page is added.
            If MaxRow = 1 Then
                .Height = 15
                .Enabled = False
                Exit Sub
            Else
                ' Column 0 holds the pipe label; each selected parameter gets one more column.
                .Cols = GridColCount + 1
                .Enabled = True
            End If
        End With

        With FORMOutput.TAB_PipeOutput
            .Visible = False

            ' A new tab page is created to host the grid and is appended to TAB_PipeOutput on each
            ' call.
            Dim Tab As New RENVEVIATabPage
            With Tab
                .Name = "Pipe_Sized_Output_Table"
                .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Sizing", "", "", "", "", "", "")
                .Tag = CommonStrings.ToSTR(-4)
                .Controls.Add(FORMOutput.GRD_PipeOptOutput)
                .BackColor = SystemColors.Control
            End With
            .TabPages.Add(Tab)
        End With

        Dim ParamOutputAry() As Double
        Dim RowOutputStringBuf As New List(Of StringBuilder)
        Dim ArrayIndex As Integer

        'Output pipe optimization parameters
        For ArrayIndex = 0 To NumRows
            ' NumRows+1 builders are made so RowOutputStringBuf(n) matches grid row n; builder 0,
            ' for the header row, is never filled.
            RowOutputStringBuf.Add(New StringBuilder)
        Next ArrayIndex

        ' Each pass adds exactly one tab-terminated field to every row, so after the loop each row
        ' string holds GridColCount fields in column order.
        For ColNum = 1 To GridColCount
            ' Text-only parameters come back as strings from GetPipeOptInputVars and skip numeric
            ' formatting entirely.
            If (ComponentData.PipeOptOutputParams(OutputParamIndex(ColNum)).TextOnlyOutput) Then
                Dim TextOnlyAry(NumRows) As String
                GetPipeOptInputVars(NumRows, GridRowIndex, TextOnlyAry, OutputParamIndex(ColNum), -1, ColThisScenario)
                For RowNum = 1 To NumRows
                    RowOutputStringBuf(RowNum).Append(TextOnlyAry(RowNum)).Append(vbTab)
                Next RowNum
            Else
                ' The array is redimensioned for every column, so values from the previous
                ' parameter never carry over.
                ReDim ParamOutputAry(NumRows)    'set array dimension
                GetPipeOptOutputVars(NumRows, GridRowIndex, ParamOutputAry, OutputParamIndex(ColNum), ParamUnitType(ColNum), -1, True, ColThisScenario)
                'find max min so we can format the numbers
                Find_MaxMin_AbsoluteValues_In_Array(ParamOutputAry, NumRows, MinValue, MaxValue)
                For RowNum = 1 To NumRows
                    ' Values above the special-output threshold are real numbers, formatted with
                    ' OutputData.Digits against this column's min/max; values at or below it are
                    ' flag codes, shown as the text GetSpecialOutputText gives for them.
                    If ParamOutputAry(RowNum) > GetSpecialOutputFlags(0, True) Then
                        'Format string for output.  
                        RowOutputStringBuf(RowNum).Append(FormattedNumber(ParamOutputAry(RowNum), MinValue, MaxValue, OutputData.Digits)).Append(vbTab)
                    Else
                        RowOutputStringBuf(RowNum).Append(GetSpecialOutputText(ParamOutputAry(RowNum))).Append(vbTab)
                    End If
                Next RowNum
            End If
        Next ColNum

        ' Clears any error left pending while the values were gathered.
        Err.Clear()
        'assign string arrays to grid
        With FORMOutput.GRD_PipeOptOutput
            For RowNum = 1 To NumRows
                'Tab-delimited string for output.
                RowOutputStringBuf(RowNum).Insert(0, GetRowTextWithSpclCondSymbol(ComponentData.objtypesEnum.objtypePipeOptOutput, RowNum, ColThisScenario, -1) & vbTab)
                ' The row label plus a tab is put in front, so the first field of the
                ' tab-delimited string falls in column 0; the whole string is then assigned to
                ' columns 0 through Cols-1 of this row.
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowNum, 0, RowNum, .Cols - 1) = RowOutputStringBuf(RowNum).ToString
                .InitCellDataStructForRow(RowNum)
                ' RowData keeps the current-scenario object index for the row; the coloring loop
                ' below compares it row to row to find group starts.
                .RowData(RowNum) = MSOptPipeOutput.CurrentScenarioObjIndex(RowNum)
            Next RowNum

            .Row = 0
            .Col = 0

            ' Column 0 has no unit; parameter columns get their unit index in ColData further
            ' down.
            .ColData(0) = 0

            If GlobalDeclarations.LanguageObj.OutputLanguage > 0 Then
                .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
            Else
                .Text = "Pipe"
            End If
            ' The header row is 29 high for single-line headers and 43 when headers are wrapped
            ' into three lines.
            If ComponentData.OutputData.WrapHeaders = 0 Then
                .RowHeight(0) = 29
            Else
                .RowHeight(0) = 43
            End If

            For ColNum = 1 To GridColCount
                .Col = ColNum
                .Row = 0
                If ComponentData.OutputData.WrapHeaders = 0 Then
                    .TextMatrix(0, ColNum) = PipeOptOutputParams(OutputParamIndex(ColNum)).HeaderText(ParamUnitType(ColNum))
                Else
                    .TextMatrix(0, ColNum) = PipeOptOutputParams(OutputParamIndex(ColNum)).HeaderText3Lines(ParamUnitType(ColNum))
                End If
                .AutoSizeCol(ColNum)
            Next ColNum

            'Align text
            .Row = 0
            .Col = 0
            ' With scenario colors on, the label column is left-aligned and widened by
            ' AutoDetectCount beyond its autosized width; otherwise it is centered.
            If UseDiffColors Then
                CommonControls.SetGridColAlignment(FORMOutput.GRD_PipeOptOutput, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                .AutoSizeCol(0)
                .ColWidth(0) = .ColWidth(0) + AutoDetectCount
            Else
                CommonControls.SetGridColAlignment(FORMOutput.GRD_PipeOptOutput, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                .AutoSizeCol(0)
            End If

            For ColNum = 1 To GridColCount
                ' Numeric columns are right-aligned and text-only columns left-aligned; in both
                ' cases the header row is centered at the top.
                If Not (PipeOptOutputParams(OutputParamIndex(ColNum)).TextOnlyOutput) Then
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_PipeOptOutput, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColNum, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Else
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_PipeOptOutput, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColNum, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                End If
                With PipeOptOutputParams(OutputParamIndex(ColNum))
                    ' ColData gets the unit index for the column's chosen display units, or -1
                    ' when the parameter's UnitType is negative.
                    If (.UnitType >= 0) Then
                        UnitIndex = GetUnitIndex(.UnitType, ParamUnitType(ColNum))
                    Else
                        UnitIndex = -1
                    End If
                End With
                .ColData(ColNum) = UnitIndex
            Next ColNum

            ' PreviousScenarioIndex starts at 0, so row 1 opens a group unless its RowData is 0.
            Dim PreviousScenarioIndex As Integer = 0
            For RowNum = 1 To NumRows
                If UseDiffColors Then
                    ' Only parameter columns 1..GridColCount are colored, by the color of the
                    ' row's output scenario; the label column keeps its default color.
                    CommonControls.SetGridCellColor(FORMOutput.GRD_PipeOptOutput, MSOutputScenarioColor(MSOptPipeOutput.MSOutScenIndex(RowNum)), RowNum, 1, RowNum, GridColCount)
                Else
                    CommonControls.SetGridCellColor(FORMOutput.GRD_PipeOptOutput, Color.White, RowNum, 1, RowNum, GridColCount)
                End If
                If (UseDiffColors) Then
                    ' A row whose RowData differs from the row above becomes an outline node with
                    ' a top border; for example, RowData 5, 5, 7 makes rows 1 and 3 group starts.
                    If PreviousScenarioIndex <> .RowData(RowNum) Then
                        .OutlineCol = 0
                        .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                        .IsSubtotal(RowNum) = True
                        .DrawTopBorder(RowNum, 0, RowNum, GridColCount, 1)
                    Else
                        .IsSubtotal(RowNum) = False
                    End If
                    PreviousScenarioIndex = .RowData(RowNum)
                End If
            Next RowNum

            ' Clears the current cell and scrolls back to the first data row and first parameter
            ' column.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With
    End Sub

    ''' <summary>
    ''' Builds the junction transient table with one block of rows for each junction shown in output
    ''' and one row in that block for each saved time step. Blocks follow workspace row order, and
    ''' each block can be collapsed to its first row.
    ''' </summary>
    Private Sub DispJctTransientData()

        Dim RowCounter As Integer
        Dim RowNum As Integer
        Dim JctIndex As Integer
        Dim JctStartRow As Integer
        Dim JctCounter As Integer
        Dim JctPosition As Integer
        Dim JctNum As Integer
        Dim ColCounter As Integer
        Dim HeaderString As String
        Dim TimeString As String
        Dim MinValue As Single
        Dim MaxValue As Single
        ' Sized by MaxJctIndex and filled from position 1 in the order of the shown junctions.
        Dim JctTagIndexArray(GlobalDeclarations.MaxJctIndex) As Integer
        Dim JctName(GlobalDeclarations.MaxJctIndex) As String
        Dim UOMIndex As Integer
        Dim ColHeaderText(29) As String
        Dim ColIndex(29) As Integer
        Dim TextOutputAry() As String
        Dim ParamOutputAry() As Double
        Dim ParamUnitType() As String
        Dim OutputParamIndex() As Integer
        Dim ExcludedJctCount As Integer
        Dim ExcludedJctArray() As Integer
        Dim NumStepsPerJct As Integer
        Dim JctRowBufNeeded As Integer
        Dim TimeSteps As Integer
        Dim StepCount As Integer
        Dim X As Integer
        Dim KIndex As Integer
        Dim ConcatStr As String
        Dim CondAndStatusIndex As Integer

        'Init array
        Dim BufferString As New List(Of StringBuilder)
        ' Ends equal to NumJctTransParamsUsed and is used as the parameter-column count
        ' throughout.
        Dim JunctionTransientIteration As Integer = 0

        If ComponentData.OutputData.NumJctTransParamsUsed = 0 Then Exit Sub

        'determine output junction dynamic parameters
        ReDim OutputParamIndex(ComponentData.OutputData.NumJctTransParamsUsed)
        ReDim ParamUnitType(ComponentData.OutputData.NumJctTransParamsUsed)

        Dim JctParam As Integer
        For JctParam = 1 To ComponentData.OutputData.NumJctTransParamsUsed
            JunctionTransientIteration = JunctionTransientIteration + 1
            OutputParamIndex(JunctionTransientIteration) = ComponentData.OutputData.DisplayOrderJctTrans(JctParam).ParamID
            ParamUnitType(JunctionTransientIteration) = ComponentData.OutputData.DisplayOrderJctTrans(JctParam).OutputDisplayUnits
            ComponentData.OutputData.DisplayOrderJctTrans(JctParam).GridColumn = JunctionTransientIteration
        Next JctParam

        'Create list of output junctions in tag order (not necssarily the same as the order of junctions in the workspace
        JctCounter = 0
        ' JctIndexFromRow maps each workspace row to a junction index. Shown junctions record
        ' their tag, formatted with "###0" (tag 12 gives "12"), and hidden ones are collected in
        ' the 1-based ExcludedJctArray, which grows by one with ReDim Preserve for each.
        For RowNum = 1 To MaxJctIndex
            JctIndex = JctIndexFromRow(RowNum)
            'Select those junctions flagged to show in output.
            If JctObj(JctIndex).ShowInOutput <> 0 Then
                JctCounter = JctCounter + 1
                JctTagIndexArray(JctCounter) = JctTagArray(RowNum)
                JctName(JctCounter) = Format(JctTagIndexArray(JctCounter), "###0")
            Else
                ExcludedJctCount = ExcludedJctCount + 1
                ReDim Preserve ExcludedJctArray(ExcludedJctCount)
                ExcludedJctArray(ExcludedJctCount) = JctIndex
            End If
        Next RowNum

        'Row 0 is for the junction tags
        JctCounter = JctCounter + 1

        'Make sure there is something worth displaying.
        If JunctionTransientIteration = 0 Then Exit Sub

        GlobalDeclarations.FORMMDI.displayStatus("Preparing Output -- Junction Transient Results")
        System.Windows.Forms.Application.DoEvents()

        With FORMOutput.GRD_JunctionTransient
            'display junction dynamic variables in output table
            .Rows = 1 'row 0 is the header row
            .Visible = False
            .Tag = FORMOutput.GridTagJctTransient
            .Dock = DockStyle.Fill
            .InitRENVEVIAGrid(FORMOutput.Name, True)

            ' After the increment above, JctCounter is the number of shown junctions plus one, so
            ' 1 means no junction is shown; the grid is then disabled and no tab page is added.
            If JctCounter = 1 Then
                .Enabled = False
                Exit Sub
            Else
                ' Integer division counts the saved steps including step 0; for example, 100 total
                ' steps saved every 10 gives 11 rows per junction (steps 0, 10, ..., 100).
                NumStepsPerJct = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1
                JctRowBufNeeded = JctCounter - 1
                ' Builders 0..ArraySize are created so buffer n is grid row n, with buffer 0
                ' unused; for example, 3 junctions × 11 steps gives 34 builders.
                Dim ArraySize As Integer = JctRowBufNeeded * NumStepsPerJct
                Dim k As Integer
                For k = 0 To ArraySize
                    BufferString.Add(New StringBuilder)
                Next

                .Cols = JunctionTransientIteration + 1 '1st column is time.  All other columans are a value for a given time step.
                .Enabled = True
            End If
        End With

        With FORMOutput.TAB_JunctionOutput
            'Set up junction transient data tab container
            Dim Tab As New RENVEVIATabPage
            With Tab
                .Name = "Junction_Transient_Data"
                .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Transient", "", "", "", "", "", "")
                .Tag = CommonStrings.ToSTR(-7)
                .Controls.Add(FORMOutput.GRD_JunctionTransient)
                .BackColor = SystemColors.Control
            End With
            .TabPages.Add(Tab)
        End With

        ' OutputTransGridStartRow is the first grid row of the junction's block; with 11 steps,
        ' the second shown junction starts at row 12. Hidden junctions are set to 0.
        JctStartRow = 0
        For RowNum = 1 To MaxJctIndex
            JctIndex = JctIndexFromRow(RowNum)
            'Select those junctions flagged to show in output.  Start grid display at row1.
            If JctObj(JctIndex).ShowInOutput <> 0 Then
                JctStartRow = JctStartRow + 1
                JctNum = (JctStartRow - 1) * NumStepsPerJct + 1
                JctObj(JctIndex).OutputTransGridStartRow = JctNum
            Else
                JctObj(JctIndex).OutputTransGridStartRow = 0
            End If
        Next RowNum

        StepCount = 0

        'Loop to fill grid
        For TimeSteps = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency

            StepCount = StepCount + 1
            'Get data from each phrase, one at a time.
            'Loop to add one phrase at a time
            For ColCounter = 1 To JunctionTransientIteration
                ' Text-only values do not depend on the time step, yet they are fetched again for
                ' each step and appended to that step's row in every block.
                If JctTransOutputParams(OutputParamIndex(ColCounter)).TextOnlyOutput Then
                    ReDim TextOutputAry(MaxJctIndex)
                    GetJctInputVars(TextOutputAry, OutputParamIndex(ColCounter), 0, -1, 0)
                    'Loop to put one value from the junction's phrase into a the Output Table
                    JctPosition = 0
                    For RowNum = 1 To MaxJctIndex
                        'test for already out.  only out once
                        JctIndex = JctIndexFromRow(RowNum)
                        If JctObj(JctIndex).ShowInOutput <> 0 Then
                            JctPosition = JctPosition + 1
                            ' Block start plus step offset; for example, junction position 2 with
                            ' 11 steps, TimeSteps 30 and Frequency 10 gives row 11 + 1 + 3 = 15.
                            RowCounter = (JctPosition - 1) * NumStepsPerJct + 1 + TimeSteps \ ComponentData.TransientControl.Frequency
                            BufferString(RowCounter).Append(TextOutputAry(JctIndex)).Append(vbTab)
                        End If
                    Next RowNum
                Else

                    'Find min and max values so we can decide on a format before we add the number to the string
                    ReDim ParamOutputAry(MaxJctIndex)
                    ' Fetches this parameter for every junction at the current TimeSteps in the
                    ' chosen display units.
                    GetJctOutputVars(ParamOutputAry, OutputParamIndex(ColCounter), ParamUnitType(ColCounter), _
                    0, True, TimeSteps, False, 3, True)
                    'Setting the Open Junction status flag will show -1's for the closed junctions
                    '  but min and max will ignore the -1's
                    For KIndex = 1 To ExcludedJctCount
                        ' Hidden junctions are overwritten with -1.0E+30 before the min/max scan,
                        ' which covers all MaxJctIndex entries; their rows are never written to
                        ' the buffers.
                        ParamOutputAry(ExcludedJctArray(KIndex)) = -1.0E+30
                    Next KIndex
                    Find_MaxMin_AbsoluteValues_In_Array(ParamOutputAry, MaxJctIndex, MinValue, MaxValue)

                    'Loop to put one value from the junction's phrase into a the Output Table
                    JctPosition = 0
                    For RowNum = 1 To MaxJctIndex
                        'test for already out.  only out once
                        JctIndex = JctIndexFromRow(RowNum)
                        If JctObj(JctIndex).ShowInOutput <> 0 Then
                            JctPosition = JctPosition + 1
                            RowCounter = (JctPosition - 1) * NumStepsPerJct + 1 + TimeSteps \ ComponentData.TransientControl.Frequency
                            'check for special cases
                            If ParamOutputAry(JctIndex) > GetSpecialOutputFlags(0, True) Then
                                'Format string for the current time and current junction for the current parameter.
                                BufferString(RowCounter).Append(FormattedNumber(ParamOutputAry(JctIndex), MinValue, MaxValue, OutputData.Digits)).Append(vbTab)
                            ElseIf JctObj(JctIndex).SolutionStatus <> 0 Then
                                ' A value at or below the special threshold shows the localized
                                ' "No Solution" when the junction's SolutionStatus is nonzero;
                                ' otherwise the special-output text for the value is shown.
                                BufferString(RowCounter).Append(LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")).Append(vbTab)
                            Else
                                BufferString(RowCounter).Append(GetSpecialOutputText(ParamOutputAry(JctIndex))).Append(vbTab)
                            End If
                        End If
                    Next RowNum
                End If
            Next ColCounter
        Next TimeSteps

        'display junction transient phrase variables
        Err.Clear()
        With FORMOutput.GRD_JunctionTransient
            ' Drawing is suppressed for the bulk fill and turned back on at the end with the grid
            ' made visible.
            .SupressDrawing = True
            ' One header row plus one row per junction per saved step.
            .Rows = JctRowBufNeeded * NumStepsPerJct + 1
            .Cols = JunctionTransientIteration + 1

            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
            For RowCounter = 1 To JctRowBufNeeded * NumStepsPerJct
                ' These buffers carry no label field, so the text starts at column 1; column 0 is
                ' filled with junction and time labels further down.
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowCounter, 1, RowCounter, .Cols - 1) = BufferString(RowCounter).ToString
                .InitCellDataStructForRow(RowCounter)
                ' The first row of each block, where RowCounter Mod NumStepsPerJct = 1, becomes
                ' the outline node that CollapseEntireGrid folds to. When NumStepsPerJct is 1, x
                ' Mod 1 is 0 for every row, so no row is marked.
                If RowCounter Mod NumStepsPerJct = 1 Then
                    .IsSubtotal(RowCounter) = True
                Else
                    .IsSubtotal(RowCounter) = False
                End If
            Next RowCounter

            ' Top borders go on row 1 and on each later block start X+1; for example, 3 junctions
            ' × 11 steps gives borders at rows 1, 12 and 23.
            .DrawTopBorder(1, 0, 1, JunctionTransientIteration, 1)
            For X = NumStepsPerJct To (JctRowBufNeeded - 1) * NumStepsPerJct Step NumStepsPerJct
                .DrawTopBorder(X + 1, 0, X + 1, JunctionTransientIteration, 1)
            Next

            .Row = 0
            .Col = 0

            ' The column-0 header reads "Jct", then "(Time)" on a second line, both localized.
            HeaderString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct", "", "", "", "", "", "")
            HeaderString = HeaderString & vbNewLine & CommonStrings.AddParen(LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", ""), False)
            .Text = HeaderString

            For ColCounter = 1 To JunctionTransientIteration
                'set col and row for initial entry into cell
                .Col = ColCounter
                .Row = 0
                'Format string for only those phrases selected in order
                If ComponentData.OutputData.WrapHeaders = 0 Then
                    .Text = JctTransOutputParams(OutputParamIndex(ColCounter)).HeaderText(ParamUnitType(ColCounter))
                Else
                    .Text = JctTransOutputParams(OutputParamIndex(ColCounter)).HeaderText3Lines(ParamUnitType(ColCounter))
                End If
                .AutoSizeCol(ColCounter)
            Next ColCounter

            ' JctCounter is reused here as the position among shown junctions, 1..JctRowBufNeeded,
            ' matching the JctName and JctTagIndexArray slots.
            For JctCounter = 1 To JctRowBufNeeded 'For Junction Counter
                For TimeSteps = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency 'For Time Counter
                    RowCounter = (JctCounter - 1) * NumStepsPerJct + 1 + TimeSteps \ ComponentData.TransientControl.Frequency
                    TimeString = FORMOutput.CurrentTimeText(TimeSteps, False)
                    ' The special condition is looked up using the shown-junction position
                    ' JctCounter together with the time step.
                    CondAndStatusIndex = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypeJct, JctCounter, GlobalDeclarations.HydPropEnum.ptJctClosed, TimeSteps)
                    If (CondAndStatusIndex = GlobalDeclarations.SpecConditionEnum.spc_Closed) Or (CondAndStatusIndex = GlobalDeclarations.SpecConditionEnum.spc_ClosedByController) Then
                        ' A closed junction, or one closed by a controller, gets the trimmed
                        ' closed-junction symbol in front of its label on that time row.
                        ConcatStr = WorkspacePref.ClosedJctSymbol.ToString.Trim
                    Else
                        ConcatStr = ""
                    End If
                    ConcatStr = "    " & ConcatStr
                    ' The label is four spaces, the optional closed symbol, the tag, and the time
                    ' in parentheses.
                    .TextMatrix(RowCounter, 0) = ConcatStr & JctName(JctCounter) & " " & CommonStrings.AddParen(TimeString, False)
                    ' Every row in a block carries the junction index found from its tag.
                    .RowData(RowCounter) = Workspace_Mod.JctIndexFromTag(JctTagIndexArray(JctCounter))
                Next TimeSteps
            Next JctCounter

            CommonControls.SetGridColAlignment(FORMOutput.GRD_JunctionTransient, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
            .AutoSizeCol(0)
            ' The label column is widened by AutoDetectCount beyond its autosized width.
            .ColWidth(0) = .ColWidth(0) + AutoDetectCount

            For ColCounter = 1 To JunctionTransientIteration
                If (JctTransOutputParams(OutputParamIndex(ColCounter)).TextOnlyOutput = False) Then
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_JunctionTransient, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, ColCounter, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Else
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_JunctionTransient, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, ColCounter, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                End If
                With JctTransOutputParams(OutputParamIndex(ColCounter))
                    If (.UnitType >= 0) Then
                        UOMIndex = GetUnitIndex(.UnitType, ParamUnitType(ColCounter))
                    Else
                        UOMIndex = -1
                    End If
                End With
                ' ColData gets the unit index for the column's display units, or -1 when the
                ' parameter's UnitType is negative.
                .ColData(ColCounter) = UOMIndex
            Next ColCounter
            ' Collapsing runs after the subtotal rows are marked, so each junction starts folded
            ' to its first time-step row.
            CommonControls.CollapseEntireGrid(FORMOutput.GRD_JunctionTransient)

            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1

            .SupressDrawing = False
            .Visible = True
        End With
    End Sub

    Public Sub DispStockData()

    End Sub
    ''' <summary>
    ''' Returns the junction's stagnation output pressure minus the stagnation pressure at end 1 of
    ''' the pipe in its PipeIndex slot 2; for example, 120 at the junction and 95 at the pipe give
    ''' 25.
    ''' </summary>
    Public Function DP_FCV_or_PumpFlow(ByRef jct As Integer, Optional ByVal IncludeHydoPressure As Boolean = True) As Single

        Dim Head As Single
        Dim PI As Integer

        With JctObj(jct)
            PI = .PipeIndex(2)
            Head = .OutputPressureStag - PipeObj(PI).OutputPressureStag(1)
        End With 'JctObj()
        DP_FCV_or_PumpFlow = Head

    End Function


End Module
