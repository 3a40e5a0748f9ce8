' Builds the transient pipe results grid, checks event definitions, control valves, pumps, pipe
' materials, fluid property ranges and densities, and computes friction factors for non-Newtonian
' fluids and heat exchanger effectiveness. All of these routines work on shared global state:
' PipeObj and JctObj indexed by pipe or junction index, PipeIndexFromRow for display order, and
' ComponentData for settings and stored results. Most routines read values the solver has already
' stored, such as OutputFlowPipe, OutputRhoStatic, the *Solver fields and the saved transient time
' steps. Their results go back into object fields, into grid text, or into MessageManager entries
' that are reported later. Several routines suppress runtime errors with On Error Resume Next when
' EXE_Mode is set.
Option Strict Off
Option Explicit On
Module Solver3
    ''' <summary>
    ''' Fills the transient pipe grid on the output form with one block of rows per shown pipe and
    ''' one row per saved time step, and one column per selected output parameter. Cell text is
    ''' first gathered row by row in StringBuilders, then written to the grid in a single pass with
    ''' drawing suppressed. Pipes are always visited in PipeIndexFromRow order, and pipes with
    ''' ShowInOutput off are skipped in every pass.
    ''' </summary>
    Friend Sub DispPipeTransientResults()

        ' Both tag arrays are indexed by display position, not by pipe index: entry k holds the
        ' tag of the k-th shown pipe, as an integer and as text, starting at k = 1.
        Dim LocalPipeTagArray(MaxPipeIndex) As Integer
        Dim PipeTagStringArray(MaxPipeIndex) As String
        Dim NumPipesToDisplay As Integer = 0
        ' Pipe indexes of pipes hidden from output; their data values are overwritten with the
        ' -1.0E+30 flag before each column's min/max scan.
        Dim SpecialPipes As New List(Of Integer)

        Dim NumStepsToUse As Integer, NumberOfPipes As Integer
        Dim PipeIndex As Integer
        Dim UnitIndex As Integer
        Dim SpecCondText As String
        Dim GridString As String
        ' One StringBuilder per grid row, each holding that row's cells separated by tab
        ' characters. Cells reach a row in column order because columns are appended in GridCol
        ' order inside each time step.
        Dim TextArray As New List(Of System.Text.StringBuilder)

        Dim ColTotal As Integer
        Dim NewTab As RENVEVIATabPage
        Dim ActualPipeIndex As Integer
        Dim GridRow As Integer
        Dim NumParams As Integer
        Dim TimeIndex As Integer
        Dim TimeText As String
        Dim MaxNum As Double
        Dim MinNum As Double
        Dim FirstRow As Integer
        Dim NumTextRows As Integer
        Dim FreqStepNum As Integer
        Dim GridCol As Integer
        Dim RowTotal As Integer
        Dim col As Integer
        Dim RowIndex As Integer
        Dim PRVStatus As Integer

        ' Errors are trapped only when running as EXE with ErrorTrap on; otherwise runtime errors
        ' propagate to the caller.
        If EXE_Mode And SolveMod.ErrorTrap Then
            On Error Resume Next
        End If

        ' Steady analyses have no transient pipe results, so nothing is built and the grid is left
        ' untouched.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then Exit Sub

        ' NumParams is the number of transient pipe parameters chosen for display; UnitsArray and
        ' ParamIDArray are sized NumParams+1 and used from index 1.
        NumParams = ComponentData.OutputData.NumPipeTransParamsUsed
        If NumParams = 0 Then Exit Sub
        Dim UnitsArray(NumParams) As String
        Dim ParamIDArray(NumParams) As Integer

        ColTotal = 0
        ' Copies the display order into the 1-based column arrays and writes each parameter's grid
        ' column back into its output parameter object; ColTotal always ends equal to NumParams.
        For FirstRow = 1 To NumParams
            ColTotal = ColTotal + 1
            ParamIDArray(ColTotal) = ComponentData.OutputData.DisplayOrderPipeTrans(FirstRow).ParamID
            UnitsArray(ColTotal) = ComponentData.OutputData.DisplayOrderPipeTrans(FirstRow).OutputDisplayUnits

            'RECORD GRID COL IN OUTPUT PARAMETER OBJECT
            ComponentData.OutputData.DisplayOrderPipeTrans(FirstRow).GridColumn = ColTotal

        Next FirstRow

        NumPipesToDisplay = 0
        'THE FIRST ENTRY IS A PLACEHOLDER, SO THE PIPES EXCLUDED FROM OUTPUT START AT INDEX 1
        SpecialPipes.Add(-1)
        ' Walks pipes in display-row order: each shown pipe takes the next slot in the two tag
        ' arrays, and each hidden pipe is added to SpecialPipes.
        For FirstRow = 1 To MaxPipeIndex
            PipeIndex = PipeIndexFromRow(FirstRow)
            If PipeObj(PipeIndex).ShowInOutput Then
                NumPipesToDisplay = NumPipesToDisplay + 1
                LocalPipeTagArray(NumPipesToDisplay) = PipeTagArray(FirstRow)
                ' The "###0" pattern writes the tag as a plain integer with no group separators,
                ' so tag 1234 becomes "1234".
                PipeTagStringArray(NumPipesToDisplay) = Format(LocalPipeTagArray(NumPipesToDisplay), "###0")
            Else
                SpecialPipes.Add(PipeIndex)
            End If
        Next FirstRow
        ' After this increment NumPipesToDisplay is one more than the number of shown pipes, so a
        ' value of 1 means no pipe is shown and NumberOfPipes below is NumPipesToDisplay - 1.
        NumPipesToDisplay = NumPipesToDisplay + 1

        If ColTotal = 0 Then Exit Sub

        FORMMDI.displayStatus("Preparing Output -- Pipe Transient Results")

        ' DoEvents lets the status bar text repaint before the long grid build starts.
        Application.DoEvents()
        With FORMOutput.GRD_TransientPipeOutput
            ' Resets the grid to a header row only, hides it while it is filled, and stamps it
            ' with GridTagPipeTransient, the same tag later given to its tab page.
            .Rows = 1
            'HIDE THE GRID WHILE IT IS BEING FILLED
            .Visible = False

            .Tag = FORMOutput.GridTagPipeTransient

            .Dock = DockStyle.Fill

            .InitRENVEVIAGrid(FORMOutput.Name, True)

            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.Simple

            ' With no shown pipes the routine exits here, leaving the grid disabled and hidden and
            ' adding no tab page.
            If NumPipesToDisplay = 1 Then
                'NO PIPES TO DISPLAY, SO NO REAL DATA
                .Enabled = False
                Exit Sub
            End If

            ' NumStepsToUse counts the saved time steps including time zero, using integer
            ' division. Example: TotalTimeSteps 100 and Frequency 10 give 100\10+1 = 11 rows per
            ' pipe (times 0, 10, ..., 100); 95 steps at Frequency 10 give 10 rows (0 to 90),
            ' matching the Step loops below.
            NumStepsToUse = ComponentData.TransientControl.TotalTimeSteps \ ComponentData.TransientControl.Frequency + 1
            NumberOfPipes = NumPipesToDisplay - 1
            'COMPUTE TOTAL GRID ROWS
            Dim NumTextRowsinGrid As Integer
            'CALCULATE TOTAL NUMBER OF REQUIRED TEXT LINES
            NumTextRowsinGrid = NumberOfPipes * NumStepsToUse
            Dim ArrayCt As Integer
            ' Creates NumTextRowsinGrid+1 builders so TextArray can be indexed directly by grid
            ' row 1 to NumTextRowsinGrid; entry 0 stands for the header row and is never filled.
            For ArrayCt = 0 To NumTextRowsinGrid
                TextArray.Add(New System.Text.StringBuilder)
            Next ArrayCt

            .Cols = ColTotal + 1
            .Enabled = True
        End With

        'STORE GRID INFO
        Dim TabObj As RENVEVIATab = FORMOutput.TAB_PipeOutput

        ' A new tab page on TAB_PipeOutput takes the grid as its child control; the page name,
        ' localized caption and tag mark it as the transient page.
        NewTab = New RENVEVIATabPage
        With NewTab
            .Name = "Pipe_Transient_Results"
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Transient", "", "", "", "", "", "")
            .Tag = FORMOutput.GridTagPipeTransient

            .Controls.Add(FORMOutput.GRD_TransientPipeOutput)

            .BackColor = SystemColors.Control

        End With

        TabObj.TabPages.Add(NewTab)

        FirstRow = 0
        ' Stores in each pipe the first grid row of its block, or 0 when the pipe is hidden.
        ' Example: with 11 rows per pipe the third shown pipe starts at row (3-1)*11+1 = 23.
        For PipeIndex = 1 To MaxPipeIndex
            ActualPipeIndex = PipeIndexFromRow(PipeIndex)
            If PipeObj(ActualPipeIndex).ShowInOutput Then
                FirstRow = FirstRow + 1
                GridRow = (FirstRow - 1) * NumStepsToUse + 1
                PipeObj(ActualPipeIndex).OutputTransGridStartRow = GridRow
            Else
                PipeObj(ActualPipeIndex).OutputTransGridStartRow = 0
            End If
        Next PipeIndex

        FreqStepNum = 0

        ' Outer loop over saved time steps, then over columns, then over pipes: each column pass
        ' appends one cell to the row of every shown pipe for this time, so all rows grow by
        ' exactly one cell per column.
        For TimeIndex = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency
            'CHECK FOR DATA STORED AT OUTPUT FREQUENCY
            FreqStepNum = FreqStepNum + 1
            For GridCol = 1 To ColTotal
                ' Text-only parameters are fetched from pipe input data without any time index, so
                ' the same strings are appended at every saved step.
                If ComponentData.PipeTransOutputParams(ParamIDArray(GridCol)).TextOnlyOutput Then
                    'DISPLAY TEXT DATA
                    Dim PipeTextArray(MaxPipeIndex) As String
                    GetPipeInputVars(PipeTextArray, ParamIDArray(GridCol), 0, 0, -1)
                    'STORE DATA INTO GRID
                    NumTextRows = 0
                    For FirstRow = 1 To MaxPipeIndex
                        ActualPipeIndex = PipeIndexFromRow(FirstRow)
                        If PipeObj(ActualPipeIndex).ShowInOutput Then
                            NumTextRows = NumTextRows + 1
                            ' Row for this pipe and time is the block start plus the step number.
                            ' Example: 11 rows per pipe, second shown pipe, TimeIndex 30 with
                            ' Frequency 10 gives (2-1)*11+1+3 = 15.
                            GridRow = (NumTextRows - 1) * NumStepsToUse + 1 + TimeIndex \ ComponentData.TransientControl.Frequency
                            TextArray(GridRow).Append(PipeTextArray(ActualPipeIndex)).Append(vbTab)
                        End If
                    Next FirstRow
                Else
                    Dim DataArray(MaxPipeIndex) As Double
                    'GET PIPE DATA FOR CURRENT PARAMETER AND TIMESTEP
                    GetPipeOutputVars(DataArray, ParamIDArray(GridCol), UnitsArray(GridCol), 0, False, True, TimeIndex, True)
                    ' Hidden pipes get the -1.0E+30 flag before MinNum and MaxNum are found; that
                    ' range is then shared by FormattedNumber for every shown pipe in this column
                    ' and time step.
                    For i As Integer = 1 To SpecialPipes.Count - 1
                        DataArray(SpecialPipes(i)) = -1.0E+30
                    Next
                    Find_MaxMin_AbsoluteValues_In_Array(DataArray, MaxPipeIndex, MinNum, MaxNum)
                    'STORE DATA INTO GRID
                    NumTextRows = 0
                    For FirstRow = 1 To MaxPipeIndex
                        ActualPipeIndex = PipeIndexFromRow(FirstRow)
                        If PipeObj(ActualPipeIndex).ShowInOutput Then
                            NumTextRows = NumTextRows + 1
                            GridRow = (NumTextRows - 1) * NumStepsToUse + 1 + TimeIndex \ ComponentData.TransientControl.Frequency
                            ' Parameter ID 89 skips the special-value checks and is always written
                            ' in scientific notation with Digits significant digits; Digits 4
                            ' builds the pattern 0.000E+00, so 12345.6 prints as 1.235E+04.
                            If ParamIDArray(GridCol) = 89 Then
                                'FORMAT EQUATION COLUMN NORMALLY
                                GridString = "0." & New String("0"c, ComponentData.OutputData.Digits - 1) & "E+00"
                                TextArray(GridRow).Append(Format(DataArray(ActualPipeIndex), GridString)).Append(vbTab)
                            ElseIf DataArray(ActualPipeIndex) > GetSpecialOutputFlags(0, True) Then
                                TextArray(GridRow).Append(FormattedNumber(DataArray(ActualPipeIndex), MinNum, MaxNum, ComponentData.OutputData.Digits)).Append(vbTab)
                            Else
                                If PipeObj(ActualPipeIndex).SolutionStatus Then
                                    TextArray(GridRow).Append(LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")).Append(vbTab)
                                Else
                                    TextArray(GridRow).Append(GetSpecialOutputText(DataArray(ActualPipeIndex))).Append(vbTab)
                                End If
                            End If
                        End If
                    Next FirstRow
                End If
            Next GridCol
        Next TimeIndex
        ' Clears any error left pending by On Error Resume Next during the fill, so later checks
        ' of Err do not see it.
        Err.Clear()


        'NOW SET ALL THE GRID VALUES AT ONCE
        With FORMOutput.GRD_TransientPipeOutput
            ' Drawing stays suppressed while rows, text, borders and alignment are set, and is
            ' switched back on just before the grid is shown.
            .SupressDrawing = True

            ' One header row plus NumStepsToUse rows for each shown pipe, matching the size used
            ' for TextArray.
            .Rows = NumberOfPipes * NumStepsToUse + 1
            .Cols = ColTotal + 1
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.Simple

            For RowTotal = 1 To NumberOfPipes * NumStepsToUse

                ' The tab-joined text of each row is assigned to the cell range from column 1 to
                ' Cols-1 in one call; column 0 is filled later with the pipe and time labels.
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, RowTotal, 1, RowTotal, .Cols - 1) = TextArray(RowTotal).ToString
                .InitCellDataStructForRow(RowTotal)
                ' The first row of each pipe's block is marked as a subtotal row, which the
                ' outline bar on column 0 uses as that pipe's node. Example: with 11 rows per
                ' pipe, rows 1, 12 and 23 give Mod 11 = 1.
                If RowTotal Mod NumStepsToUse = 1 Then
                    .IsSubtotal(RowTotal) = True
                Else
                    .IsSubtotal(RowTotal) = False
                End If
            Next RowTotal

            ' A border above row 1 and above the first row of every later block separates pipes;
            ' with 3 pipes of 11 rows the loop runs i = 11 and 22 and draws above rows 12 and 23.
            .DrawTopBorder(1, 0, 1, ColTotal, 1)
            'DRAW A BORDER ABOVE EACH PIPE TO CONTRAST
            For i As Integer = NumStepsToUse To (NumberOfPipes - 1) * NumStepsToUse Step NumStepsToUse
                .DrawTopBorder(i + 1, 0, i + 1, ColTotal, 1)
            Next

            .Row = 0
            .Col = 0
            .ColData(0) = 0

            ' Column 0 header reads the localized word for pipe, a line break, and the localized
            ' word for time in parentheses.
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & vbCrLf & AddParen(LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", ""), False)


            'SET GRID COLUMN TITLES AND DATA (UNITS)
            For col = 1 To ColTotal
                .Col = col
                .Row = 0
                ' WrapHeaders picks single-line or three-line header text; both are built from the
                ' parameter's header with the column's display unit.
                If ComponentData.OutputData.WrapHeaders = False Then
                    .Text = ComponentData.PipeTransOutputParams(ParamIDArray(col)).HeaderText(UnitsArray(col))
                Else
                    .Text = ComponentData.PipeTransOutputParams(ParamIDArray(col)).HeaderText3Lines(UnitsArray(col))
                End If
                .AutoSizeCol(col)

            Next col


            'FILL PIPE INDEX
            For PipeIndex = 1 To NumPipesToDisplay - 1
                'CHECK FOR DATA STORED AT OUTPUT FREQUENCY
                For TimeIndex = 0 To ComponentData.TransientControl.TotalTimeSteps Step ComponentData.TransientControl.Frequency

                    ' Same row formula as the fill loop, so labels line up with the data rows
                    ' written earlier.
                    RowIndex = (PipeIndex - 1) * NumStepsToUse + 1 + TimeIndex \ ComponentData.TransientControl.Frequency

                    TimeText = FORMOutput.CurrentTimeText(TimeIndex, False)
                    'ADD CLOSED PIPE SYMBOL IF PIPE IS CLOSED
                    PRVStatus = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypePipe, PipeIndex, 145, TimeIndex)
                    If PRVStatus = SpecCondEnum.SPECIAL_CLOSED Then
                        SpecCondText = ComponentData.WorkspacePref.ClosedPipeSymbol.ToString.Trim
                    Else
                        SpecCondText = ""
                    End If


                    SpecCondText = "    " & SpecCondText
                    .TextMatrix(RowIndex, 0) = SpecCondText & PipeTagStringArray(PipeIndex) & " " & AddParen(TimeText, False)
                    .RowData(RowIndex) = PipeIndexFromTag(LocalPipeTagArray(PipeIndex))
                Next TimeIndex
            Next PipeIndex

            ' Column 0 is aligned left-bottom; after auto-sizing it gets 20 extra width units
            ' beyond its content.
            SetGridColAlignment(FORMOutput.GRD_TransientPipeOutput, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
            .AutoSizeCol(0)
            .ColWidth(0) = .ColWidth(0) + 20

            'RIGHT ALIGN FOR NUMERIC VALUES
            For col = 1 To ColTotal
                ' Numeric columns are right-aligned and text-only columns left-aligned; ColData
                ' then holds each column's unit index, or -1 when the parameter has no unit type
                ' (UnitType below 0).
                If ComponentData.PipeTransOutputParams(ParamIDArray(col)).TextOnlyOutput = False Then
                    SetGridColAlignment(FORMOutput.GRD_TransientPipeOutput, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Else
                    SetGridColAlignment(FORMOutput.GRD_TransientPipeOutput, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                End If

                'STORE THE COLUMN'S UNIT INDEX IN COL DATA
                With ComponentData.PipeTransOutputParams(ParamIDArray(col))
                    If .UnitType >= 0 Then
                        UnitIndex = GetUnitIndex(.UnitType, UnitsArray(col))
                    Else
                        UnitIndex = -1
                    End If
                End With
                .ColData(col) = UnitIndex
            Next col

            ' Collapses every pipe block so only the subtotal rows are visible at first, and
            ' records that state in GridCollapsed.
            CollapseEntireGrid(FORMOutput.GRD_TransientPipeOutput)


            .GridCollapsed = True


            'CLEAR THE SELECTION
            .Row = -1
            .Col = -1
            ' Scrolls to the first data row and column before the grid is unhidden.
            .TopRow = 1
            .LeftCol = 1
            .SupressDrawing = False
            'UNHIDE GRID
            .Visible = True
        End With
        ' The status bar goes back to showing the current scenario name.
        FORMMDI.displayStatus(GetTrimmedScenarioName(ComponentData.ScenarioMgr.CurrentPathName, "Scenario: "))

    End Sub
    Friend Function AvgRhoAtJct(ByRef jct As Integer) As Single
        AvgRhoAtJct = 0
    End Function

    ''' <summary>
    ''' For the junction types in the first Case nothing is assigned, so the function returns the
    ''' Integer default 0. For every other type it returns pipe 2's index when PipeIndexSigned(2) is
    ''' positive, otherwise pipe 1's index.
    ''' </summary>
    Friend Function GetPipeIndexForArea(ByVal jct As Integer) As Integer

        Select Case JctObj(jct).JctType
            Case JunctionTypeEnum.BRANCH,
                 JunctionTypeEnum.TANK,
                 JunctionTypeEnum.PRESSURE_KNOWN,
                 JunctionTypeEnum.DEAD_END,
                 JunctionTypeEnum.SPRAY,
                 ComponentData.objtypesEnum.objtypeSupplyBoundary,
                 ComponentData.objtypesEnum.objtypeDischargeBoundary,
                 JunctionTypeEnum.VOLUME_BALANCE,
                 JunctionTypeEnum.SEPARATOR_JCT,
                 JunctionTypeEnum.GAS_ACCUMULATOR,
                 JunctionTypeEnum.DEAD_END


            Case Else
                If JctObj(jct).PipeIndexSigned(2) > 0 Then
                    GetPipeIndexForArea = JctObj(jct).PipeIndex(2)
                Else
                    GetPipeIndexForArea = JctObj(jct).PipeIndex(1)
                End If

        End Select

    End Function

    ''' <summary>
    ''' Finds where an event's transient table reaches the junction's current value. BaseValue is
    ''' the current solver value, or, when PctDependentValues is nonzero, that value divided by its
    ''' steady value; the table chosen by EventIndex 0, 1 or 2 is then searched for the X whose Y
    ''' equals BaseValue, and that X is returned.
    ''' </summary>
    Friend Function GetEventStartTime(ByRef JctIndex As Integer, ByRef EventIndex As Integer) As Single

        'NOTE THAT IF NO STARTING VALUE IS FOUND, A NULL VALUE OF ZERO IS RETURNED

        Dim BaseValue As Double
        Dim pipe As Integer
        Dim Debug As Boolean
        Dim JctCommon As JunctionCommon

        Debug = False

        'COMPUTE THE STARTING VALUE AS A FRACTION OF THE STEADY VALUE WHERE THE EVENT USES PERCENT DEPENDENT VALUES

        JctCommon = JctObj(JctIndex)

        With JctCommon
            Select Case .JctType
                Case JunctionTypeEnum.BRANCH
                    ' Example: BoundaryFlowSolver 40 and SteadyFlow 80 in percent mode give
                    ' BaseValue 0.5, which is then looked up as a Y value in the chosen table.
                    BaseValue = .JBranch.BoundaryFlowSolver
                    If .JBranch.PctDependentValues = 0 Then
                    Else
                        BaseValue = BaseValue / .JBranch.SteadyFlow
                    End If
                Case JunctionTypeEnum.CHECK_VALVE

                Case JunctionTypeEnum.FLOW_KNOWN
                    BaseValue = .JFlowKnown.FlowSolver
                    If .JFlowKnown.PctDependentValues = 0 Then
                    Else
                        ' Percent mode divides the flow by the steady flow times
                        ' SlurryFlowMultiplier, so a multiplier of 1 gives the plain ratio.
                        BaseValue = .JFlowKnown.FlowSolver / (.JFlowKnown.SteadyFlow * .JFlowKnown.SlurryFlowMultiplier)
                    End If

                Case JunctionTypeEnum.VALVE
                    With .JValve
                        Select Case .LossType
                            Case ValveKTypes.typevalveCV
                                If .PctDependentValues = 0 Then
                                    ' The coefficient is scaled by the square root of
                                    ' DesignFactor; LastCv 100 with DesignFactor 0.81 gives 90.
                                    ' Mode 1 divides by SteadyCv, and any other nonzero mode uses
                                    ' the percent open derived from the coefficient, divided by
                                    ' 100.
                                    BaseValue = .LastCv * (JctCommon.DesignFactor ^ 0.5)
                                ElseIf .PctDependentValues = 1 Then
                                    BaseValue = .LastCv * (JctCommon.DesignFactor ^ 0.5) / .SteadyCv
                                Else
                                    BaseValue = .GetOpenPctFromCV(.LastCv, False) * (JctCommon.DesignFactor ^ 0.5) / 100.0#
                                End If
                            Case ValveKTypes.typeValveKv
                                If .PctDependentValues = 0 Then
                                    BaseValue = .LastKv * (JctCommon.DesignFactor ^ 0.5)
                                ElseIf .PctDependentValues = 1 Then
                                    BaseValue = .LastKv * (JctCommon.DesignFactor ^ 0.5) / .SteadyKv
                                Else
                                    BaseValue = .GetOpenPctFromCV(.LastKv, False) * (JctCommon.DesignFactor ^ 0.5) / 100.0#
                                End If
                            Case ValveKTypes.typevalveCalcKFromCDA
                                ' The same DesignFactor scaling as the Cv case is used; Debug is
                                ' set True only on this path and is passed into the table lookup
                                ' below.
                                If .PctDependentValues = 0 Then
                                    BaseValue = .LastCv * (JctCommon.DesignFactor ^ 0.5)
                                Else
                                    BaseValue = .LastCv * (JctCommon.DesignFactor ^ 0.5) / .SteadyCv
                                End If
                                Debug = True
                                ' A zero coefficient is passed on as -1; otherwise BaseValue is
                                ' replaced by a K value computed from the flow in the valve's
                                ' first pipe.
                                If BaseValue = 0.0# Then 'VALVE IS TRULY CLOSED
                                    BaseValue = -1.0#
                                Else
                                    pipe = JctCommon.PipeIndex(1)
                                    BaseValue = K_From_Cv_Or_Kv_Arrow(JctIndex, PipeObj(pipe).OutputFlowPipe)
                                End If
                        End Select
                    End With
                Case JunctionTypeEnum.CONTROL_VALVE
                    ' With TransientParameter_Cv 0 the base is the controlled flow or pressure for
                    ' the valve type; with any other value it is LastCv, with no percent scaling.
                    If .JControlValve.TransientParameter_Cv = 0 Then
                        'USE PRESSURE OR FLOW AS TRANSIENT VALUE BASE FOR FLOW OR PRESSURE CONTROLLED VALVE
                        Select Case .JControlValve.ValveType
                            Case CtrlValveType.typeCtrlValveFCV
                                If .JControlValve.PctDependentValues = 0 And .JControlValve.TransientParameter_Cv = 0 Then
                                    BaseValue = .JControlValve.LastFlow
                                    ' For the FL control type, the flow is divided by the static
                                    ' density stored at end 2 of the valve's first pipe.
                                    If .JControlValve.ControlType = CntlValveTypes.typeCntlValveFL Then
                                        pipe = JctCommon.PipeIndex(1)
                                        'DIVIDE BY DENSITY TO CORRECT THE FLOW
                                        BaseValue = BaseValue / PipeObj(pipe).OutputRhoStatic(2)
                                    End If
                                Else
                                    BaseValue = .JControlValve.LastFlow / .JControlValve.FlowControlSolver
                                End If
                            Case CtrlValveType.typeCtrlValvePDCV
                                If .JControlValve.PctDependentValues = 0 Then
                                    BaseValue = .JControlValve.LastPressure
                                Else
                                    BaseValue = .JControlValve.LastPressure / .JControlValve.PressureControlSolver
                                End If
                            Case CtrlValveType.typeCtrlValvePRV
                                If .JControlValve.PctDependentValues = 0 Then
                                    BaseValue = .JControlValve.LastPressure
                                Else
                                    BaseValue = .JControlValve.LastPressure / .JControlValve.PressureControlSolver
                                End If
                            Case CtrlValveType.typeCtrlValvePSV
                                If .JControlValve.PctDependentValues = 0 Then
                                    BaseValue = .JControlValve.LastPressure
                                Else
                                    BaseValue = .JControlValve.LastPressure / .JControlValve.PressureControlSolver
                                End If
                        End Select
                    Else
                        BaseValue = .JControlValve.LastCv
                    End If
                Case JunctionTypeEnum.PUMP
                    If JctCommon.JPump.PumpType = PumpTypes.typePump Then
                        ' Pressure-controlled pumps that are not controlling the transient return
                        ' 0 at once, without any table lookup.
                        If (JctCommon.JPump.IsControlDischargePressurePump Or JctCommon.JPump.IsControlSuctionPressurePump) And JctCommon.JPump.PumpIsControllingTransient = False Then
                            GetEventStartTime = 0.0#
                            Exit Function
                        End If
                        Select Case JctCommon.JPump.ControlType
                            Case PumpControlType.typePumpControlSpeed
                                If JctCommon.JPump.PctDependentValues = 0 Then
                                    BaseValue = JctCommon.JPump.SpeedSolver
                                Else
                                    BaseValue = JctCommon.JPump.SpeedSolver / JctCommon.JPump.SteadySpeed
                                End If
                            Case PumpControlType.typePumpControlDischargePressure
                                If JctCommon.JPump.PctDependentValues = 0 Then
                                    BaseValue = JctCommon.JPump.DischargePressureSolver
                                Else
                                    BaseValue = JctCommon.JPump.DischargePressureSolver / JctCommon.JPump.SteadyPressureDownstream
                                End If
                            ' The NPSHA case and the non-suction-limited case assign nothing, so
                            ' BaseValue keeps its initial 0 and the lookup searches for Y = 0.
                            Case PumpControlType.typePumpNPSHAAtInlet
                            Case PumpControlType.typePumpControlFlowRateSuction
                            Case PumpControlType.typePumpControlFlowRateDischarge
                                If JctCommon.JPump.PctDependentValues = 0 Then
                                    BaseValue = JctCommon.JPump.PumpFlowSolver
                                Else
                                    BaseValue = JctCommon.JPump.PumpFlowSolver / (JctCommon.JPump.SteadyFlowOnePump * JctCommon.JPump.SlurryFlowMultiplier)
                                End If
                            Case PumpControlType.typePumpControlSuctionPressure
                                If JctCommon.JPump.PctDependentValues = 0 Then
                                    BaseValue = JctCommon.JPump.SuctionPressureSolver
                                Else
                                    BaseValue = JctCommon.JPump.SuctionPressureSolver / JctCommon.JPump.SteadyPressureUpstream
                                End If
                            Case PumpControlType.typePumpControlNonSuctionLimitedOption
                        End Select
                    Else
                        ' Non-pump types use PumpFlowSolver: in absolute mode only compressors
                        ' divide it by the first pipe's static density at end 2, and in percent
                        ' mode every type divides by SteadyFlowOnePump.
                        BaseValue = JctCommon.JPump.PumpFlowSolver
                        If JctCommon.JPump.PctDependentValues = 0 Then
                            If JctCommon.JPump.PumpType = PumpTypes.typeCompressor Then
                                pipe = JctCommon.PipeIndex(1)
                                BaseValue = BaseValue / PipeObj(pipe).OutputRhoStatic(2)
                            End If
                        Else
                            BaseValue = BaseValue / JctCommon.JPump.SteadyFlowOnePump
                        End If
                    End If
                Case JunctionTypeEnum.PRESSURE_KNOWN

                    If JctCommon.JPresKnown.PctDependentValues = 0 Then
                        BaseValue = JctCommon.JPresKnown.LastPressure
                    Else
                        BaseValue = JctCommon.JPresKnown.LastPressure / JctCommon.JPresKnown.PressureSolver
                    End If

                ' Junction types with empty cases leave BaseValue at 0, the same as types not
                ' listed at all.
                Case JunctionTypeEnum.RELIEF_VALVE

                Case JunctionTypeEnum.TANK

                Case JunctionTypeEnum.SPRAY
                    If JctCommon.JSpray.PctDependentValues = 0 Then
                        BaseValue = JctCommon.JSpray.LastCdA
                    Else
                        BaseValue = JctCommon.JSpray.LastCdA / JctCommon.JSpray.SteadyCdA
                    End If
                Case JunctionTypeEnum.VOLUME_BALANCE

                Case JunctionTypeEnum.AREA_CHANGE

                Case JunctionTypeEnum.ELBOW

                Case JunctionTypeEnum.DEAD_END

                Case JunctionTypeEnum.VOLUME_BALANCE

                Case JunctionTypeEnum.HEAT_EXCH

                Case JunctionTypeEnum.ORIFICE

                Case JunctionTypeEnum.SCREEN_LOSS

                Case JunctionTypeEnum.TEE_AND_WYE

            End Select
        End With

        ' Any EventIndex other than 0, 1 or 2 matches no case, so the function returns the Single
        ' default of 0.
        Select Case EventIndex

            'SET START CONDITION -- BEFORE OR AT START OF EVENT
            Case 0
                GetEventStartTime = CSng(JctCommon.TransientData0.GetInterpolatedXValueFromY(CSng(BaseValue), 1, True, 0, Debug))
            Case 1
                GetEventStartTime = CSng(JctCommon.TransientData1.GetInterpolatedXValueFromY(CSng(BaseValue), 1, True, 0, Debug))
            Case 2
                GetEventStartTime = CSng(JctCommon.TransientData2.GetInterpolatedXValueFromY(CSng(BaseValue), 1, True, 0, Debug))
        End Select

        With JctCommon
            If .JctType = JunctionTypeEnum.CONTROL_VALVE Then
                ' For Cv-driven control valves a negative lookup result is raised to 0, so the
                ' returned time is never below zero.
                If .JControlValve.TransientParameter_Cv = 1 And GetEventStartTime < 0.0# Then GetEventStartTime = 0.0#
            End If

        End With

    End Function



    ''' <summary>
    ''' Finds the pump speed fraction at which CompressorDP equals a control pressure rise
    ''' DpControl, at the flow currently in the pump's first pipe. It starts from a square-root
    ''' scaling estimate, steps toward the target until it has one trial above and one below, then
    ''' interpolates quadratically between those brackets. It stops when the relative speed change
    ''' is below 1E-5 or after 10000 iterations.
    ''' </summary>
    Friend Function CalcCtrlPumpSpeed(ByRef JctIndex As Integer, Optional ByRef SolverMode As Integer = 0) As Single

        ' Brackets start at 1.1 times this sentinel, -1.1E+20, which is below it; a bracket counts
        ' as set only once its DP is greater than the sentinel.
        Const DPBracketEXE As Single = -1.0E+20

        Dim ConvergeTolerance As Single
        Dim Pipe As Integer
        Dim PumpFlow As Double
        Dim DpControl As Single 'CONTROL DP
        Dim DpCalc As Single
        Dim PreviousDp As Single
        Dim NextSpeed As Single
        Dim LastSpeed As Single
        Dim Iterations As Integer
        Dim MaxIterations As Integer
        Dim Ea As Single
        Dim DpHighBracket As Single
        Dim DpLowBracket As Single
        Dim SpeedHighBracket As Single
        Dim SpeedLowBracket As Single

        'SET CONSTANTS
        ConvergeTolerance = 0.00001!
        MaxIterations = 10000
        Pipe = JctObj(JctIndex).PipeIndex(1)
        PumpFlow = PipeObj(Pipe).OutputFlowPipe
        If SolverMode = 0 Then PumpFlow = PipeObj(Pipe).OutputFlowPipe

        With JctObj(JctIndex).JPump

            ' Controlling discharge- or suction-pressure pumps and the default case take the
            ' target from CompressorDP with its third argument False; flow-controlled pumps
            ' instead use the negated value from DP_FCV_or_PumpFlow.
            If .IsControlDischargePressurePump And .IsPumpControlling Then

                DpControl = CompressorDP(JctIndex, PumpFlow, False, -1, False, False, -1)

            ElseIf .IsControlSuctionPressurePump And .IsPumpControlling Then

                DpControl = CompressorDP(JctIndex, PumpFlow, False, -1, False, False, -1)

            ElseIf .IsControlFlowPump Then

                DpControl = -DP_FCV_or_PumpFlow(JctIndex, True)

            Else

                DpControl = CompressorDP(JctIndex, PumpFlow, False, -1, False, False, -1)

            End If

            'COMPUTE INITIAL DP ESTIMATE AT FULL SPEED
            DpCalc = CompressorDP(JctIndex, PumpFlow, True, -1, False, False, -1)
            ' A zero full-speed DP seeds speed 1 and a negative target seeds a near-zero speed;
            ' otherwise DP is taken to vary with the square of speed. Example: DpControl 25 and
            ' DpCalc 100 give sqrt(0.25) = 0.5 with no prior SpeedSolver, or 0.4 when SpeedSolver
            ' is 0.8.
            If DpCalc = 0 Then
                NextSpeed = 1
            ElseIf DpControl < 0 Then
                'PUMP NOT RUNNING
                NextSpeed = 0.00001
            ElseIf .SpeedSolver <= 0 Then
                NextSpeed = CSng(Math.Sqrt(Math.Abs(DpControl / DpCalc)))
            Else
                'GET FIRST SPEED BY SCALING THE CURRENT SOLVER SPEED
                NextSpeed = CSng(.SpeedSolver * Math.Sqrt(Math.Abs(DpControl / DpCalc)))
            End If
            PreviousDp = 0
            Iterations = 0
            Ea = 1
            SpeedHighBracket = 0
            SpeedLowBracket = 0
            DpHighBracket = CSng(1.1 * DPBracketEXE)
            DpLowBracket = CSng(1.1 * DPBracketEXE)
            'SET LOOP TO TEST CONVERGENCE
            While Not (Ea < ConvergeTolerance Or Iterations > MaxIterations)
                Iterations = Iterations + 1
                PreviousDp = DpCalc
                ' Each iteration evaluates DP at the trial speed, passed as the fourth argument,
                ' and keeps that trial as LastSpeed.
                DpCalc = CompressorDP(JctIndex, PumpFlow, True, NextSpeed, True, False, -1)
                LastSpeed = NextSpeed
                'IF WE HAVE A POINT ON EACH SIDE OF THE CONTROL DP, THEN INTERPOLATE
                If DpHighBracket > DPBracketEXE And DpLowBracket > DPBracketEXE Then
                    ' Once both brackets exist, the quadratic through the low bracket, the latest
                    ' trial and the high bracket gives the next speed. The trial then replaces the
                    ' bracket on its side only if it is tighter; otherwise the next speed is reset
                    ' to the midpoint of the two bracket speeds.
                    NextSpeed = CSng(Interpolate_Quadratic(DpControl, DpLowBracket, DpCalc, DpHighBracket, SpeedLowBracket, LastSpeed, SpeedHighBracket))
                    'REASSIGN ONE OF THE BRACKET VALUES
                    If DpCalc > DpControl And DpCalc < DpHighBracket Then
                        DpHighBracket = DpCalc
                        SpeedHighBracket = LastSpeed
                    ElseIf DpCalc < DpControl And DpCalc > DpLowBracket Then
                        DpLowBracket = DpCalc
                        SpeedLowBracket = LastSpeed
                    Else
                        'INTERPOLATED POINT NOT IN BRACKET
                        NextSpeed = (SpeedHighBracket + SpeedLowBracket) / 2
                    End If
                Else
                    'DON'T HAVE POINTS ON BOTH SIDES OF THE CONTROL DP YET
                    If DpCalc > 0 Then
                        ' Before bracketing, a positive DP moves speed halfway toward the
                        ' square-root estimate: speed 0.6 with DpControl 25 and DpCalc 36 gives
                        ' 0.6/2*(1+0.8333) = 0.55, the mean of 0.6 and 0.5. A zero or negative DP
                        ' raises speed by 5 percent.
                        NextSpeed = CSng(NextSpeed / 2 * (1 + Math.Sqrt(Math.Abs(DpControl / DpCalc))))
                    Else
                        NextSpeed = CSng(NextSpeed * 1.05)
                    End If
                    'BUILD BRACKETS
                    If DpCalc > DpControl And DpHighBracket < DPBracketEXE Then
                        DpHighBracket = DpCalc
                        SpeedHighBracket = LastSpeed
                    ElseIf DpCalc > DpControl And DpCalc < DpHighBracket Then
                        DpHighBracket = DpCalc
                        SpeedHighBracket = LastSpeed
                    ElseIf DpCalc < DpControl And DpCalc > DpLowBracket Then
                        DpLowBracket = DpCalc
                        SpeedLowBracket = LastSpeed
                    End If
                End If

                ' Ea is the relative change in speed, or the absolute change when the new speed is
                ' 0, avoiding a division by zero.
                If NextSpeed <> 0 Then
                    Ea = Math.Abs((NextSpeed - LastSpeed) / NextSpeed)
                Else
                    Ea = Math.Abs(NextSpeed - LastSpeed)
                End If
            End While
            ' Running out of iterations only writes a log entry; the last trial speed is still
            ' returned.
            If Iterations > MaxIterations Then WriteLog()
            CalcCtrlPumpSpeed = NextSpeed
        End With

    End Function
    ''' <summary>
    ''' Returns the junction index of the control valve with the largest EvalValue among valves that
    ''' are modeled on, report a state change with a positive temp value, and are not set to
    ''' AlwaysControl. Returns 0 when no valve qualifies.
    ''' </summary>
    Friend Function WeakestControlValve() As Integer

        Dim cvct As Integer
        Dim JctIndex As Integer
        Dim MinMaxEval As Single
        Dim EvalValue As Single
        Dim WeakestJct As Integer
        Dim temp As Integer
        Dim FailCause As CVFailedCause

        MinMaxEval = -1.0E+30
        WeakestJct = 0
        For cvct = 1 To ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE)
            JctIndex = JctControlValve(cvct).JctIndex
            ' temp is passed by reference, so it is reset before each call rather than carrying
            ' the previous valve's value.
            temp = 0
            If JctObj(JctIndex).ModelStatus = ModelStatusEnum.modelON Then
                With JctObj(JctIndex).JControlValve
                    If ControlValveStateChange(JctIndex, temp, FailCause, EvalValue) Then
                        If .AlwaysControl Then
                            'DON'T EVER ALLOW FAILURE
                        ElseIf temp > 0 Then
                            If EvalValue > MinMaxEval Then
                                MinMaxEval = EvalValue
                                WeakestJct = JctIndex
                            End If
                        End If
                    End If
                End With
            End If
        Next cvct
        WeakestControlValve = WeakestJct

    End Function

    ''' <summary>
    ''' Valves are visited by control-valve count through JctControlValve, and CurrentTime, -1 by
    ''' default, is passed unchanged to each one.
    ''' </summary>
    Friend Sub ReviewControlValveFailure(Optional ByRef CurrentTime As Single = -1)
        'CHECK THE CONDITION OF EACH CONTROL VALVE AND PLACE IT IN A FAILED CONDITION WHEN IT CAN NO LONGER CONTROL
        Dim Jct As Integer

        For Jct = 1 To ComponentData.NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE)
            JctControlValve(Jct).JControlValve.ReviewValveCondition(CurrentTime)
        Next Jct
    End Sub

    Friend Function ThreeWayValveCanPassPressure(ByRef Leg As Integer, ByRef OtherLeg As Integer, ByRef JctIndex As Integer) As Boolean

        ThreeWayValveCanPassPressure = False
    End Function

    ''' <summary>
    ''' Grows BatchErrorArray by one with ReDim Preserve, keeping earlier entries, and stores the
    ''' new string at the incremented count.
    ''' </summary>
    Friend Function AddStringToBatchErrorArray(NewErrorString As String) As String
        NumBatchErrorArray += 1
        ReDim Preserve BatchErrorArray(NumBatchErrorArray)
        BatchErrorArray(NumBatchErrorArray) = NewErrorString
    End Function

    ''' <summary>
    ''' Fills a localized template whose placeholders xxxx, yyyy and zzzz receive the junction type
    ''' text, the junction number and name, and the time; ShortMessage becomes part of the template
    ''' key itself. Besides returning the text, it records the event in MessageManager.
    ''' </summary>
    Friend Function BuildEventMessage(ByRef jct As Integer, ByRef CurrentTime As Single, ByRef ShortMessage As String) As String

        'COMBINE THE JCTTYPE AND JCTNUMBER ID STRING WITH THE EVENT STRING
        'FOR A COMPLETE MESSAGE

        Dim JctCommon As JunctionCommon
        Dim JctField As String
        Dim message As String

        JctCommon = JctObj(jct)

        JctField = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(JctCommon.JctType), "", "", "", "", "", "")

        message = LanguageObj.GetLangString(LangGroupEnum.langgroupEVENT_MESSAGES, "xxxx Junction yyyy " & ShortMessage & " at Time: zzzz seconds", JctField, JctCommon.NumberAndName(False, 1, True), ToSTR(CurrentTime), "", "", "")

        BuildEventMessage = message
        MessageManager.AddEvent(jct, CurrentTime, ShortMessage)
    End Function

    ''' <summary>
    ''' Checks that pipes and junctions named by junction events still exist and suit the event,
    ''' collecting one or two lines per problem into a single information form. Returns True when
    ''' nothing was found. Otherwise it shows the form, or in batch mode prints it to the batch log
    ''' and sets BatchFileError.
    ''' </summary>
    Friend Function CheckEventPipes() As Boolean

        Dim JctIndex As Integer
        Dim SecondMsg As String
        Dim FieldIndex As Integer
        Dim EventTooltip As String
        Dim TargetMsg As String
        Dim ExitFcn As Boolean
        Dim InfoForm As General_Info_Form

        CheckEventPipes = True
        InfoForm = New General_Info_Form
        ExitFcn = True

        For JctIndex = 1 To MaxJctIndex

            With JctObj(JctIndex)
                If .JctHasEvents Then
                    'CHECK PIPES TO INSURE THEY EXIST
                    If .AbsoluteTime >= 1 And .TransientSpecialCondition <= 0 Then
                        'FOR EACH OF THE 2 EVENTS, SEE IF THE REQUIRED PIPE EXISTS
                        For FieldIndex = 0 To 1
                            EventTooltip = ""
                            SecondMsg = ""
                            ' When AbsoluteTime is exactly 1 only the first event field is
                            ' checked; larger values check both fields.
                            If .AbsoluteTime = 1 And FieldIndex = 1 Then
                                Exit For
                            End If
                            ' EventParameterType decides what is checked: any negative type
                            ' against pipes, -2 also against a second pipe, any type of 1 or more
                            ' against junctions, and type 2 additionally needs a junction with
                            ' more than one pipe. A later check can overwrite the EventTooltip set
                            ' by an earlier one for the same field.
                            Select Case EventParameterType(.EventParameter(FieldIndex))
                                Case Is > -1
                                    'DO NOTHING
                                Case Else
                                    If PipeIndexFromTag(.EventFirstObject(FieldIndex)) = 0 Then
                                        If .AbsoluteTime = 1 Then
                                            EventTooltip = "The event"
                                        ElseIf FieldIndex = 0 Then
                                            EventTooltip = "The first event"
                                        Else
                                            EventTooltip = "The second event"
                                        End If
                                        EventTooltip = EventTooltip & " for Junction " & JctObj(JctIndex).NumberAndName(False, 1, False) & " is based on Pipe " & .EventFirstObject(FieldIndex)
                                        EventTooltip &= ", which does not exist."
                                    End If
                            End Select
                            'CHECK THE SECOND PIPE OF THE EVENT
                            Select Case EventParameterType(.EventParameter(FieldIndex))
                                Case -2
                                    If PipeIndexFromTag(.EventSecondObject(FieldIndex)) = 0 Then
                                        If .AbsoluteTime = 1 Then
                                            SecondMsg = "The event"
                                        ElseIf FieldIndex = 0 Then
                                            SecondMsg = "The first event"
                                        Else
                                            SecondMsg = "The second event"
                                        End If
                                        SecondMsg = SecondMsg & " for Junction " & JctObj(JctIndex).NumberAndName(False, 1, False) & " is based on Pipe " & .EventSecondObject(FieldIndex)
                                        SecondMsg &= ", which does not exist."
                                    End If
                            End Select
                            'CHECK JUNCTION BASED EVENTS
                            Select Case EventParameterType(.EventParameter(FieldIndex))
                                Case Is >= 1
                                    If JctIndexFromTag(.EventFirstObject(FieldIndex)) = 0 Then
                                        If .AbsoluteTime = 1 Then
                                            EventTooltip = "The event"
                                        ElseIf FieldIndex = 0 Then
                                            EventTooltip = "The first event"
                                        Else
                                            EventTooltip = "The second event"
                                        End If
                                        EventTooltip = EventTooltip & " for Junction " & JctObj(JctIndex).NumberAndName(False, 1, False) & " is based on Junction " & .EventFirstObject(FieldIndex)
                                        EventTooltip &= ", which does not exist."
                                    Else
                                        'THE JUNCTION EXISTS - CHECK THAT IT IS CONSISTENT WITH THE EVENT TYPE
                                        TargetMsg = CheckTargetedJunctionOfEvent(.EventParameter(FieldIndex), JctIndexFromTag(.EventFirstObject(FieldIndex)))
                                        If TargetMsg <> "" Then
                                            If .AbsoluteTime = 1 Then
                                                EventTooltip = "The event"
                                            ElseIf FieldIndex = 0 Then
                                                EventTooltip = "The first event"
                                            Else
                                                EventTooltip = "The second event"
                                            End If
                                            EventTooltip = EventTooltip & " for Junction " & JctObj(JctIndex).NumberAndName(False, 1, False) & " is based on Junction " & .EventFirstObject(FieldIndex) & "."
                                            SecondMsg = TargetMsg
                                        End If
                                    End If
                            End Select
                            'CHECK THAT A PRESSURE BASED EVENT IS NOT BASED ON A JUNCTION WITH ONLY ONE PIPE
                            Select Case EventParameterType(.EventParameter(FieldIndex))
                                Case 2
                                    If JctIndexFromTag(.EventFirstObject(FieldIndex)) > 0 Then

                                        With JctObj(.EventFirstObjectIndex(FieldIndex))
                                            If .NumberOfPipes = 1 Then
                                                EventTooltip = "Transient event at Junction " & JctObj(JctIndex).NumberAndName(False, 1, False) & " is not valid. Event uses differential pressure or head at Junction " & .NumberAndName(False, 1, False)
                                                EventTooltip = EventTooltip & ", but there is only one pipe at the junction."
                                            End If
                                        End With
                                    End If
                            End Select
                            ' The first problem sets the form title and header and flips ExitFcn
                            ' to False; a blank list line follows every entry that has a
                            ' SecondMsg, separating that pair from the next.
                            If Not String.IsNullOrEmpty(EventTooltip) Or Not String.IsNullOrEmpty(SecondMsg) Then
                                If ExitFcn = True Then
                                    ExitFcn = False
                                    InfoForm.Text = "Invalid Events"
                                    InfoForm.LBL_Header.Text = "The following events are based on pipes or junctions that no longer exist:"
                                End If
                                If Not String.IsNullOrEmpty(EventTooltip) Then
                                    InfoForm.LST_Info.RENVEVIAListAdd(EventTooltip)
                                End If
                                If Not String.IsNullOrEmpty(SecondMsg) Then
                                    InfoForm.LST_Info.RENVEVIAListAdd(SecondMsg)
                                End If
                                If Not String.IsNullOrEmpty(SecondMsg) Then
                                    InfoForm.LST_Info.RENVEVIAListAdd("")
                                End If
                            End If
                        Next FieldIndex
                    End If
                End If
            End With

        Next JctIndex
        CheckEventPipes = ExitFcn
        If ExitFcn = False Then
            If BatchMode = False Then
                InfoForm.ShowData(0, 0, True)
                InfoForm.ShowDialog()
            Else
                InfoForm.PrintFormToBatchLog(True)
                BatchFileError = True

            End If
        End If
        ' The form is created at the start and disposed here on every path, whether or not it was
        ' shown.
        InfoForm.Dispose()
    End Function

    ''' <summary>
    ''' Returns an empty string when the junction at JunctionIndex can serve the event, or a message
    ''' naming the junction by its Number. Junction differential events, multi-condition events and
    ''' any event kind not listed always return an empty string.
    ''' </summary>
    Public Function CheckTargetedJunctionOfEvent(ByVal LocalEvent As eventEnum, ByVal JunctionIndex As Integer) As String

        'CHECK IF THE TARGETED JUNCTION CAN BE USED FOR THE SELECTED EVENT. USE THE JUNCTION TAG NUMBER (NOT INDEX) IN THE ERROR MESSAGE

        With JctObj(JunctionIndex)
            Select Case LocalEvent
                Case eventEnum.eventPumpSpeed
                    If .JctType = JunctionTypeEnum.PUMP Then
                        Return ""
                    End If
                    Return "This event requires the targeted junction to be a Compressor."

                Case eventEnum.eventCheckValve
                    If .JctType = JunctionTypeEnum.CHECK_VALVE Then
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Check Valve."

                Case eventEnum.eventReliefValve
                    If .JctType = JunctionTypeEnum.RELIEF_VALVE Then
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Relief Valve."

                Case eventEnum.eventControlValve
                    If .JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Control Valve."

                ' Differential pressure, stagnation pressure, HGL and EGL events accept any
                ' junction type.
                Case eventEnum.eventJctDiffPress, eventEnum.eventJctDiffStagPress, eventEnum.eventJctDiffHGL, eventEnum.eventJctDiffEGL
                    'WORKS FOR ALL JUNCTIONS
                    Return ""

                Case eventEnum.eventSprayOutflow
                    If .JctType = JunctionTypeEnum.SPRAY Then
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Spray Discharge."

                Case eventEnum.eventReservoirGradeline, eventEnum.eventReservoirSurfacePressure, eventEnum.eventReservoirTemperature, eventEnum.eventReservoirGasMass
                    If .JctType = JunctionTypeEnum.TANK Then
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Reservoir."

                ' Liquid height and volume events need a reservoir whose TankType is not 0, in
                ' addition to being a tank.
                Case eventEnum.eventReservoirLiquidHeight
                    If .JctType = JunctionTypeEnum.TANK Then
                        'INFINITE RESERVOIRS DON'T PROVIDE LIQUID HEIGHT
                        If .JTank.TankType = 0 Then
                            Return "This event checks liquid height. However, Junction " & .Number & " is an Infinite Reservior, which does not provide liquid height."
                        End If
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Reservoir."

                Case eventEnum.eventReservoirLiquidVolume
                    If .JctType = JunctionTypeEnum.TANK Then
                        'INFINITE RESERVOIRS DON'T PROVIDE LIQUID VOLUME
                        If .JTank.TankType = 0 Then
                            Return "This event checks liquid volume. However, Junction " & .Number & " is an Infinite Reservior, which does not provide liquid volume."
                        End If
                        Return ""
                    End If
                    Return "This event requires Junction " & .Number & " to be a Reservoir."

                Case eventEnum.eventValvePercentOpen
                    Select Case .JctType
                        Case JunctionTypeEnum.VALVE
                            ' Percent-open events need a valve or control valve with at least one
                            ' percent-open data point.
                            If .JValve.OpenPctInfo.NumDataPoints = 0 Then
                                Return "This event checks valve percent open data. However, Junction " & .Number & " does not have percent open data."
                            End If
                            Return ""
                        Case JunctionTypeEnum.CONTROL_VALVE
                            If .JControlValve.OpenPctInfo.NumDataPoints = 0 Then
                                Return "This event checks valve percent open data. However, Junction " & .Number & " does not have percent open data."
                            End If
                            Return ""
                        Case Else
                            Return "This event requires Junction " & .Number & " to be a Valve or Control Valve."
                    End Select

                Case eventEnum.eventValveCv, eventEnum.eventValveKv
                    Select Case .JctType
                        Case JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.RELIEF_VALVE
                            Return ""
                    End Select
                    Return "This event requires Junction " & .Number & " to be a Valve, Control Valve, Check Valve, or Relief Valve."

                Case eventEnum.eventMultiCondition
                    Return ""

            End Select

        End With
        Return "" 'NO MSG TO RETURN
    End Function

    ''' <summary>
    ''' Returns True at the first junction with TransEventFlag of 0 or more and
    ''' TransientSpecialCondition of 0; False when no junction matches or MaxJctIndex is 0.
    ''' </summary>
    Friend Function CheckEventsExist() As Boolean

        CheckEventsExist = False
        For i As Integer = 1 To MaxJctIndex
            If JctObj(i).TransEventFlag >= 0 And JctObj(i).TransientSpecialCondition = 0 Then
                CheckEventsExist = True
                Exit For
            End If
        Next

    End Function
    ''' <summary>
    ''' Adds one message for each of the flow and energy balance options that is turned off, so a
    ''' single call can add both.
    ''' </summary>
    Friend Sub CheckDisabledBalance()
        If Not ComponentData.SolutionData.FlowBalance Then
            MessageManager.addMessage(MessageMgr.messageTypeEnum.FlowBalanceDisabled, New List(Of String), -1, False)
        End If

        If Not ComponentData.SolutionData.EnergyBalance Then
            MessageManager.addMessage(MessageMgr.messageTypeEnum.EnergyBalanceDisabled, New List(Of String), -1, False)
        End If
    End Sub


    ''' <summary>
    ''' Starts from True and only the branches below set False: relief valves of fail-closed or
    ''' fail-open type that are closed and not forced open, single-pipe spray junctions forced
    ''' closed, every dead end, and other types that are forced closed, perfectly transparent, or in
    ''' a closed state. Tees and scheduled relief valves always pass flow.
    ''' </summary>
    Friend Function CanFlowGoThroughJct(ByRef JctIndex As Integer) As Boolean

        Dim JctCommon As JunctionCommon

        If EXE_Mode Then On Error Resume Next
        CanFlowGoThroughJct = True

        JctCommon = JctObj(JctIndex)

        Select Case JctCommon.JctType
            Case JunctionTypeEnum.TEE_AND_WYE
                CanFlowGoThroughJct = True
            Case JunctionTypeEnum.RELIEF_VALVE
                Select Case JctCommon.JReliefValve.ValveType
                    Case CheckFailCondition.FailAtClosed, CheckFailCondition.FailAtOpen
                        If JctCommon.SpecialConditionSolver = SpecialConditionEnum.SPECIALCOND_OPEN Then
                            CanFlowGoThroughJct = True
                        Else
                            If JctCommon.GetJctState <> jctstatusEnum.jctstatusClosed Then
                                CanFlowGoThroughJct = True
                            Else
                                CanFlowGoThroughJct = False
                            End If
                        End If
                    Case CheckFailCondition.FailAtScheduled
                        CanFlowGoThroughJct = True
                End Select
            Case JunctionTypeEnum.SPRAY
                'ONE LEG OF THE SPRAY DISCHARGE MAY BE CONSIDERED CLOSED
                If JctCommon.NumberOfPipes = 1 Then
                    If JctCommon.SpecialConditionSolver = SpecialConditionEnum.SPECIALCOND_CLOSED Then
                        CanFlowGoThroughJct = False
                    End If
                Else
                    'TWO PIPES EXIST AT THE SPRAY DISCHARGE JUNCTION
                    CanFlowGoThroughJct = True
                End If
            Case JunctionTypeEnum.DEAD_END
                CanFlowGoThroughJct = False

            Case Else
                If JctCommon.SpecialConditionSolver = SpecialConditionEnum.SPECIALCOND_CLOSED Then
                    CanFlowGoThroughJct = False
                ElseIf JctCommon.ModelStatus = ModelStatusEnum.modelPerfectlyTransparent Then
                    CanFlowGoThroughJct = False
                Else
                    'CHECK JUNCTION STATE
                    If JctCommon.GetJctState = jctstatusEnum.jctstatusClosed Then
                        CanFlowGoThroughJct = False
                    End If
                End If
        End Select

    End Function

    Friend Function CalcNPSHA(ByRef JctIndex As Integer, Optional ByRef CalcTransient As Boolean = False) As Single

    End Function

    Friend Function CalcNPSHR(ByRef JctIndex As Integer, Optional ByVal UseThisSpeed As Single = -1.0#) As Single

    End Function

    ''' <summary>
    ''' CMin and CMax are outputs set from CSystem and CSecond; on a tie CSystem becomes CMax. CR =
    ''' CMin/CMax lies between 0 and 1 for positive capacity rates, and HexType selects the
    ''' effectiveness formula.
    ''' </summary>
    Friend Function CalcHexEffectiveness(ByRef HexType As Integer, ByRef NTU As Single, ByRef CSystem As Single, ByRef CSecond As Single, ByRef CMax As Single, ByRef CMin As Single) As Single

        Dim CR As Single
        If CSystem < CSecond Then
            CMin = CSystem
            CMax = CSecond
        Else
            CMin = CSecond
            CMax = CSystem
        End If
        'DEFAULT RETURN VALUE IS ZERO
        CR = CMin / CMax
        Select Case HexType
            Case 1 'PARALLEL FLOW
                ' Example: NTU 1 and CR 0.5 give (1-e^-1.5)/1.5 = 0.7769/1.5 = 0.518 for parallel
                ' flow.
                CalcHexEffectiveness = CSng((1 - Math.Exp(-NTU * (1 + CR))) / (1 + CR))
            Case 2 'COUNTER FLOW
                ' Same inputs in counter flow give (1-e^-0.5)/(1-0.5e^-0.5) = 0.3935/0.6967 =
                ' 0.565, higher than parallel flow.
                CalcHexEffectiveness = CSng((1 - Math.Exp(-NTU * (1 - CR))) / (1 - CR * Math.Exp(-NTU * (1 - CR))))
            Case 3 'CROSS FLOW, BOTH FLUIDS UNMIXED
                CalcHexEffectiveness = CSng(1 - Math.Exp(1 / CR * NTU ^ 0.22 * (Math.Exp(-CR * NTU ^ 0.78) - 1)))
            Case 4 'CROSS FLOW, SYSTEM FLUID UNMIXED
                ' Types 4 and 5 choose between two forms depending on whether the unmixed stream
                ' has the larger capacity rate.
                If CSystem = CMax Then
                    CalcHexEffectiveness = CSng(1 - Math.Exp(-1 / CR * (1 - Math.Exp(-CR * NTU))))
                Else
                    CalcHexEffectiveness = CSng(1 / CR * (1 - Math.Exp(-CR * (1 - Math.Exp(-NTU)))))
                End If


            Case 5
                'CROSS FLOW, SECOND FLUID UNMIXED
                If CSecond = CMax Then
                    CalcHexEffectiveness = CSng(1 - Math.Exp(-1 / CR * (1 - Math.Exp(-CR * NTU))))
                Else
                    CalcHexEffectiveness = CSng(1 / CR * (1 - Math.Exp(-CR * (1 - Math.Exp(-NTU)))))
                End If

            Case 6 'SHELL AND TUBE, ONE SHELL PASS
                Dim C2 As Single
                ' C2 = exp(-NTU*sqrt(1+CR^2)); with NTU 1 and CR 0.5, sqrt gives 1.118, C2 = 0.327
                ' and the result is 2/(1.5+1.118*1.972) = 0.540.
                C2 = CSng(Math.Exp(-NTU * (1 + CR ^ 2) ^ 0.5))
                CalcHexEffectiveness = CSng(2 / (1 + CR + (1 + CR ^ 2) ^ 0.5 * ((1 + C2) / (1 - C2))))


            Case 9
                'SHELL AND TUBE, TWO SHELL PASSES
                Dim C2 As Single
                C2 = CSng(Math.Exp(-NTU * (1 + CR ^ 2) ^ 0.5))
                Dim E2 As Single
                E2 = CSng(2 / (1 + CR + (1 + CR ^ 2) ^ 0.5 * ((1 + C2) / (1 - C2))))
                ' Two shell passes reuse the one-pass value E2: with E2 0.540 and CR 0.5,
                ' (0.73/0.46)^2 = 2.519, giving (2.519-1)/(2.519-0.5) = 0.752.
                CalcHexEffectiveness = CSng((((1 - E2 * CR) / (1 - E2)) ^ 2 - 1) / (((1 - E2 * CR) / (1 - E2)) ^ 2 - CR))

        End Select
    End Function

    Friend Sub CalcPumpTempRise(ByRef jct As Integer, mdot1 As Double, ByRef T1 As Double, ByRef T2 As Double, ByRef RunningSolver As Boolean)

    End Sub
    Friend Sub ChangeProperties()

    End Sub

    ''' <summary>
    ''' Example for 540 Deg R: tempF gives 80.33, tempC gives 540/1.8-273.15 = 26.85, tempK gives
    ''' 300. Any other TempType returns the Single default 0.
    ''' </summary>
    Friend Function GetPropTemp(Temperature As Single, TempType As Integer) As Single

        'RETURNS THE TEMPERATURE VALUE CONVERTED FROM DEG R TO THE CHEMPAK TEMP TYPE

        Select Case TempType
            Case ChempakTempUnits.tempR
                GetPropTemp = Temperature

            Case ChempakTempUnits.tempF
                GetPropTemp = Temperature - 459.67

            Case ChempakTempUnits.tempC
                GetPropTemp = (Temperature / 1.8 - 273.15)

            Case ChempakTempUnits.tempK
                GetPropTemp = (Temperature / 1.8)

        End Select


    End Function

    Friend Sub UpdateTankDensities(Optional ByRef JctIndex As Integer = 0, Optional ByVal IgnoreBalanceEnergy As Boolean = False)


    End Sub
    ''' <summary>
    ''' Returns True if any pump is a fixed-flow pump or is controlling; the loop keeps running
    ''' after a match, but the result never goes back to False.
    ''' </summary>
    Friend Function ControlledPumpsExist() As Boolean

        ControlledPumpsExist = False
        For i As Integer = 1 To ComponentData.NumberOfComponentTypes(JunctionTypeEnum.PUMP)
            With JctPump(i).JPump
                If .IsFixedFlowPump Then
                    ControlledPumpsExist = True
                ElseIf .IsPumpControlling Then
                    ControlledPumpsExist = True
                End If
            End With
        Next
    End Function
    Friend Function fBinghamPlastic(ByRef PipeIndex As Integer, ByRef mdot As Double) As Single

    End Function

    Friend Function fWilsonAddieClift(PipeIndex As Integer, mdot As Double) As Single

    End Function

    ''' <summary>
    ''' For projects using this fluid type, checks each pipe's inlet and outlet conditions against
    ''' the fluid property routine's valid range and adds one message for each pipe end that falls
    ''' outside it.
    ''' </summary>
    Friend Sub CheckChempakPropertyRange()

        Dim PipeIndex As Integer
        Dim ColumnIndex As Integer

        'GET PROPERTIES AT START OR END OF PIPE
        Dim PValue As Double
        Dim TValue As Double
        Dim ErrFlag As Integer
        Dim returnedValue As Double
        Dim PValueAtError As Double
        Dim TValueAtError As Double
        Dim MinNum As Double
        Dim MaxNum As Double
        Dim MinText As String
        Dim MaxText As String
        Dim LocalText As String
        If ComponentData.SystemData.ProjectFluid(1).FluidType <> FluidTypeEnum.FluidTypeChempak Then Exit Sub

        Dim messageParams As List(Of String)

        Dim PreferredUnit As String

        Dim CP_IsPressure As Boolean
        Dim PipeOK As Boolean
        Dim CP_Outlet As Boolean
        Dim CP_AtHighValue As Boolean
        'CHECK INLET AND OUTLET OF EACH PIPE
        For PipeItem As Integer = 1 To MaxPipeIndex

            PipeIndex = PipeIndexFromRow(PipeItem)
            ' Only pipes whose solver leg has a LegType below 8 are checked.
            If SolverLegObj(PipeObj(PipeIndex).PipeInWhichLeg).LegType < 8 Then

                For ColumnIndex = 1 To 2
                    With PipeObj(PipeIndex)
                        ' Static P and T at this pipe end come from the stored stagnation values,
                        ' Mach number, gamma and gas constant; the static temperature is used in
                        ' both analysis modes.
                        GetPandTStatic(PipeIndex, .OutputPressureStag(ColumnIndex), .OutputTemperatureStag(ColumnIndex), .OutputMachNumber(ColumnIndex), .OutputGamma(ColumnIndex), .OutputRg(ColumnIndex), PValue, TValue, -1)
                    End With
                    Select Case FORMMDI.AnalysisType
                        Case analysisTypeEnum.analysisTypeSteady

                            ' Steady runs test the end's stagnation pressure with that static
                            ' temperature; only ErrFlag from the property call decides whether a
                            ' message is raised.
                            PValue = PipeObj(PipeIndex).OutputPressureStag(ColumnIndex)
                            returnedValue = Chempak.AFTGetChempakPropertyPT(2, PValue, TValue, 0, ErrFlag, 0, True, 1)

                        Case analysisTypeEnum.analysisTypeTransientXTS
                            'CHECK THE MAXIMUM AND MINIMUM PRESSURES OVER THE TRANSIENT

                            Dim DataArray(,) As Double
                            ' Transient runs read the whole time history for this pipe end, inlet
                            ' with parameter 8 and outlet with 9, and test the maximum pressure
                            ' first. The minimum is tested only when the maximum raised no error,
                            ' and LocalText keeps the time text of the value tested last.
                            ReDim DataArray(PipeIndex, ComponentData.TransientControl.TotalTimeSteps)

                            'GET PIPE DATA
                            If ColumnIndex = 1 Then
                                GetPipeOutputVarsTimeRange(DataArray, 8, "", PipeIndex, False, True, -1, -1)
                            Else
                                GetPipeOutputVarsTimeRange(DataArray, 9, "", PipeIndex, True, False, -1, -1)
                            End If

                            GetMaxMin2D(DataArray, ComponentData.objtypesEnum.objtypePipe, PipeIndex, MinNum, MaxNum, MinText, MaxText, -1, -1)

                            PValue = MaxNum
                            ' Values at or below the special-flag threshold are not passed to the
                            ' property call.
                            If PValue > GetSpecialOutputFlags(0, True) Then
                                returnedValue = Chempak.AFTGetChempakPropertyPT(2, PValue, TValue, 0, ErrFlag, 0, True, 1)
                            End If
                            LocalText = MaxText
                            If ErrFlag = 0 Then
                                'TEST MIN VALUE IF THE MAX VALUE IS ERROR FREE
                                PValue = MinNum
                                If PValue > GetSpecialOutputFlags(0, True) Then
                                    returnedValue = Chempak.AFTGetChempakPropertyPT(2, PValue, TValue, 0, ErrFlag, 0, True, 1)
                                End If
                                LocalText = MinText
                            End If
                    End Select


                    If ErrFlag > 0 Then
                        'CHEMPAK ERROR OCCURRED
                        'COLUMN 1 = INLET AND COLUMN 2 = OUTLET
                        CP_Outlet = False
                        CP_IsPressure = False
                        CP_AtHighValue = False
                        PipeOK = False
                        messageParams = New List(Of String)
                        messageParams.Add(PipeObj(PipeIndex).NumberAndName(False, 1, True))

                        Select Case ColumnIndex
                            Case 1
                                CP_Outlet = False
                            Case 2
                                CP_Outlet = True
                        End Select

                        TValueAtError = TValue
                        PValueAtError = PValue
                        ' ErrFlag 1 and 2 are low and high temperature, 3 and 4 low and high
                        ' pressure; the message gets the pipe name, the offending value and the
                        ' range limit, in preferred unit 7 for temperature or 6 for pressure.
                        Select Case ErrFlag
                            Case 1

                                PreferredUnit = ComponentData.ParameterData.PreferredUnits(7)
                                CP_IsPressure = False
                                CP_AtHighValue = False
                                messageParams.Add(ToSTR(ConvertTemperature(CSng(TValueAtError), "", PreferredUnit)) & " " & PreferredUnit)
                                messageParams.Add(ToSTR(ConvertTemperature(CP_LowTemp, "", PreferredUnit)) & " " & PreferredUnit)
                            Case 2

                                PreferredUnit = ComponentData.ParameterData.PreferredUnits(7)
                                CP_IsPressure = False
                                CP_AtHighValue = True
                                messageParams.Add(ToSTR(ConvertTemperature(CSng(TValueAtError), "", PreferredUnit)) & " " & PreferredUnit)
                                messageParams.Add(ToSTR(ConvertTemperature(CP_HighTemp, "", PreferredUnit)) & " " & PreferredUnit)
                            Case 3

                                PreferredUnit = ComponentData.ParameterData.PreferredUnits(6)
                                CP_IsPressure = True
                                CP_AtHighValue = False

                                messageParams.Add(ToSTR(ConvertPressure(CSng(PValueAtError), "", PreferredUnit, -1)) & " " & PreferredUnit)
                                messageParams.Add(ToSTR(ConvertPressure(CP_LowPressure, "", PreferredUnit, -1)) & " " & PreferredUnit)

                            Case 4

                                PreferredUnit = ComponentData.ParameterData.PreferredUnits(6)
                                CP_IsPressure = True
                                CP_AtHighValue = True

                                messageParams.Add(ToSTR(ConvertPressure(CSng(PValueAtError), "", PreferredUnit, -1)) & " " & PreferredUnit)
                                messageParams.Add(ToSTR(ConvertPressure(CP_HighPressure, "", PreferredUnit, -1)) & " " & PreferredUnit)
                        End Select
                        ' In either transient mode the time text with its time unit is appended
                        ' and PipeOK is passed as True.
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                            PipeOK = True
                            messageParams.Add(AddParen(LocalText & " " & Units_Mod.GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat), False))
                        End If
                        ' Outlet or inlet, pressure or temperature, and high or low together
                        ' select one of eight message types.
                        If CP_Outlet Then
                            If CP_IsPressure Then
                                If CP_AtHighValue Then

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeOutletPressureHigh, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                Else

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeOutletPressureLow, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                End If
                            Else
                                If CP_AtHighValue Then

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeOutletTempHigh, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                Else

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeOutletTempLow, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                End If
                            End If
                        Else
                            If CP_IsPressure Then
                                If CP_AtHighValue Then

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeInletPressureHigh, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                Else

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeInletPressureLow, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                End If
                            Else
                                If CP_AtHighValue Then

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeInletTempHigh, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                Else

                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.CPPipeInletTempLow, messageParams, PipeObj(PipeIndex).Number, PipeOK)
                                End If
                            End If
                        End If

                    End If

                Next ColumnIndex
            End If
        Next PipeItem

    End Sub

    ''' <summary>
    ''' In batch mode this returns 0 without checking. Otherwise each pipe with a material is looked
    ''' up in the library, any misses are listed in a dialog sorted by pipe number, and the function
    ''' returns -35; it returns 0 when every material was found.
    ''' </summary>
    Friend Function CheckForUserPipeMaterials() As Integer

        If EXE_Mode Then On Error Resume Next
        Dim RoughCount As Integer
        Dim PipeIndex As Integer
        Dim Roughness As Integer
        Dim Thickness As Integer
        Dim MatlType As Integer

        Dim NotFoundCount As Integer
        Dim MatlNotFound() As Integer
        Dim PipeInfo() As Integer
        Dim i As Integer
        Dim SaveCursor As System.Windows.Forms.Cursor
        Dim LocalPipe As Pipe_Cls
        Dim ShowGlobalForm As Boolean = False
        Dim MsgText() As String
        Dim GenInfoForm As General_Info_Form
        If BatchMode Then
            CheckForUserPipeMaterials = 0
        Else
            NotFoundCount = 0

            RoughCount = MaxPipeIndex
            For PipeIndex = 1 To RoughCount
                With PipeObj(PipeIndex)
                    If EmptyString(.Material) = True Then
                        'MATERIAL NOT IDENTIFIED
                    Else
                        ' A pipe is listed when GetPipeMST returns 0 for roughness, thickness or
                        ' material type; pipes with an empty material are skipped.
                        GetPipeMST(.Material, .Size, .MaterialType, Roughness, Thickness, MatlType)
                        If Roughness = 0 Or Thickness = 0 Or MatlType = 0 Then
                            NotFoundCount = NotFoundCount + 1
                            ' Both arrays grow by one with ReDim Preserve, so entries are 1-based
                            ' and pipe number and index stay paired at the same position.
                            ReDim Preserve MatlNotFound(NotFoundCount)
                            ReDim Preserve PipeInfo(NotFoundCount)
                            MatlNotFound(NotFoundCount) = .Number
                            PipeInfo(NotFoundCount) = PipeIndex
                        End If
                    End If
                End With
            Next PipeIndex

            If NotFoundCount > 0 Then
                ' The global message form is hidden during the dialog and shown again afterward
                ' only if it was visible before.
                If FormGlobalMesssage.Visible Then
                    FormGlobalMesssage.Visible = False
                    ShowGlobalForm = True
                End If
                ' Sorts the pipe numbers and carries the matching pipe indexes along with them, so
                ' the message lines are built in pipe-number order.
                CommonSort.Sort_Integer_Array_With_IntegerData(MatlNotFound, PipeInfo, NotFoundCount, False)

                ReDim MsgText(NotFoundCount)
                For i = 1 To NotFoundCount
                    LocalPipe = PipeObj(PipeInfo(i))
                    MsgText(i) = LocalPipe.NumberAndName(True, 2, False) & " -- " & LocalPipe.Material & ", " & LocalPipe.Size & ", " & LocalPipe.MaterialType
                Next i
                ' The cursor is switched to the default arrow for the dialog and restored after it
                ' closes.
                SaveCursor = System.Windows.Forms.Cursor.Current
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                GenInfoForm = New General_Info_Form
                With GenInfoForm
                    .LBL_Header.Text = "The material was not found in the library for the following pipes."
                    .ShowDataWithArray(0, 0, MsgText, NotFoundCount, True, True)
                End With
                GenInfoForm.ShowDialog()
                GenInfoForm.Dispose()
                If ShowGlobalForm Then
                    FormGlobalMesssage.Visible = True
                    FormGlobalMesssage.Refresh()
                    ShowGlobalForm = False
                End If
                CheckForUserPipeMaterials = -35
                System.Windows.Forms.Cursor.Current = SaveCursor
            Else
                CheckForUserPipeMaterials = 0
            End If
        End If

    End Function

    Friend Function fPowerLaw(ByRef PipeIndex As Integer, ByRef mdot As Double) As Single

    End Function
    Friend Function fHerschelBulkley(ByRef PipeIndex As Integer, ByRef mdot As Double) As Single

    End Function

    ''' <summary>
    ''' Builds ErrorString for a property range error flag and shows it in a message box when
    ''' Display is True. Range limits are stored in Deg. R and psia and are converted to UserUnits
    ''' when given, otherwise to preferred unit 7 for temperature or 6 for pressure. A flag that
    ''' matches no case leaves ErrorString as passed in.
    ''' </summary>
    Friend Sub ChempakError(ByRef ErrorFlag As Integer, ByRef ErrorString As String, ByRef Display As Boolean, Optional ByVal UserUnits As String = "")

        'ERROR FLAG IS 1 OR 3 FOR LOW VALUES AND 2 OR 4 FOR HIGH VALUES
        Dim CurrentUnit As String
        Dim UnitsString As String
        Select Case ErrorFlag

            Case ChempakErrFlags.UserTempBelowRange
                If Not UserUnits = "" Then
                    CurrentUnit = UserUnits
                Else
                    CurrentUnit = ComponentData.ParameterData.PreferredUnits(7)
                End If

                UnitsString = "Deg. R"
                Dim CPLowValue As Single
                'SINCE CP RANGE IS IN DEG R, CONVERT RANGE TO PREFERRED UNIT
                CPLowValue = ConvertTemperature(CP_LowTemp, UnitsString, CurrentUnit)

                ErrorString = "Temperature is below lower range of " & ToSTR(CPLowValue) & " " & CurrentUnit
            Case ChempakErrFlags.UserTempAboveRange
                If Not UserUnits = "" Then
                    CurrentUnit = UserUnits
                Else
                    CurrentUnit = ComponentData.ParameterData.PreferredUnits(7)
                End If
                UnitsString = "Deg. R"
                Dim CPHighValue As Single
                'SINCE CP RANGE IS IN DEG R, CONVERT RANGE TO PREFERRED UNIT
                CPHighValue = ConvertTemperature(CP_HighTemp, UnitsString, CurrentUnit)
                ErrorString = "Temperature is above upper range of " & ToSTR(CPHighValue) & " " & CurrentUnit

            Case 3
                'PRESSURE TOO LOW
                If Not UserUnits = "" Then
                    CurrentUnit = UserUnits
                Else
                    CurrentUnit = ComponentData.ParameterData.PreferredUnits(6)
                End If

                UnitsString = "psia"
                Dim CPLowValue As Single
                'SINCE CP RANGE IS IN PSIA, CONVERT RANGE TO PREFERRED UNIT
                CPLowValue = ConvertPressure(CP_LowPressure, UnitsString, CurrentUnit, -1)
                ErrorString = "Pressure is below lower range of " & ToSTR(CPLowValue) & " " & CurrentUnit

            Case 4
                'PRESSURE TOO HIGH
                If Not UserUnits = "" Then
                    CurrentUnit = UserUnits
                Else
                    CurrentUnit = ComponentData.ParameterData.PreferredUnits(6)
                End If

                UnitsString = "psia"
                Dim CPHighValue As Single
                'SINCE CP RANGE IS IN PSIA, CONVERT RANGE TO PREFERRED UNIT
                CPHighValue = ConvertPressure(CP_HighPressure, UnitsString, CurrentUnit, -1)
                ErrorString = "Pressure is above upper range of " & ToSTR(CPHighValue) & " " & CurrentUnit
        End Select

        If Display Then ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

    End Sub

    ''' <summary>
    ''' The count and the three time-ordered lists are cleared together, so the count matches the
    ''' now-empty lists.
    ''' </summary>
    Friend Sub ClearTransientMessagesByTime()

        NumEventMessagesAllJcts = 0
        EventMessagesByTimeList.Clear()
        EventJctNumberByTimeList.Clear()
        EventMessagesActualTimeList.Clear()

    End Sub
    Friend Function CheckHeatTransferData() As Boolean

        Dim GenInfoForm As General_Info_Form
        Dim FoundCount As Integer

        GenInfoForm = New General_Info_Form
        CheckHeatTransferData = True

        FoundCount = 0
    End Function

    ''' <summary>
    ''' Joins the numbers of the junction's pipes with ", ", negating the number when the signed
    ''' index is negative; pipes 3 and 7 with 7 negative give "3, -7". LengthColumnText is raised to
    ''' the longest single entry, so across calls it tracks the widest value seen.
    ''' </summary>
    Friend Function ConnectPipeText(ByRef JctIndex As Integer, ByRef LengthColumnText As Integer) As String

        Dim i As Integer
        Dim Text As String
        Dim PipeIndex As String
        Dim JctCommon As JunctionCommon

        'GET CONNECTED PIPE NUMBERS FOR TEXT OUTPUT
        ConnectPipeText = ""
        Text = ""
        JctCommon = JctObj(JctIndex)
        With JctCommon

            For i = 1 To .NumberOfPipes
                If .PipeIndexSigned(i) > 0 Then
                    PipeIndex = ToSTR(PipeObj(.PipeIndex(i)).Number)
                ElseIf .PipeIndexSigned(i) < 0 Then
                    PipeIndex = ToSTR(-PipeObj(.PipeIndex(i)).Number)
                End If
                If PipeIndex.Length > LengthColumnText Then LengthColumnText = PipeIndex.Length
                'IF TEXT EXISTS IN LIST, THEN ADD COMMA AS DELIMITER
                If i > 1 Then Text = Text & ", "
                Text = Text & PipeIndex
            Next i
        End With


        ConnectPipeText = Text.Trim

    End Function

    Friend Function ChempakFluidIndex() As Integer

        Dim CPFluidIndex As Integer

        CPFluidIndex = 0

    End Function

    ''' <summary>
    ''' Adds the message to the progress list and scrolls so the newest line is visible; DoEvents
    ''' repaints the form, and any exception from the list or form is caught and discarded.
    ''' </summary>
    Friend Sub AddMessageToIterateForm(ByRef NewMessage As String)

        Dim ex As Exception

        Try
            With FORMSolutionProgress.LST_Message


                .Items.Add(NewMessage)
                .TopIndex = .Items.Count - 1
            End With
            System.Windows.Forms.Application.DoEvents()
        Catch ex
        End Try

    End Sub

    Friend Sub ChkPumpViscosityCorrections()

    End Sub

    ''' <summary>
    ''' Runs only when cost calculations are on. For XTS transients it compares the system life in
    ''' hours with the transient span, TotalTimeSteps times TimeStep in hours, and adds a message
    ''' when they differ beyond the 0.99999 closeness test; 1000 steps of 1 hour match a life of
    ''' 1000 hours.
    ''' </summary>
    Friend Sub CheckTimingParameters()
        If EXE_Mode Then On Error Resume Next

        If CostSettings.CostLevel = 0 Then Exit Sub

        If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            Dim LifeTime As Double
            LifeTime = CostSettings.SystemLife * Units_Mod.Convert_To_hrs(CostSettings.SystemLifeUnits)

            Dim LocalTime As Double
            LocalTime = ComponentData.TransientControl.TotalTimeSteps * ComponentData.TransientControl.TimeStep * Units_Mod.Convert_To_hrs(ComponentData.TransientControl.TimeStepUnits)
            If CommonNumbers.NearRealNumbers(LifeTime, LocalTime, 0.99999) = False Then
                MessageManager.addMessage(MessageMgr.messageTypeEnum.SysLifeXTSDiff, New List(Of String), -1, False)
            End If
        End If


    End Sub
    Friend Function ChkFluidSolids(Optional ByRef ShowFormIterateMessages As Boolean = False) As Boolean
        If EXE_Mode Then On Error Resume Next
        ChkFluidSolids = True

    End Function

    ''' <summary>
    ''' Empties the closed-by text on every pipe and on every junction except volume balance
    ''' junctions, whose text is left unchanged.
    ''' </summary>
    Friend Function ClearClosedByFlags()

        Dim JctIndex As Integer
        Dim PipeIndex As Integer

        For JctIndex = 1 To MaxJctIndex
            With JctObj(JctIndex)
                If .JctType <> JunctionTypeEnum.VOLUME_BALANCE Then .JctClosedBy = ""
            End With

        Next JctIndex
        For PipeIndex = 1 To MaxPipeIndex
            With PipeObj(PipeIndex)
                .PipeClosedBy = ""
            End With
        Next PipeIndex

    End Function

    ''' <summary>
    ''' With discrete or dependent design case optimization at OptimizeLevel 4 or higher, unlinked
    ''' pipes get the localized "Not Grouped" text and linked pipes their common size group name;
    ''' every other combination returns the N/A text.
    ''' </summary>
    Friend Function GetPipeLinkCSGText(ByRef LocalOptFlag As GlobalDeclarations.optlevelEnum, ByRef LocalLinkData As Integer, ByRef PipeIndex As Integer) As String

        If LocalOptFlag = optlevelEnum.optlevelDiscrete And OptimizationData.OptimizeLevel >= 4 Then
            Select Case LocalLinkData
                Case PipeLinkTypeEnum.PipeLinkTypeNoLink
                    GetPipeLinkCSGText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Not Grouped", "", "", "", "", "", "")
                Case Else
                    GetPipeLinkCSGText = GetPipeCommonSizeGroupName(PipeIndex)
            End Select
        ElseIf LocalOptFlag = optlevelEnum.optlevelDependentDesignCase And OptimizationData.OptimizeLevel >= 4 Then
            Select Case LocalLinkData
                Case PipeLinkTypeEnum.PipeLinkTypeNoLink
                    GetPipeLinkCSGText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Not Grouped", "", "", "", "", "", "")
                Case Else
                    GetPipeLinkCSGText = GetPipeCommonSizeGroupName(PipeIndex)
            End Select
        Else
            GetPipeLinkCSGText = Common_Mod.GetSpecialOutputTextNA
        End If

    End Function

    ''' <summary>
    ''' Runs only with variable properties. For each junction it compares the density and fluid name
    ''' of every open pipe with those of the first open pipe, and adds a message for each junction
    ''' with mismatched densities plus one summary message when any junction is flagged.
    ''' </summary>
    Friend Sub CheckVariableDensityUse()

        Dim JctIndex As Integer
        Dim ItemIndex As Integer
        Dim DataConsistent As Boolean
        Dim FirstPipeDensity As Single
        Dim FoundBadValues As Boolean
        Dim FoundFirstPipeDen As Boolean
        Dim FirstFluid As String
        Dim VaryingDensityFlag As Boolean

        If ComponentData.SystemData.VariableProperties <> VariableTypes.VarPropType Then Exit Sub

        VaryingDensityFlag = False
        For JctIndex = 1 To MaxJctIndex
            'COMPARE THE DENSITIES OF THE OPEN PIPES CONNECTED TO EACH JUNCTION
            FoundBadValues = False
            DataConsistent = True
            FoundFirstPipeDen = False

            With JctObj(JctIndex)

                For ItemIndex = 1 To .NumberOfPipes
                    ' Pipes with any closed-by text are left out, so closed pipes never count as a
                    ' mismatch.
                    If Not String.IsNullOrEmpty(PipeObj(.PipeIndex(ItemIndex)).PipeClosedBy) Then Continue For
                    If FoundFirstPipeDen = False Then
                        FirstPipeDensity = PipeObj(.PipeIndex(ItemIndex)).rho
                        FirstFluid = PipeObj(.PipeIndex(ItemIndex)).FluidName
                        FoundFirstPipeDen = True
                    ElseIf FoundFirstPipeDen = True Then
                        'COMPARE RHOS
                        If NearRealNumbers(FirstPipeDensity, PipeObj(.PipeIndex(ItemIndex)).rho, 0.99999) = False Then
                            FoundBadValues = True 'THE DENSITIES DON'T MATCH
                        End If

                        If FirstFluid <> PipeObj(.PipeIndex(ItemIndex)).FluidName Then
                            DataConsistent = False       'FLUIDS DON'T MATCH
                        End If
                    End If
                Next ItemIndex
                'CHECK IF INCONSISTENT DATA IS OK
                Select Case .JctType
                    ' Back pressure junctions are never flagged; tees are flagged only when the
                    ' fluid names differ as well as the densities.
                    Case ComponentData.objtypesEnum.objtypeBackPressure
                        'NO PROBLEM IF DENSITY CHANGES
                        FoundBadValues = False

                    Case JunctionTypeEnum.TEE_AND_WYE
                        If DataConsistent = True Then FoundBadValues = False
                End Select

                If FoundBadValues Then
                    Dim MessageParams As New List(Of String)
                    MessageParams.Add(.NumberAndName(False, 1, True))
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.JctDensityChange, MessageParams, .Number, False)
                    VaryingDensityFlag = True
                End If

            End With
        Next JctIndex
        If VaryingDensityFlag Then
            Dim MsgParams As New List(Of String)
            MsgParams.Add(AFTAppName)
            MessageManager.addMessage(MessageMgr.messageTypeEnum.AppPerformsMassBalance, MsgParams, -1, False)
        End If

    End Sub

    ''' <summary>
    ''' Returns a friction factor for a Bingham plastic from Reynolds number NRe and Hedstrom number
    ''' NHe. The laminar value is found by fixed-point iteration and scaled by 4, a turbulent value
    ''' is computed directly, and the two are blended with a Reynolds-dependent exponent.
    ''' </summary>
    Friend Function fBinghamPlasticCalc(NRe As Double, NHe As Double) As Single

        'ITERATE THE LAMINAR FRICTION FACTOR, COMPUTE THE TURBULENT FRICTION FACTOR,
        'THEN COMBINE THE TWO

        Dim FLi As Double
        Dim Ft As Double
        Dim FLi0 As Double
        Dim ErrItem As Single
        Dim MaxErrIndex As Long
        Dim ErrorTolerance As Single
        Dim ErrorIndex As Long
        Dim Dpi As Double
        Dim F As Double
        Dim FCombined As Double

        FLi0 = 0.0#

        ' The starting guess is the laminar equation without its fourth-power term; NRe 1000 and
        ' NHe 10000 give 16/1000*(1+10/6) = 0.0427.
        FLi = 16.0# / NRe * (1.0# + 1.0# / 6.0# * (NHe / NRe))
        ErrorTolerance = 0.000001
        ErrItem = 1.0
        MaxErrIndex = 10000
        ErrorIndex = 0


        While Not (ErrItem < ErrorTolerance Or ErrorIndex > MaxErrIndex)
            ErrorIndex = ErrorIndex + 1
            FLi0 = FLi
            ' Each pass substitutes the previous laminar value into the fourth-power term;
            ' iteration stops when the change is below 1E-6 or after 10000 passes.
            FLi = 16.0# / NRe * (1.0# + 1.0# / 6.0# * (NHe / NRe) - 1.0# / 3.0# * (NHe ^ 4.0# / (FLi0 ^ 3.0# * NRe ^ 7.0#)))

            ' The error is relative when the previous value exceeds 1 and absolute otherwise.
            If FLi0 > 1.0# Then ErrItem = CSng(Math.Abs((FLi - FLi0) / FLi0)) Else ErrItem = CSng(Math.Abs(FLi - FLi0))
        End While


        ' A convergence error is raised only when the iteration limit was hit and the last error
        ' is still more than ten times the tolerance.
        If ErrorIndex > MaxErrIndex Then If ErrItem > ErrorTolerance * 10 Then SolverError = SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
        ' Multiplying by 4 puts the laminar value on the same scale as the 4-times turbulent value
        ' below.
        FLi = 4.0# * FLi

        ' Dpi is -1.47*1.146 = -1.685 at NHe 0 and approaches -1.47 as NHe grows.
        Dpi = -1.47 * (1.0# + 0.146 * Math.Exp(-0.000029 * NHe))

        ' With NHe 0 and NRe 10000: 10^-1.685 = 0.0207, NRe^0.193 = 5.92, so Ft = 4*0.0207/5.92 =
        ' 0.0140.
        Ft = 4.0# * (10.0# ^ Dpi) / (NRe ^ (0.193))
        ' The blend exponent falls as NRe rises: 41.7 at NRe 1000 and 5.7 at NRe 10000.
        F = 1.7 + (40000.0# / NRe)

        ' When the turbulent share is under 0.1 percent the laminar value is used alone; otherwise
        ' the power blend is taken, falling back to the laminar value on an exception or an
        ' infinite result.
        If Ft / (FLi + Ft) < 0.001 Then
            FCombined = FLi
        Else
            Err.Clear()
            Try
                FCombined = (FLi ^ F + Ft ^ F) ^ (1.0# / F)
                If Double.IsInfinity(FCombined) Then FCombined = FLi
            Catch ex As Exception

                FCombined = FLi

            End Try

        End If
        fBinghamPlasticCalc = CSng(FCombined)
    End Function

    ''' <summary>
    ''' Returns a power-law fluid friction factor as a weighted mix of the laminar value 64/NRePL
    ''' and a turbulent value, with the weight switching around a transition Reynolds number that
    ''' depends on n.
    ''' </summary>
    Friend Function fPowerLawCalc(NRePL As Single, n As Single) As Single

        'COMBINE THE LAMINAR AND TURBULENT FRICTION FACTORS WITH A TRANSITION WEIGHTING

        Dim FLi As Single
        Dim Ft As Single
        Dim FT2 As Single
        Dim dNRe As Single
        Dim F2 As Single
        Dim Mn As Single

        FLi = 64 / NRePL
        ' The two turbulent terms are merged as (Ft^-8 + FT2^-8)^(-1/8), which lies below both and
        ' stays close to the smaller one.
        Ft = CSng(4 * (0.0682 * n ^ -0.5) / NRePL ^ (1 / (1.87 + 2.39 * n)))
        FT2 = CSng(0.000716 * Math.Exp(-5.24 * n) * NRePL ^ (0.414 + 0.757 * n))

        ' Transition centre: n = 1 gives 2100 and n = 0.6 gives 2100+875*0.4 = 2450.
        dNRe = 2100 + 875 * (1 - n)
        Mn = NRePL - dNRe
        ' More than 500 below the transition, the result is the laminar value alone.
        If Mn < -500 Then
            fPowerLawCalc = FLi
        Else
            ' Weight F2 = 1/(1+4^-Mn) is 0.5 at the transition and rises toward 1 above it; n = 1
            ' and NRePL 2100 give an even laminar and turbulent mix.
            F2 = CSng(1 / (1 + 4.0# ^ -Mn))
            fPowerLawCalc = CSng((1 - F2) * FLi + F2 / (Ft ^ -8 + FT2 ^ -8) ^ (1 / 8))
        End If
    End Function

    ''' <summary>
    ''' Returns a Herschel-Bulkley friction factor by solving for a root with
    ''' CommonRootFinders.NewtonBracketed, using the turbulent residual when NReHB exceeds NReHBCr
    ''' and the laminar residual otherwise. A failed solve is retried once over a lower range before
    ''' SolverError is set, and the converged value is multiplied by 4.
    ''' </summary>
    Friend Function fHerschelBulkleyCalc(NReHB As Double, n As Single, NHeHB As Double, NReHBCr As Double, Rho1 As Single, V As Single, Sy As Single) As Single

        'THE FRICTION FACTOR IS SOLVED ITERATIVELY WITH A BRACKETED NEWTON ROOT FINDER

        Dim FLO1 As Double
        Dim Ft As Double
        Dim FT2 As Double
        Dim GLO1 As Double
        Dim Mn As Double
        Dim MaxErrIndex As Integer
        Dim ConvergenceTolerance As Double
        Dim y As Double
        Dim YHB As Double
        Dim dl As Double
        Dim MidPointfD As Double
        Dim ErrorFlag As CommonRootFinders.RootFinderErrorEnum

        MaxErrIndex = 10000
        ConvergenceTolerance = 0.00001

        ' The search range is 12.8/NReHB to 1000 times that, with 160/NReHB as the third argument;
        ' NReHB 1000 gives 0.0128 to 12.8 and 0.16.
        FLO1 = 12.8 / NReHB
        GLO1 = 1000 * FLO1
        Mn = 160 / NReHB
        Dim RootFinder As New CommonRootFinders.NewtonBracketed(FLO1, GLO1, Mn, MaxErrIndex, ConvergenceTolerance)

        If NReHB > NReHBCr Then

            Do
                MidPointfD = RootFinder.GetNextEvaluation(False)
                Try

                    ' Each trial computes y from the trial value, then Ft and the derivative FT2;
                    ' the residual dl = Ft^-2 - trial is zero at the solution.
                    y = 16 * (2 * NHeHB) ^ (n / (2 - n)) * (n / (3 * n + 1)) ^ (2 * n / (2 - n)) / (MidPointfD * NReHB ^ (2 / (2 - n)))

                    Ft = 0.45 - 2.75 / n + 1.97 * Math.Log(1 - y) / n + 1.97 * Math.Log(NReHB * ((3 * n + 1) / (4 * n)) ^ n * MidPointfD ^ (1 - n / 2)) / n

                    FT2 = -2 * Ft ^ (-3) * (1.97 / n) * ((1 - y) ^ (-1) * (16 * (2 * NHeHB) ^ (n / (2 - n)) * (n / (3 * n + 1)) ^ (2 * n / (2 - n)) / NReHB ^ (2 / (2 - n))) / MidPointfD ^ 2 + (1 - n / 2 / MidPointfD)) - 1
                    dl = Ft ^ -2 - MidPointfD

                    ' The root finder receives each trial with its residual and derivative; a
                    ' trial that throws, such as a log of a non-positive number, is reported
                    ' through AddErroredEvaluation instead.
                    RootFinder.AddEvaluation(MidPointfD, dl, FT2)
                Catch ex As Exception

                    RootFinder.AddErroredEvaluation(MidPointfD)
                End Try
            Loop Until RootFinder.IterationComplete(ErrorFlag)

            If ErrorFlag <> CommonRootFinders.RootFinderErrorEnum.None Then
                'RETRY WITH A WIDER RANGE
                ErrorFlag = CommonRootFinders.RootFinderErrorEnum.None
                ' The retry range ends just below the old lower limit and reaches 1000 times
                ' lower; with NReHB 1000 it becomes 0.0000128 to 0.01216.
                GLO1 = 0.95 * FLO1
                FLO1 = FLO1 / 1000
                Dim SecondRootFinder As New CommonRootFinders.NewtonBracketed(FLO1, GLO1, Mn, MaxErrIndex, ConvergenceTolerance)
                Do
                    MidPointfD = SecondRootFinder.GetNextEvaluation(False)

                    Try

                        y = 16 * (2 * NHeHB) ^ (n / (2 - n)) * (n / (3 * n + 1)) ^ (2 * n / (2 - n)) / (MidPointfD * NReHB ^ (2 / (2 - n)))

                        Ft = 0.45 - 2.75 / n + 1.97 * Math.Log(1 - y) / n + 1.97 * Math.Log(NReHB * ((3 * n + 1) / (4 * n)) ^ n * MidPointfD ^ (1 - n / 2)) / n

                        FT2 = -2 * Ft ^ (-3) * (1.97 / n) * ((1 - y) ^ (-1) * (16 * (2 * NHeHB) ^ (n / (2 - n)) * (n / (3 * n + 1)) ^ (2 * n / (2 - n)) / NReHB ^ (2 / (2 - n))) / MidPointfD ^ 2 + (1 - n / 2 / MidPointfD)) - 1

                        dl = Ft ^ -2 - MidPointfD

                        SecondRootFinder.AddEvaluation(MidPointfD, dl, FT2)
                    Catch ex As Exception

                        SecondRootFinder.AddErroredEvaluation(MidPointfD)
                    End Try
                Loop Until SecondRootFinder.IterationComplete(ErrorFlag)
            End If


            ' SolverError is set only if the retry also fails; the last trial value is still
            ' returned.
            If ErrorFlag <> CommonRootFinders.RootFinderErrorEnum.None Then SolverError = SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
        Else

            Do
                MidPointfD = RootFinder.GetNextEvaluation(False)
                Try


                    ' In the laminar branch y is the yield stress divided by the wall stress
                    ' implied by the trial value, Sy/(f*Rho1*V^2/2).
                    y = Sy / (MidPointfD * Rho1 * V ^ 2 / 2)

                    YHB = (3 * n + 1) ^ n * (1 - y) ^ (1 + n) * ((1 - y) ^ 2 / (3 * n + 1) + 2 * y * (1 - y) / (2 * n + 1) + y ^ 2 / (1 + n)) ^ n

                    Ft = (1 - y) ^ 2 / (3 * n + 1) + 2 * y * (1 - y) / (2 * n + 1) + y ^ 2 / (1 + n)


                    FT2 = -16 / YHB ^ 2 / NReHB * (3 * n + 1) ^ n * (-Sy / (0.5 * MidPointfD ^ 2 * Rho1 * V ^ 2)) * (1 - y) ^ n * Ft ^ n * ((1 - y) * 2 * n * Ft ^ (-1) * (y - 1 / (3 * n + 1) + (-2 * y + 1 / (2 * n + 1)) + y / (1 + n)) - (1 + n)) - 1

                    ' The laminar residual compares the trial with 16/(YHB*NReHB).
                    dl = 16 / (YHB * NReHB) - MidPointfD

                    RootFinder.AddEvaluation(MidPointfD, dl, FT2)
                Catch ex As Exception

                    RootFinder.AddErroredEvaluation(MidPointfD)
                End Try
            Loop Until RootFinder.IterationComplete(ErrorFlag)

            If ErrorFlag <> CommonRootFinders.RootFinderErrorEnum.None Then
                'RETRY WITH A WIDER RANGE
                ErrorFlag = CommonRootFinders.RootFinderErrorEnum.None
                GLO1 = 0.95 * FLO1
                FLO1 = FLO1 / 1000
                Dim SecondRootFinder As New CommonRootFinders.NewtonBracketed(FLO1, GLO1, Mn, MaxErrIndex, ConvergenceTolerance)
                Do
                    MidPointfD = SecondRootFinder.GetNextEvaluation(False)
                    Try


                        y = Sy / (MidPointfD * Rho1 * V ^ 2 / 2)

                        YHB = (3 * n + 1) ^ n * (1 - y) ^ (1 + n) * ((1 - y) ^ 2 / (3 * n + 1) + 2 * y * (1 - y) / (2 * n + 1) + y ^ 2 / (1 + n)) ^ n

                        Ft = (1 - y) ^ 2 / (3 * n + 1) + 2 * y * (1 - y) / (2 * n + 1) + y ^ 2 / (1 + n)


                        FT2 = -16 / YHB ^ 2 / NReHB * (3 * n + 1) ^ n * (-Sy / (0.5 * MidPointfD ^ 2 * Rho1 * V ^ 2)) * (1 - y) ^ n * Ft ^ n * ((1 - y) * 2 * n * Ft ^ (-1) * (y - 1 / (3 * n + 1) + (-2 * y + 1 / (2 * n + 1)) + y / (1 + n)) - (1 + n)) - 1

                        dl = 16 / (YHB * NReHB) - MidPointfD


                        SecondRootFinder.AddEvaluation(MidPointfD, dl, FT2)
                    Catch ex As Exception

                        SecondRootFinder.AddErroredEvaluation(MidPointfD)
                    End Try
                Loop Until SecondRootFinder.IterationComplete(ErrorFlag)
            End If


            If ErrorFlag <> CommonRootFinders.RootFinderErrorEnum.None Then SolverError = SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
        End If
        ' Whatever the branch, the last trial value is multiplied by 4.
        fHerschelBulkleyCalc = CSng(MidPointfD * 4.0)
    End Function

    ''' <summary>
    ''' Density falls back to the system density converted to lbm/ft3 when the pipe's rho is not
    ''' positive. Sy and Rc come from the pipe for Bingham fluids or variable properties, and from
    ''' the system viscosity data for constant properties.
    ''' </summary>
    Friend Function HedstromNumber(ByVal PipeIndex As Integer) As Double

        'USED FOR BINGHAM PLASTIC FLUIDS

        Dim Density As Single
        Dim Sy As Single
        Dim Rc As Single

        With PipeObj(PipeIndex)
            If .rho > 0.0! Then Density = .rho Else Density = ComponentData.SystemData.Density * Units_Mod.Convert_To_lbm_ft3(ComponentData.SystemData.DensityUnits)

            Select Case ComponentData.SystemData.ProjectFluid(.FluidIndex).IndependentVariableType
                Case hydproperties.BinghamPlastic
                    Sy = .ViscosityData.SyBinghamSolver
                    Rc = .ViscosityData.RcBinghamSolver

                Case Else
                    Select Case ComponentData.SystemData.VariableProperties
                        Case VariableTypes.VarPropType
                            Sy = .ViscosityData.SyBinghamSolver
                            Rc = .ViscosityData.RcBinghamSolver

                        Case VariableTypes.ConstantPropType
                            With ComponentData.SystemData.ViscosityData

                                Sy = .SyBinghamSolver
                                Rc = .RcBinghamSolver
                            End With

                    End Select
            End Select

            'HEDSTROM NUMBER HE=D^2*RHO*SY/RC^2
            HedstromNumber = .IDFeet(diaChangeEnum.diaSolverReduced) ^ 2 * Density * Sy / Rc ^ 2

        End With

    End Function

    ''' <summary>
    ''' Uses the same density and data-source rules as HedstromNumber, reading the Herschel-Bulkley
    ''' yield stress, k and n.
    ''' </summary>
    Friend Function HedstromNumberHB(ByVal PipeIndex As Integer) As Double

        Dim Density As Single
        Dim Sy As Single
        Dim k As Single
        Dim n As Single

        With PipeObj(PipeIndex)
            If .rho > 0.0! Then Density = .rho Else Density = ComponentData.SystemData.Density * Units_Mod.Convert_To_lbm_ft3(ComponentData.SystemData.DensityUnits)

            Select Case ComponentData.SystemData.ProjectFluid(.FluidIndex).IndependentVariableType
                Case hydproperties.herschelbulkley
                    Sy = .ViscosityData.SyHerschelBulkleySolver
                    k = .ViscosityData.KHerschelBulkleySolver
                    n = .ViscosityData.nHerschelBulkleySolver

                Case Else
                    Select Case ComponentData.SystemData.VariableProperties
                        Case VariableTypes.VarPropType
                            Sy = .ViscosityData.SyHerschelBulkleySolver
                            k = .ViscosityData.KHerschelBulkleySolver
                            n = .ViscosityData.nHerschelBulkleySolver


                        Case VariableTypes.ConstantPropType
                            With ComponentData.SystemData.ViscosityData

                                Sy = .SyHerschelBulkleySolver
                                k = .KHerschelBulkleySolver
                                n = .nHerschelBulkleySolver

                            End With
                    End Select
            End Select

            ' He = D^2*rho*Sy^((2-n)/n)/k^(2/n); with n = 1 this reduces to D^2*rho*Sy/k^2, the
            ' same form as the Bingham number.
            HedstromNumberHB = .IDFeet(diaChangeEnum.diaSolverReduced) ^ 2 * Density * Sy ^ ((2 - n) / n) / k ^ (2 / n)

        End With
    End Function

    ''' <summary>
    ''' Runs only when a maximum initial cost is set and the objective is non-monetary. It converts
    ''' the original design cost from US dollars to the maximum cost units and, when it exceeds the
    ''' limit, adds a message with both values formatted alike.
    ''' </summary>
    Private Sub DispGenCostConstraintWarning(ByVal LocalList As System.Web.UI.WebControls.ListBox)

        Dim ActualInitialCost As Double
        Dim LocalUnitStyle As ComponentData.unitstyleEnum
        Dim NumDecimalFormat As String

        If CostSettings.MaxInitialCost >= 0 And OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatNonMonetary Then
            ActualInitialCost = OriginalDesignInitalCost * Units_Mod.Convert_From_USDollars(CostSettings.MaxInitialCostUnits)

            'CHECK TO SEE IF INITIAL COST IS CONSISTENT WITH MAX COST
            If ActualInitialCost > CostSettings.MaxInitialCost Then

                LocalUnitStyle = ComponentData.OutputData.UnitStyle
                NumDecimalFormat = BuildFormatString(ComponentData.OutputData.SubtotalNumDecimal)

                Dim MsgArray As New List(Of String)
                MsgArray.Add(FormatCostValue(CSng(ActualInitialCost), LocalUnitStyle, -1, NumDecimalFormat) & " " & CostSettings.MaxInitialCostUnits)
                MsgArray.Add(FormatCostValue(CostSettings.MaxInitialCost, LocalUnitStyle, -1, NumDecimalFormat) & " " & CostSettings.MaxInitialCostUnits)

                MessageManager.addMessage(MessageMgr.messageTypeEnum.InitialCostDesignReqViolated, MsgArray, -1, False)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the friction factor at mdot divided by the friction factor at a mass flow matching a
    ''' velocity of 1,000,000 in the pipe, so the result compares the actual friction with that at a
    ''' very high flow. A fixed fallback density is used when the pipe's rho is not positive.
    ''' </summary>
    Private Function EquivalentLengthMultiplier(ByVal ipipe As Integer, ByVal mdot As Double) As Single

        Dim LocalPipe As Pipe_Cls
        Dim Density As Single
        Dim v As Single
        Dim sigFT As Single

        LocalPipe = PipeObj(ipipe)
        If LocalPipe.rho > 0 Then Density = LocalPipe.rho Else Density = 62.375

        'FRICTION FACTOR AT A HIGH REFERENCE VELOCITY
        v = 1000000.0
        Dim sigud As Double = Density * LocalPipe.Area(diaChangeEnum.diaInputReduced) * v
        sigFT = f_factor(ipipe, sigud, -1, False, -1, False, -1)
        EquivalentLengthMultiplier = f_factor(ipipe, mdot, -1, False, -1, True, -1) / sigFT
    End Function

    ''' <summary>
    ''' Computes velocity from mdot, density and reduced area, reads a shear stress from the pipe's
    ''' resistance table at that velocity, divides it by 100, and turns it into a friction factor
    ''' with tau*2*32.17404*D/v^2.
    ''' </summary>
    Friend Function fNSLScaleUp(ByVal PipeIndex As Integer, ByVal mdot As Double) As Single

        If EXE_Mode Then On Error Resume Next


        Dim v As Single
        Dim Density As Single
        Dim ShearStress As Single
        Dim LocalPipe As Pipe_Cls

        LocalPipe = PipeObj(PipeIndex)
        If LocalPipe.rho > 0 Then Density = LocalPipe.rho Else Density = ComponentData.SystemData.Density * Units_Mod.Convert_To_lbm_ft3(ComponentData.SystemData.DensityUnits)

        v = Math.Abs(mdot) / (Density * LocalPipe.Area(diaChangeEnum.diaSolverReduced))


        'VELOCITY IS BOUNDED BELOW
        If v > 0 Then
            ' Positive velocities below 0.01 are raised to 0.01 before the lookup, so a velocity
            ' of 0.005 is looked up as 0.01; zero flow returns 1.
            If v < 0.01 Then v = 0.01
            ShearStress = LocalPipe.NSLResistanceData.GetInterpolatedValue(v, 1, True, False, 0) / 100
            fNSLScaleUp = CSng(ShearStress * 2 * 32.17404 * LocalPipe.IDFeet(diaChangeEnum.diaSolverReduced) / v ^ 2)
        Else
            fNSLScaleUp = 1.0!
        End If
        LocalPipe = Nothing
    End Function



    ''' <summary>
    ''' Returns True only for a pump junction with at least two configurations that has differing
    ''' impeller diameters, at least one configuration with a usable BEP, and at least one
    ''' configuration with a positive RPM.
    ''' </summary>
    Friend Function IsPumpOKForReliability(ByRef JctIndex As Integer) As Boolean

        Dim ImpellerDia As Single
        Dim TooManyImpellers As Boolean
        Dim BepOK As Boolean
        Dim SpeedOK As Boolean
        Dim ItemIndex As Integer
        Dim JctCommon As JunctionCommon

        IsPumpOKForReliability = False
        TooManyImpellers = False
        BepOK = False
        SpeedOK = False

        JctCommon = JctObj(JctIndex)

        With JctCommon
            If .JctType = JunctionTypeEnum.PUMP Then
                With .JPump
                    If .NumConfigs >= 2 Then    'ONLY CHECK IF THERE ARE AT LEAST 2 CONFIGURATIONS
                        For ItemIndex = 1 To .NumConfigs
                            If ItemIndex = 1 Then
                                ImpellerDia = .PumpConfig(ItemIndex).ImpellerDia
                            Else
                                If Not (ImpellerDia = .PumpConfig(ItemIndex).ImpellerDia) Then TooManyImpellers = True
                            End If
                            ' A BEP is accepted when a positive user value has existing units, or,
                            ' with fixed-efficiency power, when efficiency data exists for that
                            ' configuration.
                            If .PumpConfig(ItemIndex).BEPUser > 0 And UnitsExist(.PumpConfig(ItemIndex).BEPUserUnits) Then
                                BepOK = True
                            ElseIf .PowerType = PumpPowerType.typePumpPowerFixedEfficiency Then
                                If .EfficiencyDataExists(ItemIndex) Then BepOK = True
                            End If
                            If .PumpConfig(ItemIndex).RPM > 0 Then SpeedOK = True
                        Next ItemIndex
                    End If
                End With
                If TooManyImpellers And BepOK And SpeedOK Then IsPumpOKForReliability = True
            End If
        End With

    End Function

    ''' <summary>
    ''' Among pipes showing equivalent lengths with at least one type, counts those whose solver ID
    ''' is below 1 or above 12 inches; 0.5 ft (6 in) passes and 1.5 ft (18 in) is counted.
    ''' </summary>
    Friend Sub CheckEqLengthRange()

        Dim PipeIndex As Integer
        Dim BadIDCount As Integer
        Dim BadIDPipeIndex As Integer
        BadIDCount = 0
        BadIDPipeIndex = 0

        For PipeIndex = 1 To MaxPipeIndex
            If PipeObj(PipeIndex).ShowEquivalentLengths Then
                If PipeObj(PipeIndex).NumberOfEquivLengthTypes > 0 Then

                    If PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver) * 12.0# < 1.0# Or PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver) * 12.0# > 12.0# Then
                        BadIDCount += 1
                        If BadIDCount = 1 Then BadIDPipeIndex = PipeIndex
                    End If
                End If
            End If
        Next PipeIndex
        ' One message is added for all out-of-range pipes: it names the first pipe found and, when
        ' there are more, the count of the others, so 4 bad pipes give the first name and "3".
        If BadIDCount > 0 Then
            Dim MsgParams As New List(Of String)
            If BadIDCount = 1 Then
                MsgParams.Add(PipeObj(BadIDPipeIndex).NumberAndName(True, 1, False))
            Else
                MsgParams.Add(PipeObj(BadIDPipeIndex).NumberAndName(True, 1, False))
                MsgParams.Add(CStr(BadIDCount - 1))
            End If

            MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeOutNFPAEquivLenTableRange, MsgParams, -1, False)
        End If

    End Sub

End Module
