' Fills the pipe pages of the output form. The main grid gets one row per output pipe and one
' column per selected parameter, excluding IDs reserved for other tables; it is followed by the
' axial points grid and then, depending on analysis type and options, transient, heat transfer,
' sizing, design requirement, library source and composition tables. For each grid, tab-separated
' StringBuilder rows are built column by column from the pipe value getters and loaded into the
' grid. Headers, alignment, unit indexes and scenario row colors are applied afterwards.
' OutputData's display order decides which parameters appear and receives each parameter's grid
' column. With SetupOutput false, existing tab pages are refilled in place, with painting
' suspended during the fill.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text
Imports C1.Win.C1FlexGrid

Partial Module SolveMod

    ''' <summary>
    ''' Sections run in a fixed order: main grid, axial points, transient, heat transfer, sizing,
    ''' design requirements, limiting sizes, library sources, then composition. An empty output pipe
    ''' list ends the routine before the later sections. Having no usable pipe parameters skips only
    ''' the main and axial grids.
    ''' </summary>
    Private Sub DispPipeResults(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)

        'This Macro will display the results of the Calculation in the
        '   Pipe Results grid format

        'If TimeStep=0 Then this is an initialization TimeStep for Transients
        '   Otherwise actual TimeStep value OR if -1 then Steady Analysis
        '****NOTE ANY CHANGE IN OUTPUT SPEC VARIABLE ORDER MUST BE MIRRORED IN OUTPUTCHART MODULE

        Dim I, J, NumPipe, NumParamCols, L As Integer

        ' One tab-joined text line per grid row, where entry J holds pipe J, built one column at a
        ' time and prefixed with the pipe label just before loading into the grid. The list is
        ' cleared and rebuilt for the composition grid.
        Dim PrintRow As New List(Of StringBuilder)
        Dim PipeData() As String
        Dim PipeText() As String

        Dim ParamID() As Integer
        Dim PureFluidNumbers() As Integer
        Dim Number As String
        Dim RowArray() As Double
        Dim TempRowArray() As Double
        Dim GrossRowArray() As Double
        Dim Units() As String
        Dim CurrentParamID As Integer
        Dim Current_ParamUnits As String
        Dim NumRows As Integer
        ' In the composition section this is the fluid index of the column being built. 0 means
        ' the mixture total, 1 to NumberOfPureFluids means one pure fluid, and any higher value
        ' ends the loop for the current parameter.
        Dim NumQualOverridesUsed As Integer
        ' Max and Min are the largest and smallest absolute values of the current column, so
        ' FormattedNumber formats every cell of a column against the same range.
        Dim Max As Double
        Dim Min As Double
        Dim FactorFromSI As Single
        Dim ScenarioColor As Color
        ' RowData of the previous row while banding the rows; when the next row's value differs, a
        ' new group starts.
        Dim CurrentScenarioObjIndex As Integer

        'version 2.6 , we get data from output file.
        Dim DoGetOutputValues As Boolean
        ' True only when OutputData.MultiScenDisplay is nonzero; it turns on scenario row colors,
        ' group borders and a left-aligned, widened label column.
        Dim ShowScenarioColors As Boolean

        ' Integer unit index stored in each column's ColData, or -1 when the parameter has no unit
        ' type.
        Dim HPUnitIndex As Integer


        '********************************************************************

        If SetupOutput Then FORMOutput.ClearFormOutputCtrls(2)

        ' Multi-scenario display uses the output-value path (DoGetOutputValues) and colors rows by
        ' scenario. Single-scenario display uses neither, unless UseOutputFileOnly forces the
        ' output-value path just below; row colors stay off in that case.
        If OutputData.MultiScenDisplay = 0 Then
            DoGetOutputValues = False
            ShowScenarioColors = False
        Else
            DoGetOutputValues = True
            ShowScenarioColors = True
        End If

        If UseOutputFileOnly Then DoGetOutputValues = True

        '*****Initialize the array of Output Units for the Pipe Parameters*****
        '   NumPipeParamsUsed only includes Non Transient Point Independent parameters
        If OutputData.NumPipeParamsUsed = 0 Then GoTo SkipAxialPoints

        ' DoEvents lets the status text repaint before the grid work starts.
        FORMMDI.displayStatus("Preparing Output -- Pipe Results")
        Application.DoEvents()

        ' Both arrays are sized for every used parameter, but only the first L entries are filled,
        ' because some IDs get no column in this grid.
        ReDim ParamID(OutputData.NumPipeParamsUsed)
        ReDim Units(OutputData.NumPipeParamsUsed)
        With OutputData
            For I = 1 To .NumPipeParamsUsed
                CurrentParamID = .DisplayOrderPipe(I).ParamID

                ' IDs 56, 57, 116 to 120 and 122 get GridColumn 0 and no column here; every other
                ' ID takes the next column L. For example, display IDs 3, 56, 7, 120, 9 give
                ' GridColumn 1, 0, 2, 0, 3 and L = 3. IDs 56 and 57 can instead appear in the
                ' composition grid further down.
                Select Case CurrentParamID

                    Case 56, 57
                        .DisplayOrderPipe(I).GridColumn = 0

                    Case 116, 117, 118, 119, 120, 122
                        .DisplayOrderPipe(I).GridColumn = 0

                    Case Else
                        L = L + 1
                        ParamID(L) = .DisplayOrderPipe(I).ParamID
                        Units(L) = .DisplayOrderPipe(I).OutputDisplayUnits
                        'Set GridColumn# for each actual output column:
                        .DisplayOrderPipe(I).GridColumn = L
                End Select
            Next I
        End With

        'Count the # of Pipes in the Output Table(non-background)
        NumPipe = MSPipeOutput.NumItems
        ' With no pipes in the output list the whole routine ends here, so none of the later
        ' sections run.
        If NumPipe = 0 Then Exit Sub
        ' NumRows counts the header row plus one row per pipe.
        NumRows = NumPipe + 1

        '*****Fill in the Values into the Array for Each Pipe*****
        If L = 0 Then GoTo SkipAxialPoints

        'Set the Output Grid Properties

        With FORMOutput.GRD_PipeOutput
            ') Add values to outputGrid
            .Tag = FORMOutput.GridTagPipe
            .Dock = DockStyle.Fill

            ' Reinitializing resets the grid's settings, so the current font is saved first and
            ' put back afterwards.
            If TimeStep <= 0 Then 'this was some kind of initialization time
                Dim TmpFont As Font = .Font
                .InitRENVEVIAGrid(FORMOutput.Name, True)
                .Font = TmpFont
            End If

            ' During setup the grid paints directly. On a refresh, painting is suspended until
            ' this grid has been filled and is restored after the fill.
            If SetupOutput Then
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            Else
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
            End If

            ' Only the header row is kept; data rows are appended by AddItem further down, so row
            ' J ends up holding pipe J.
            .Rows = 1

            If NumRows = 1 Then
                .Height = 15
                .Enabled = False
                Exit Sub
            End If

            ' Entries 0 to NumPipe are created so that PrintRow(J) can be indexed directly by pipe
            ' number.
            For I = 0 To NumPipe
                PrintRow.Add(New StringBuilder())
            Next

            ' One label column plus L parameter columns.
            .Cols = L + 1
            .Enabled = True
        End With


        ' Tab pages are created only in setup mode; a refresh reuses the pages that already host
        ' these grids. Each page gets its own Tag value and takes its grid as a child control.
        If SetupOutput Then
            With FORMOutput.TAB_PipeOutput
                'hide the tab until the grid has been filled in properly
                .Visible = False

                Dim GridTab As New RENVEVIATabPage
                With GridTab
                    .Name = "Pipe_Output_Table"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipes", "", "", "", "", "", "")
                    .Tag = ToSTR(0)
                    .Controls.Add(FORMOutput.GRD_PipeOutput)
                    .BackColor = SystemColors.Control
                End With
                .TabPages.Add(GridTab)

                Dim GridTab2 As New RENVEVIATabPage
                With GridTab2
                    .Name = "Axial_Points_Table"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Axial Points", "", "", "", "", "", "")
                    .Tag = ToSTR(-1)
                    .Controls.Add(FORMOutput.GRD_PipeInternal)
                End With

                FORMOutput.GRD_PipeInternal.Dock = DockStyle.Fill

                .TabPages.Add(GridTab2)
            End With
        End If


        'if output header text should be displayed on 1 line
        For I = 1 To L
            ' Text-only parameters come from the input-variable getter as strings and are copied
            ' into the row as they are. Numeric parameters are fetched in the display unit and
            ' formatted.
            If ComponentData.PipeOutputParams(ParamID(I)).TextOnlyOutput Then
                ReDim PipeText(NumPipe)

                GetPipeInputVars(PipeText, ParamID(I), -1, 0, -1)
                For J = 1 To NumPipe
                    PrintRow(J).Append(PipeText(J)).Append(vbTab)
                Next

            Else
                ReDim RowArray(NumPipe)
                ' RowArray(1 to NumPipe) receives this parameter's values in unit Units(I) for the
                ' given TimeStep, with DoGetOutputValues passed through to the getter.
                GetPipeOutputVars(RowArray, ParamID(I), Units(I), -1, False, True, TimeStep, DoGetOutputValues)

                ' Max and Min are found once for the column, before any cell is formatted.
                Find_MaxMin_AbsoluteValues_In_Array(RowArray, NumPipe, Max, Min)
                For J = 1 To NumPipe

                    ' Parameter 89 is always shown in scientific notation with OutputData.Digits
                    ' significant digits; for example, Digits = 4 builds the pattern 0.000E+00.
                    If ParamID(I) = 89 Then
                        Number = "0." & New String("0"c, OutputData.Digits - 1) & "E+00" 'Retain 1 more digit
                        PrintRow(J).Append(Format(RowArray(J), Number)).Append(vbTab)
                    Else
                        ' Values above the GetSpecialOutputFlags(0, True) threshold are real
                        ' numbers and are formatted. Anything at or below it is a flag value and
                        ' is shown as the matching text from GetSpecialOutputText.
                        If RowArray(J) > GetSpecialOutputFlags(0, True) Then
                            PrintRow(J).Append(FormattedNumber(RowArray(J), Max, Min, OutputData.Digits)).Append(vbTab)
                        Else
                            PrintRow(J).Append(GetSpecialOutputText(RowArray(J))).Append(vbTab)
                        End If
                    End If
                Next J
            End If
        Next I

        Err.Clear()

        'Put the GridData into the Grid controls
        With FORMOutput.GRD_PipeOutput
            For J = 1 To NumPipe
                ' The label for pipe J, with any special-condition symbol, becomes the first cell.
                ' Inserting it at position 0 keeps the value columns that were already built
                ' behind it.
                PrintRow(J).Insert(0, GetRowTextWithSpclCondSymbol(objtypesEnum.objtypePipe, J, DoGetOutputValues, TimeStep) & vbTab)
                ' AddItem appends a row and splits the string at the tabs, so each value lands in
                ' its own column.
                .AddItem(PrintRow(J).ToString)
                .InitCellDataStructForRow(J)
                ' RowData holds the pipe's scenario object index, which the banding loop further
                ' down compares between neighboring rows.
                .RowData(J) = MSPipeOutput.CurrentScenarioObjIndex(J)
            Next

            .Row = 0 : .Col = 0
            ' A negative TimeStep means steady output, and the corner cell reads just Pipe.
            ' Otherwise the corner shows Time, the current time text and Pipe on three lines.
            If TimeStep < 0 Then
                .TextMatrix(0, 0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
            Else
                'Fill header cell with "Time:"
                Number = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ":"
                Number = Number & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
                Number = Number & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
                .TextMatrix(0, 0) = Number
            End If

            For J = 1 To L

                .Col = J : .Row = 0
                ' Headers are written only in setup mode; a refresh keeps the existing header
                ' text. WrapHeaders = 0 selects the single-line header, and any other value the
                ' three-line form.
                If SetupOutput And OutputData.WrapHeaders = 0 Then
                    .Text = PipeOutputParams(ParamID(J)).HeaderText(Units(J))
                ElseIf SetupOutput Then
                    .Text = PipeOutputParams(ParamID(J)).HeaderText3Lines(Units(J))
                End If

                .AutoSizeCol(J)
            Next

            .Row = 0 : .Col = 0

            ' In multi-scenario mode the label column is left-aligned and, after autosizing,
            ' widened by AutoDetectCount. Otherwise it is centered.
            If ShowScenarioColors Then
                SetGridColAlignment(FORMOutput.GRD_PipeOutput, TextAlignEnum.LeftBottom, 0, 1, TextAlignEnum.CenterCenter)
                .AutoSizeCol(0)

                'Change the width of the ID Column
                .ColWidth(0) = .ColWidth(0) + AutoDetectCount
            Else
                SetGridColAlignment(FORMOutput.GRD_PipeOutput, TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterCenter)
                .AutoSizeCol(0)
            End If

            ' NOTE : This replaces the need for DispPipeTextOnlyOutputResults
            For I = 1 To L
                ' Numeric columns are right-aligned and text-only columns left-aligned; headers
                ' are centered at the top in both cases.
                If Not ComponentData.PipeOutputParams(ParamID(I)).TextOnlyOutput Then
                    SetGridColAlignment(FORMOutput.GRD_PipeOutput, TextAlignEnum.RightBottom, I, 1, TextAlignEnum.CenterTop)
                Else
                    SetGridColAlignment(FORMOutput.GRD_PipeOutput, TextAlignEnum.LeftBottom, I, 1, TextAlignEnum.CenterTop)
                End If
                'Set the data object array so it contains integer unit index
                With ComponentData.PipeOutputParams(ParamID(I))
                    ' ColData(I) holds the unit index derived from the parameter's unit type and
                    ' the display unit string. Parameters with a negative unit type get -1.
                    If .UnitType >= 0 Then
                        HPUnitIndex = GetUnitIndex(.UnitType, Units(I))
                    Else
                        HPUnitIndex = -1
                    End If
                End With


                .ColData(I) = HPUnitIndex

            Next

            ' Rows are banded by scenario object. When RowData changes from the previous row, that
            ' row becomes a subtotal row in the outline bar and gets a top border across all
            ' columns. For example, RowData 2, 2, 5 marks rows 1 and 3, because the comparison
            ' starts from 0.
            CurrentScenarioObjIndex = 0
            For J = 1 To NumPipe 'sets row color to scenario color
                If ShowScenarioColors Then
                    ScenarioColor = MSOutputScenarioColor(MSPipeOutput.MSOutScenIndex(J))
                    ' Only data cells 1 to L of row J are colored; the label column keeps its own
                    ' style.
                    SetGridCellColor(FORMOutput.GRD_PipeOutput, ScenarioColor, J, 1, J, L)
                Else
                    SetGridCellColor(FORMOutput.GRD_PipeOutput, Color.White, J, 1, J, L)
                End If
                If ShowScenarioColors Then
                    If CurrentScenarioObjIndex <> .RowData(J) Then
                        .OutlineCol = 0
                        .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                        .IsSubtotal(J) = True
                        .DrawTopBorder(J, 0, J, L, 1)
                    Else
                        .IsSubtotal(J) = False
                    End If

                    CurrentScenarioObjIndex = .RowData(J)
                End If
            Next J

            ' Clears the selection and scrolls back to the first data row and column.
            .Row = -1 : .Col = -1
            .TopRow = 1 : .LeftCol = 1

        End With 'GRD_PipeOutput In Output Form

        ' Restores direct painting after a refresh, undoing the flexRDNone set before the fill.
        If Not SetupOutput Then FORMOutput.GRD_PipeOutput.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect

        '*****Value Added for New Tab Axial Points*****

        '*** Display Pipe Axial Point Results for each scenario
        FORMMDI.displayStatus("Preparing Output -- Pipe Axial Points")
        Application.DoEvents()
        ' The axial point grid is filled with the same TimeStep and value path as the main grid.
        FillPipeAxialPointGrid(True, TimeStep, DoGetOutputValues)

' Reached directly when no pipe parameters are used or none remain after the exclusions, so the
' sections below still run without the main and axial grids.
SkipAxialPoints:

        'Display the Transient Results (NOTE DispXfrcPipeTransientResults is called in ArgTransientSolver(which should be called from ContinueTransient)
        '   This is to allow the user to keep the current results available to switch to a different time in the transient.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And TransientSolverError = SolveMod.SolverErrorEnum.NO_ERRORS Then
            If SetupOutput Then DispPipeTransientResults()
        Else
            With FORMOutput
                RemoveTabFromTabStrip(.TAB_PipeOutput, "Pipe_Transient_Results")
            End With
            FORMOutput.GRD_TransientPipeOutput.Visible = False
        End If

        '*** Display the Heat Transfer Results
        If (IsHeatTransferModeled() And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady) OrElse GetAppNumber("") = AutoDetectCount Then
            Call DispPipeHTOutput(SetupOutput)
        End If

        '*** Display Automatic Sizing Results
        If IsAutomatedSizingUsedAny() Then Call DispPipeOptOutput()

        '***** Display pipe design constraints
        If IsAutomatedSizingUsedAny() Then
            ' The Pipe Design Requirements tab is added first and filled afterwards. If the filled
            ' grid has fewer than two rows or two columns, the tab is removed again and the grid
            ' hidden.
            If PipeConstraints.NumConstraintSets > 0 Then

                'Add a tab to the TAB_PipeOutput controlbar
                With FORMOutput.TAB_PipeOutput

                    Dim PipeConstraintTab As New RENVEVIATabPage
                    With PipeConstraintTab
                        .Name = "Pipe_Constraints"
                        .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupOPTIMIZATION, "Pipe Design Requirements", "", "", "", "", "", "")
                        .Tag = ToSTR(-3)
                        .BackColor = SystemColors.Control
                        .Controls.Add(FORMOutput.GRD_PipeConstraints)
                    End With

                    FORMOutput.GRD_PipeConstraints.Dock = DockStyle.Fill

                    .TabPages.Add(PipeConstraintTab)

                End With

                DispPipeConstraintOutput(PipeIndexFromRow)
                With FORMOutput.GRD_PipeConstraints
                    If .Rows < 2 Or .Cols < 2 Then
                        'Delete the tab from the tabstrip
                        RemoveTabFromTabStrip(FORMOutput.TAB_PipeOutput, "Pipe_Constraints")
                        .Visible = False

                    End If
                End With
            Else
                FORMOutput.GRD_PipeConstraints.Visible = False

            End If
        End If
        '***** Display the guys who are limiting the optimization
        '***** at a diameter value which is not the largest diameter or smallest diameter
        If IsAutomatedSizingUsedAny() Then CheckLimitingPipeSizes(PipeIndexFromRow)
        '***** Display returned list of pipe pipes from Pipe Library Examiner

        'Add a tab to the TAB_PipeOutput controlbar
        With FORMOutput.TAB_PipeOutput

            ' The Library Sources tab is added on every call, after any sizing tabs. It is removed
            ' once filled if its grid has fewer than two rows or two columns.
            Dim PipeDBSourceTab As New RENVEVIATabPage
            With PipeDBSourceTab

                .Name = "Pipe_Library_Sources"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Library Sources", "", "", "", "", "", "")
                .Tag = ToSTR(-5)
                .Controls.Add(FORMOutput.GRD_PipeDBSource)
                .BackColor = SystemColors.Control
            End With
            FORMOutput.GRD_PipeDBSource.Dock = DockStyle.Fill
            .TabPages.Add(PipeDBSourceTab)
        End With

        DisplayPipeDBSources(PipeIndexFromRow)
        With FORMOutput.GRD_PipeDBSource
            If .Rows < 2 Or .Cols < 2 Then
                'Delete the tab from the tabstrip
                RemoveTabFromTabStrip(FORMOutput.TAB_PipeOutput, "Pipe_Library_Sources")
                .Visible = False
            End If
        End With
        '*****COMPOSITION

        NumParamCols = 0
        ' L is reset because it now counts composition grid columns. NumParamCols counts the
        ' passes that produced a numeric composition column and decides at the end whether the
        ' Composition tab is kept.
        L = 0
        'Set hide composition Grid
        FORMOutput.GRD_PipeComposition.Visible = False
        ' Composition output is built only for mixtures of more than one pure fluid; otherwise the
        ' composition grid stays hidden.
        If NumberOfPureFluids > 1 Then

            'Fill the Composition Grid With Values
            FORMMDI.displayStatus("Preparing Output -- Pipe Composition Results")
            Application.DoEvents()

            'Count the # of Pipes in the Output Table(non-background)
            NumPipe = MSPipeOutput.NumItems
            ' A second empty-list check: with no pipes the routine ends here.
            If NumPipe = 0 Then Exit Sub
            NumRows = NumPipe + 1

            ' PrintRow is cleared and recreated so that every composition row starts empty, which
            ' the separator logic below relies on.
            PrintRow.Clear()
            For I = 0 To NumPipe
                PrintRow.Add(New StringBuilder())
            Next

            'Dynamically dimension an array to put the common language and units
            ' in as column headers.  Pipes are the first column of the headers
            ReDim PipeData(7 * NumberOfPureFluids + 2)
            ' PipeData holds the composition header text, with PipeData(0) for the label column.
            ' Like ParamID, PureFluidNumbers and Units, it is indexed by composition column L.
            ReDim ParamID(7 * NumberOfPureFluids + 2)
            ReDim PureFluidNumbers(7 * NumberOfPureFluids + 2)
            ReDim Units(7 * NumberOfPureFluids + 2)

            'Store the headers for the Pipes and Pipe Compositions in a string
            'arrays for filling the grid
            PipeData(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")

            'Add the composition columns to the composition grid
            For I = 1 To OutputData.NumPipeParamsUsed
                ' Parameter 114 is text and takes one column; every other parameter goes through
                ' the per-fluid loop. A row that is still empty gets no leading tab. An empty text
                ' becomes a single space, so the row is no longer empty and later columns add
                ' their separator.
                If OutputData.DisplayOrderPipe(I).ParamID = 114 Then

                    'Common data for pipe results grid
                    L = L + 1

                    PipeData(L) = PipeOutputParams(OutputData.DisplayOrderPipe(I).ParamID).HeaderNoUnits
                    ParamID(L) = OutputData.DisplayOrderPipe(I).ParamID
                    PureFluidNumbers(L) = 0
                    Units(L) = -1
                    ReDim PipeText(NumPipe)

                    GetPipeInputVars(PipeText, ParamID(L), -1, 0, -1)
                    For J = 1 To NumPipe
                        If PrintRow(J).ToString <> "" Then
                            PrintRow(J).Append(vbTab).Append(PipeText(J))
                        ElseIf PipeText(J) <> "" Then
                            PrintRow(J).Append(PipeText(J))
                        Else
                            PrintRow(J).Append(" ")
                        End If
                    Next J
                Else
                    ' Each non-text parameter starts at fluid index 0.
                    NumQualOverridesUsed = 0
                    CurrentParamID = OutputData.DisplayOrderPipe(I).ParamID
                    Current_ParamUnits = OutputData.DisplayOrderPipe(I).OutputDisplayUnits

                    ' For multi-scenario display with a standard-flow unit, parameter 195 is
                    ' fetched once, in unit None, as the divisor for the fluid ratios in case 4.
                    If OutputData.MultiScenDisplay = 1 AndAlso IsStdNormFlow(Current_ParamUnits) Then
                        ReDim GrossRowArray(NumPipe)
                        GetPipeOutputVars(GrossRowArray, 195, "None", -1, False, False, TimeStep, DoGetOutputValues)
                    End If

                    ' Case 4 starts at index 0 and yields a Total column plus one column per
                    ' fluid. The composition IDs jump to 1 and yield one column per fluid. Any
                    ' other ID ends the loop without a column. For example, with three pure
                    ' fluids, ID 4 adds four columns and ID 56 adds three.
                    Do Until NumQualOverridesUsed > NumberOfPureFluids

                        Select Case CurrentParamID

                            Case 4

                                NumParamCols = NumParamCols + 1
                                'Common data for pipe results grid
                                ReDim RowArray(NumPipe)

                                ' RowArray first receives the mixture total for each pipe; for a
                                ' fluid index above 0 it is then scaled by that fluid's parameter
                                ' 56 value.
                                GetPipeOutputVars(RowArray, CurrentParamID, Current_ParamUnits, -1, False, True, TimeStep, DoGetOutputValues)

                                If NumQualOverridesUsed > 0 Then
                                    ReDim TempRowArray(NumPipe)

                                    'Multiply by the value of the non-input composition
                                    GetFluidPipeJctOutputValues(TempRowArray, TransObjTypeEnum.TransObjTypeFluidPipeInfo, 56, NumQualOverridesUsed, -1, TimeStep, DoGetOutputValues)

                                    'Get the pipe results output values
                                    'multiply each composition value by total mass
                                    For J = 1 To NumPipe
                                        ' Scaling needs both the total and the fluid value to be
                                        ' real numbers; for example, a total of 10 and a fluid
                                        ' value of 0.25 give 2.5. A flagged fluid value replaces
                                        ' the cell, while a flagged total is left as it is.
                                        If RowArray(J) > GetSpecialOutputFlags(0, True) And TempRowArray(J) > GetSpecialOutputFlags(0, True) Then
                                            'Separate out into compositions
                                            RowArray(J) = RowArray(J) * TempRowArray(J)

                                            'Multiply by the ratio of each component in a mixture(see calc spreadsheet for density)
                                            'Also multiply by density ratio if standard flow was requested
                                            If IsStdNormFlow(Current_ParamUnits) Then
                                                ' For standard-flow units the share is also
                                                ' multiplied by the fluid's Rg_Prop and divided by a
                                                ' reference value: parameter 195 in multi-scenario
                                                ' display, otherwise the pipe's OutputRg(1). For
                                                ' example, 2.5 with Rg_Prop 0.5 and a divisor of 0.4
                                                ' becomes 3.125.
                                                If OutputData.MultiScenDisplay = 1 Then
                                                    If GrossRowArray(J) > 0 Then
                                                        RowArray(J) = RowArray(J) * Rg_Prop(NumQualOverridesUsed) / GrossRowArray(J)

                                                    Else
                                                        ' When parameter 195 is not positive, the divisor is
                                                        ' read from this pipe's archive line in its own
                                                        ' scenario instead.
                                                        Dim ScenarioIndex As Integer = MSOutputScenarioIndex(MSPipeOutput.MSOutScenIndex(J))
                                                        Dim thisScenario As Scenario
                                                        thisScenario = ScenarioMgr.Scenario(ScenarioIndex)
                                                        Dim gasConstantArchiveLine As String
                                                        Dim ArchiveError As Integer
                                                        Dim gasConstantText As String
                                                        thisScenario.GetArchiveLineForTag(objtypesEnum.objtypePipe, 1, MSPipeOutput.ObjTag(J), gasConstantArchiveLine, ArchiveError)
                                                        If ArchiveError = 0 Then 'got it
                                                            PipeObj(1).GetArchiveOutputValue(gasConstantArchiveLine, -1, gasConstantText, ArchiveError)

                                                            If ArchiveError = 0 Then 'got it
                                                                Dim gasConstantSingle As Single
                                                                ' The archive text is parsed to Single and used only
                                                                ' when positive. A non-positive result, or a failed
                                                                ' value read, sets the cell to flag value
                                                                ' GetSpecialOutputFlags(3, False).
                                                                gasConstantSingle = CSingle(gasConstantText, False, False)
                                                                If gasConstantSingle > 0 Then
                                                                    'gas constant is always dimension less if gross flow dimensionless
                                                                    RowArray(J) = RowArray(J) * Rg_Prop(NumQualOverridesUsed) / gasConstantSingle

                                                                Else
                                                                    RowArray(J) = GetSpecialOutputFlags(3, False)
                                                                End If
                                                            Else 'all we can assume is dimensionless
                                                                RowArray(J) = GetSpecialOutputFlags(3, False)
                                                            End If

                                                        End If
                                                    End If
                                                Else
                                                    ' Outside multi-scenario display the divisor comes
                                                    ' from the pipe object that PipeIndexFromRow maps
                                                    ' row J to.
                                                    RowArray(J) = RowArray(J) * Rg_Prop(NumQualOverridesUsed) / PipeObj(PipeIndexFromRow(J)).OutputRg(1)
                                                End If
                                            End If

                                        ElseIf TempRowArray(J) <= GetSpecialOutputFlags(0, True) Then
                                            RowArray(J) = TempRowArray(J)
                                        End If
                                    Next J

                                End If

                            Case 56  'Composition for current iteration goes in first column
                                ' Composition IDs have no mixture total, so the index starts at 1
                                ' and each pass fetches one fluid's value.
                                If NumQualOverridesUsed = 0 Then NumQualOverridesUsed = 1 'Only print out net composition values
                                NumParamCols = NumParamCols + 1
                                'Common data for pipe results grid
                                ReDim RowArray(NumPipe)
                                ReDim TempRowArray(NumPipe)
                                GetFluidPipeJctOutputValues(TempRowArray, TransObjTypeEnum.TransObjTypeFluidPipeInfo, 56, NumQualOverridesUsed, -1, TimeStep, DoGetOutputValues)


                                ' Values above the flag threshold are scaled by the
                                ' Convert_From_decimal factor for the display unit; flag values
                                ' pass through unchanged.
                                FactorFromSI = Convert_From_decimal(Current_ParamUnits)
                                For J = 1 To NumPipe
                                    If TempRowArray(J) > GetSpecialOutputFlags(0, True) Then
                                        RowArray(J) = FactorFromSI * TempRowArray(J)
                                    Else
                                        RowArray(J) = TempRowArray(J)
                                    End If
                                Next J

                            Case 57
                                If NumQualOverridesUsed = 0 Then NumQualOverridesUsed = 1 'Only print out net composition values
                                NumParamCols = NumParamCols + 1
                                'Common data for pipe results grid
                                ReDim RowArray(NumPipe)
                                ReDim TempRowArray(NumPipe)
                                GetFluidPipeJctOutputValues(TempRowArray, TransObjTypeEnum.TransObjTypeFluidPipeInfo, 57, NumQualOverridesUsed, -1, TimeStep, DoGetOutputValues)


                                FactorFromSI = Convert_From_decimal(Current_ParamUnits)
                                For J = 1 To NumPipe
                                    If TempRowArray(J) > GetSpecialOutputFlags(0, True) Then
                                        RowArray(J) = FactorFromSI * TempRowArray(J)
                                    Else
                                        RowArray(J) = TempRowArray(J)
                                    End If
                                Next J

                            ' IDs 123 and 124 go through ConvertTemperature into the display unit.
                            ' IDs 125 and 126 below are instead multiplied by a factor from
                            ' Convert_From_DeltaRankine. Flag values are kept in both cases.
                            Case 123, 124
                                If NumQualOverridesUsed = 0 Then NumQualOverridesUsed = 1 'Only print out net composition values
                                NumParamCols = NumParamCols + 1
                                'Common data for pipe results grid
                                ReDim RowArray(NumPipe)
                                GetFluidPipeJctOutputValues(RowArray, TransObjTypeEnum.TransObjTypeFluidPipeInfo, CurrentParamID, NumQualOverridesUsed, -1, TimeStep, DoGetOutputValues)

                                For J = 1 To NumPipe
                                    If RowArray(J) > GetSpecialOutputFlags(0, True) Then
                                        RowArray(J) = ConvertTemperature(CSng(RowArray(J)), "", Current_ParamUnits)
                                    Else
                                        RowArray(J) = RowArray(J)
                                    End If
                                Next J

                            Case 125, 126
                                If NumQualOverridesUsed = 0 Then NumQualOverridesUsed = 1 'Only print out net composition values
                                NumParamCols = NumParamCols + 1
                                'Common data for pipe results grid
                                ReDim RowArray(NumPipe)
                                GetFluidPipeJctOutputValues(RowArray, TransObjTypeEnum.TransObjTypeFluidPipeInfo, CurrentParamID, NumQualOverridesUsed, -1, TimeStep, DoGetOutputValues)

                                FactorFromSI = Convert_From_DeltaRankine(Current_ParamUnits)
                                For J = 1 To NumPipe
                                    If RowArray(J) > GetSpecialOutputFlags(0, True) Then ' The Row is not in the form of ValueAndComposition
                                        RowArray(J) = FactorFromSI * RowArray(J)
                                    Else
                                        RowArray(J) = RowArray(J)
                                    End If
                                Next

                            Case Else

                                NumQualOverridesUsed = NumberOfPureFluids + 1 'you have reach the end so assign the NumQualOverridesUsed a value to stop the loop
                        End Select

                        ' A column is recorded only for a pass that produced values. Its header
                        ' stacks the parameter name, Total or the fluid's name alias, and the unit
                        ' in brackets on three lines.
                        If NumQualOverridesUsed <= NumberOfPureFluids Then
                            'Put the Data In the Right Positions for the ArrayHeader
                            L = L + 1
                            If NumQualOverridesUsed = 0 Then
                                PipeData(L) = PipeOutputParams(CurrentParamID).HeaderNoUnits & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Total", "", "", "", "", "", "") & vbCrLf & "(" & Current_ParamUnits & ")"
                            Else
                                Number = PureFluidNameAlias(NumQualOverridesUsed)

                                ' The alias's first character is upper-cased in place, so a
                                ' lowercase alias still starts with a capital letter in the
                                ' header.
                                Mid(Number, 1, 1) = ToUpperAFT(Number.Substring(0, 1))

                                PipeData(L) = PipeOutputParams(CurrentParamID).HeaderNoUnits & vbCrLf & Number & vbCrLf & "(" & Current_ParamUnits & ")"
                            End If
                            ParamID(L) = CurrentParamID
                            PureFluidNumbers(L) = NumQualOverridesUsed
                            Units(L) = Current_ParamUnits

                            'Put the GridData into the Grid controls
                            Find_MaxMin_AbsoluteValues_In_Array(RowArray, NumPipe, Max, Min)
                            For J = 1 To NumPipe
                                If PrintRow(J).ToString <> "" Then
                                    PrintRow(J).Append(vbTab)
                                End If
                                If RowArray(J) > GetSpecialOutputFlags(0, True) Then
                                    PrintRow(J).Append(FormattedNumber(RowArray(J), Max, Min, OutputData.Digits))
                                Else
                                    PrintRow(J).Append(GetSpecialOutputText(RowArray(J)))
                                End If
                            Next J
                            ' Moves on to the next fluid; the loop ends once the index passes
                            ' NumberOfPureFluids.
                            NumQualOverridesUsed = NumQualOverridesUsed + 1
                        End If
                    Loop
                End If
            Next I


            With FORMOutput.GRD_PipeComposition
                'Set the grid properties and freeze the data rows
                'Set the Output Grid Properties
                .Tag = FORMOutput.GridTagPipeComposition
                .Dock = DockStyle.Fill

                ' Unlike the main grid, the composition grid is reinitialized on every call,
                ' whatever the TimeStep.
                .InitRENVEVIAGrid(FORMOutput.Name, True)


                If SetupOutput Then
                    .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
                Else
                    .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
                End If

                ' Rows are sized up front, as a header plus one per pipe, and row J's cells are
                ' written in place instead of appended.
                .Rows = NumRows

                If NumRows = 1 Then
                    .Height = 225
                    .Enabled = False
                End If

                .Cols = L + 1
                .Enabled = True

                For J = 1 To NumPipe
                    'Fill in the first column
                    PrintRow(J).Insert(0, GetRowTextWithSpclCondSymbol(objtypesEnum.objtypePipe, J, DoGetOutputValues, TimeStep) & vbTab)
                    ' The row text, with the label inserted as its first tab-separated part, is
                    ' assigned to row J's cell range from column 0 to the last column.
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, J, 0, J, .Cols - 1) = PrintRow(J).ToString
                    .InitCellDataStructForRow(J)
                    .RowData(J) = MSPipeOutput.CurrentScenarioObjIndex(J)
                Next J

                .Row = 0 : .Col = 0
            End With

            'Fill the Head Rows for the Composition Grid
            If SetupOutput Then
                ' The Composition tab page is created only in setup mode; a refresh reuses the
                ' existing page.
                With FORMOutput.TAB_PipeOutput

                    'Add the composition tab after the same (for first scenario)
                    Dim GridTab As New RENVEVIATabPage
                    With GridTab
                        .Name = "Composition"
                        .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Composition", "", "", "", "", "", "")
                        .Tag = ToSTR(-2)
                        .Controls.Add(FORMOutput.GRD_PipeComposition)
                        .BackColor = SystemColors.Control
                    End With

                    FORMOutput.GRD_PipeComposition.Dock = DockStyle.Fill
                    .TabPages.Add(GridTab)
                End With
            End If
            ' The corner cell follows the same steady versus transient rule as the main grid.
            If TimeStep < 0 Then
                FORMOutput.GRD_PipeComposition.TextMatrix(0, 0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
            Else
                'Fill header cell with "Time:"
                Number = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ":"

                Number = Number & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
                Number = Number & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
                FORMOutput.GRD_PipeComposition.TextMatrix(0, 0) = Number
            End If

            ' Composition headers are written on every call from PipeData, whereas the main grid
            ' sets its headers only in setup mode.
            For I = 1 To L
                'Set the grid header for all the columns
                FORMOutput.GRD_PipeComposition.Col = I
                FORMOutput.GRD_PipeComposition.Row = 0

                FORMOutput.GRD_PipeComposition.Text = PipeData(I)

                FORMOutput.GRD_PipeComposition.AutoSizeCol(I)
            Next

            FORMOutput.GRD_PipeComposition.Col = 0

            ' The label column uses the same alignment and widening rule as the main grid.
            If ShowScenarioColors Then
                SetGridColAlignment(FORMOutput.GRD_PipeComposition, TextAlignEnum.LeftBottom, 0, 1, TextAlignEnum.CenterCenter)
                FORMOutput.GRD_PipeComposition.AutoSizeCol(0)

                'Change the width of the ID column
                FORMOutput.GRD_PipeComposition.ColWidth(0) = FORMOutput.GRD_PipeComposition.ColWidth(0) + AutoDetectCount
            Else
                SetGridColAlignment(FORMOutput.GRD_PipeComposition, TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterCenter)
                FORMOutput.GRD_PipeComposition.AutoSizeCol(0)
            End If

            'Set the alignment and unit index of each column
            For I = 1 To L 'Total Columns
                ' Column alignment and the ColData unit index follow the same rules as the main
                ' grid, keyed by each column's ParamID and Units entry.
                If Not ComponentData.PipeOutputParams(ParamID(I)).TextOnlyOutput Then
                    SetGridColAlignment(FORMOutput.GRD_PipeComposition, TextAlignEnum.RightBottom, I, 1, TextAlignEnum.CenterTop)
                Else
                    SetGridColAlignment(FORMOutput.GRD_PipeComposition, TextAlignEnum.LeftBottom, I, 1, TextAlignEnum.CenterTop)
                End If
                'Set the data object array so it contains integer unit index
                With ComponentData.PipeOutputParams(ParamID(I))
                    If .UnitType >= 0 Then
                        HPUnitIndex = GetUnitIndex(.UnitType, Units(I))
                    Else
                        HPUnitIndex = -1
                    End If
                End With
                FORMOutput.GRD_PipeComposition.ColData(I) = HPUnitIndex
            Next

            ' Scenario banding works as in the main grid: a change in RowData marks a subtotal row
            ' with a top border.
            CurrentScenarioObjIndex = 0
            For J = 1 To NumPipe 'sets row color to scenario color
                If ShowScenarioColors Then
                    ScenarioColor = MSOutputScenarioColor(MSPipeOutput.MSOutScenIndex(J))
                    SetGridCellColor(FORMOutput.GRD_PipeComposition, ScenarioColor, J, 1, J, L)
                Else
                    SetGridCellColor(FORMOutput.GRD_PipeComposition, Color.White, J, 1, J, L)
                End If

                If ShowScenarioColors Then
                    With FORMOutput.GRD_PipeComposition
                        If CurrentScenarioObjIndex <> .RowData(J) Then
                            .OutlineCol = 0
                            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                            .IsSubtotal(J) = True
                            .DrawTopBorder(J, 0, J, L, 1)
                        Else
                            .IsSubtotal(J) = False
                        End If

                        CurrentScenarioObjIndex = .RowData(J)
                    End With
                End If
            Next J

            With FORMOutput.GRD_PipeComposition

                .Row = -1 : .Col = -1
                .TopRow = 1 : .LeftCol = 1
                ' The composition grid was hidden at the start of this section and is shown only
                ' once it has been filled.
                .Visible = True
            End With 'GRD_PipeComposition In Output Form

            If Not SetupOutput Then FORMOutput.GRD_PipeComposition.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            ' If no numeric column was built, for example when parameter 114 is the only
            ' composition parameter selected, the Composition tab is removed.
            If NumParamCols = 0 Then
                With FORMOutput
                    RemoveTabFromTabStrip(.TAB_PipeOutput, "Composition")
                End With
            End If
        End If
        ' After all sections have run, the status bar shows the current scenario name.
        FORMMDI.displayStatus(GetTrimmedScenarioName(ScenarioMgr.CurrentPathName, "Scenario: "))

        Exit Sub

    End Sub

End Module
