Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Text

Partial Module SolveMod

    Public Sub DispJctResults( _
        Optional ByRef SetupOutput As Boolean = True, _
        Optional ByRef TimeStep As Integer = -1, Optional ByVal CallFromRun As Boolean = True)

        'Display Junction results in the grid
        '------------------------------------------
        'Inputs:
        ' SetupOutput - If True, set the grid row/column counts and Column ID values and Parameters
        '               If False, just put values into existing columns
        ' TimeStep    - If < 0, Use current results in structures used by main GUI grid output
        '                 in this case, the values are already sorted in the cells
        '               If >= 0, Use DYNSYS transient arrays containing values for all fluids and
        '                 steps during the dynamic simulation
        ' CallFromRun - For dynamic cases, If this is True, the sub was called from running a transient
        '               In this case, the value are in 2D dynsys arrays sorted by fluid
        Dim MultiScenFluidDisp As Boolean
        Dim Scen As New List(Of System.Text.StringBuilder)
        Dim NumItems As Integer 'Number of items minus 1(1 less than size of arrays (array(0) is not used))
        Dim NumRows As Integer 'Number of rows in the junction's grid output (NumItems+1)
        Dim ScenIndex As Integer
        Dim Row As Integer
        Dim RowStr As String
        Dim Col As Integer
        Dim NumShownParams As Integer
        Dim TabArray(29) As String
        Dim TabIndexArray(29) As Integer
        Dim JctType As Integer
        Dim CurrentObjIndex As Integer 'Current Junction Object Index
        Dim ShownParams() As Integer
        Dim UnitIndex As Integer
        Dim TempString As String
        Dim HeaderLine1 As String = Nothing
        Dim HeaderLine2 As String = Nothing
        Dim i As Integer
        Dim MaxAbs As Single
        Dim MinAbs As Single
        Dim JctInput(), JctOutput() As Double
        Dim JctInputString() As String
        Dim index As Integer
        Dim Units() As String = Nothing
        Dim FluidIndexStr() As String
        Dim AllJctTab As RENVEVIATabPage
        Dim LossTab As RENVEVIATabPage
        Dim TabName As String
        Dim JctCompTab As RENVEVIATabPage
        Dim JctConstraintsTab As RENVEVIATabPage
        Dim JctDBSourceTab As RENVEVIATabPage
        Dim DoGridColoring As Boolean
        Dim NumFluidsShownInComposition As Integer
        Dim TabRowIndicies() As Integer
        Dim Fluid As Integer
        Dim ParamID As Integer
        Dim TabUnit As String

        If SetupOutput Then
            FORMOutput.ClearFormOutputCtrls(3)
        End If
        If OutputData.MultiScenDisplay = 0 Then
            MultiScenFluidDisp = False 'Current scenario only
            DoGridColoring = False
        Else
            ' MultiScenFluidDisp controls which results are fetched, and DoGridColoring controls
            ' scenario colours and outlining.
            MultiScenFluidDisp = True 'Multiple scenarios are possibly shown
            DoGridColoring = True
        End If
        If UseOutputFileOnly Then
            ' This forces multi-scenario fetching without turning on colouring when
            ' MultiScenDisplay is 0.
            MultiScenFluidDisp = True 'All scenarios passed to here from run form are already filtered.
        End If

        ' Jumping ahead still runs the transient, sizing, library-source and composition sections.
        ' Those sections must not rely on NumItems, Units or the grids being set up here.
        If OutputData.NumJctParamsUsed = 0 Then GoTo SkipShownParamsLoop 'No parameters will display in Junction tabs

        ' Index 0 is unused. Excluding 31 and 32 keeps NumShownParams at or below
        ' NumJctParamsUsed, so the arrays are large enough.
        ReDim ShownParams(OutputData.NumJctParamsUsed)
        ReDim Units(OutputData.NumJctParamsUsed)

        'Find Units and get output values
        For Row = 1 To OutputData.NumJctParamsUsed
            Select Case OutputData.DisplayOrderJct(Row).ParamID
                ' Parameters 31 and 32 are built per fluid in the composition section. GridColumn
                ' 0 marks them as having no column in the main grids.
                Case 31, 32
                    'These parameters are shown in separate grids and tabs
                    OutputData.DisplayOrderJct(Row).GridColumn = 0
                Case Else
                    NumShownParams += 1
                    ShownParams(NumShownParams) = OutputData.DisplayOrderJct(Row).ParamID 'Get Parameter ID from Collection
                    Units(NumShownParams) = OutputData.DisplayOrderJct(Row).OutputDisplayUnits
                    ' GridColumn records which main-grid column this display-order entry landed
                    ' in, counting from 1.
                    OutputData.DisplayOrderJct(Row).GridColumn = NumShownParams
            End Select
        Next

        'Get number of items to display in grid
        NumItems = MSJctOutput.NumItems 'Returns Zero if no items
        ' Unlike the jump to SkipShownParamsLoop above, this return also skips the transient,
        ' sizing, library-source and composition sections.
        If NumItems = 0 Then Exit Sub
        NumRows = NumItems + 1

        ' When only parameters 31 and 32 are selected, the main grids get no columns and only the
        ' composition section builds output.
        If NumShownParams = 0 Then GoTo SkipShownParamsLoop

        FORMMDI.displayStatus("Preparing Output -- Junction Results")
        System.Windows.Forms.Application.DoEvents()

        'Prepare grids //AllJct and output type-------------
        '****Main Junction Output****
        With FORMOutput.GRDLST_JunctionOutput(0)
            ' Redraw stays direct while the tabs are being built. On a refresh it is suspended and
            ' then turned back on near the end of the sub.
            If SetupOutput Then
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            Else
                .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
            End If   'SetupOutput
            ' Only the header row is kept, so rows from the previous display are dropped before
            ' AddItem appends new ones.
            .Rows = 1 'Remove all data rows
            'If NumItems = 0 then junction output will not display therefore exit sub
            If NumRows = 1 Then
                .Height = 15
                .Enabled = False
                Exit Sub
            End If

            'Set time step stubs have NUmItems()  = number of columns
            For i = 0 To NumItems
                ' Element 0 is never filled. Elements 1 to NumItems hold one row of tab-separated
                ' cell text each.
                Scen.Add(New System.Text.StringBuilder())
            Next
            'Scen has NumItems+1 number of columns (not used ) 0 + NumITems (number of columns, branches or transient nodes)) which has NumRow number of rows(htis includes also the first header row)
            .Cols = NumShownParams + 1
            .Enabled = True
        End With

        'Set up Reference Data without Tabs
        '--------------------------------------------------
        'Store array of shown tab names and tab ID numbers for later use
        For Row = 1 To 29
            TabArray(Row) = JunctionTypeText(Row)
            TabIndexArray(Row) = Row 'Add Tab ID
        Next
        ' Tab names are sorted alphabetically with their type IDs kept alongside, so type tabs
        ' appear in name order. Element 0 is unused and 29 items are sorted.
        CommonSort.Sort_String_Array_With_LongData(TabArray, TabIndexArray, 29)

        If SetupOutput Then
            '**********************************
            'Tab control is set up here...
            '---------------------------------
            'Remove all tabs.  This allows handles with different reference data to be applied.
            '----------------------------
            'Hide Output tabstrip so tabs can be removed from the interface without changes being visible to the user
            With FORMOutput.TAB_JunctionOutput
                ' The strip stays hidden while it is rebuilt. Nothing in this sub shows it again.
                .Visible = False
                .TabPages.Clear()

                'Add a new tab for each shown type
                '----------------------------------
                '*******Add All Junction Tab
                AllJctTab = New RENVEVIATabPage
                With AllJctTab
                    .Name = "All_Junction_Table"
                    .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "All Junctions")
                    .Tag = ToSTR(0)
                    ' The shared grid moves into this page. Each page gets its own grid control,
                    ' so the grids can be reparented whenever the tabs are rebuilt.
                    .Controls.Add(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(0))
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                'Make sure that fonts are not scaled (don't know if this is an issue yet)
                '----------------
                With FORMOutput.GRDLST_JunctionOutput(0)
                    .InitRENVEVIAGrid(FORMOutput.Name, True)
                    'Point to the cell structure used for every non-sized grid in Output
                    .Dock = DockStyle.Fill
                End With
                .TabPages.Add(AllJctTab)

                '*******Add Multiple Loss Node Tab
                LossTab = New RENVEVIATabPage
                With LossTab
                    .Name = "Multiple_Loss_Table"
                    .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Multiple Losses")
                    .Tag = ToSTR(-1)
                    .Controls.Add(GlobalDeclarations.FORMOutput.GRD_JunctionLoss)
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                FORMOutput.GRD_JunctionLoss.Dock = DockStyle.Fill
                .TabPages.Add(LossTab)

                'Composition Tab
                If NumberOfPureFluids > 1 Then
                    JctCompTab = New RENVEVIATabPage
                    With JctCompTab
                        .Name = "Composition"
                        .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Composition")
                        .Tag = ToSTR(-2)
                        .Controls.Add(GlobalDeclarations.FORMOutput.GRD_JctComposition)
                        .BackColor = System.Drawing.SystemColors.Control
                    End With
                    FORMOutput.GRD_JctComposition.Dock = DockStyle.Fill
                    .TabPages.Add(JctCompTab)

                End If
                If IsAutomatedSizingUsedAny() Then
                    'add sizing constraint tabs
                    'Comp/fan constraints output
                    If PumpConstraints.NumConstraintSets > 0 Then

                        JctConstraintsTab = New RENVEVIATabPage
                        With JctConstraintsTab
                            .Name = "Comp_Constraints"
                            .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Comp./Fan Design Requirements")
                            .Tag = ToSTR(-317)
                            .Controls.Add(GlobalDeclarations.FORMOutput.GRDLST_JunctionConstraints(17))
                        End With
                        FORMOutput.GRDLST_JunctionConstraints(17).Dock = DockStyle.Fill
                        .TabPages.Add(JctConstraintsTab)
                    End If

                    'CV constraints output
                    If CVConstraints.NumConstraintSets > 0 Then

                        JctConstraintsTab = New RENVEVIATabPage
                        With JctConstraintsTab
                            .Name = "CV_Constraints"
                            .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "CV Design Requirements")
                            .Tag = ToSTR(-309)
                            .Controls.Add(GlobalDeclarations.FORMOutput.GRDLST_JunctionConstraints(9))
                        End With
                        FORMOutput.GRDLST_JunctionConstraints(9).Dock = DockStyle.Fill
                        .TabPages.Add(JctConstraintsTab)
                    End If

                    'junction constraints output
                    If JctConstraints.NumConstraintSets > 0 Then

                        JctConstraintsTab = New RENVEVIATabPage
                        With JctConstraintsTab
                            .Name = "Jct_Constraints"
                            .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct Design Requirements")
                            .Tag = ToSTR(-300)
                            .Controls.Add(GlobalDeclarations.FORMOutput.GRDLST_JunctionConstraints(0))
                        End With
                        FORMOutput.GRDLST_JunctionConstraints(0).Dock = DockStyle.Fill
                        .TabPages.Add(JctConstraintsTab)
                    End If

                End If

                '*******Add Library Sources
                '-------------------------------------------
                JctDBSourceTab = New RENVEVIATabPage
                With JctDBSourceTab
                    .Name = "Junction_Library_Sources"
                    .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Library Sources")
                    .Tag = ToSTR(-5)
                    .Controls.Add(GlobalDeclarations.FORMOutput.GRD_JunctionDBSource)
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                FORMOutput.GRD_JunctionDBSource.Dock = DockStyle.Fill
                .TabPages.Add(JctDBSourceTab)

                'Add a new tab for each shown type
                '----------------------------------

                For Row = 1 To 29
                    If IsJctTypeValidForApp(TabIndexArray(Row)) Then
                        'Create tab if at least one is shown
                        '--------------------------------------------------
                        Dim JctTypeTab As New RENVEVIATabPage
                        ' A type gets a tab only if at least one of its junctions is shown.
                        If IsAtleastOneShown(TabIndexArray(Row), 3) Then
                            TabName = TabArray(Row) & "_Table" 'Add _Table to avoid Hungarian keywords
                            ' Spaces are replaced because the name is used as a control name. Tabs
                            ' are later removed by this Name.
                            TabName = ReplaceStringWithString(TabName, " ", "_", False)
                            With JctTypeTab
                                .Name = TabName
                                .Text = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, TabArray(Row))
                                .Tag = ToSTR(TabIndexArray(Row))
                                .Controls.Add(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(TabIndexArray(Row)))
                                .BackColor = System.Drawing.SystemColors.Control
                            End With
                            ' to be set later in code but is needed
                            With FORMOutput.GRDLST_JunctionOutput(TabIndexArray(Row))
                                .InitRENVEVIAGrid(FORMOutput.Name, True) 'Point to the cell structure used for every non-sized grid in Output
                                .Dock = DockStyle.Fill
                            End With
                            .TabPages.Add(JctTypeTab)
                            'Initially Set number of columns for every tab equal to the number of parameters for the All Branch Tab
                            'This will ensure the columns match. These columns are checked (autosized, invisible, or hidden
                            'if the indicies are > 0 (since 0 is for input values) later in the sub
                            '-----------------------------------------------------------------------------------------------
                            With FORMOutput.GRDLST_JunctionOutput(TabIndexArray(Row))
                                .Clear()
                                ' Type grids get the same column count as the All Junctions grid,
                                ' because they receive the same row strings.
                                .Cols = NumShownParams + 1
                                .Rows = 1
                                If SetupOutput Then
                                    .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
                                Else
                                    .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
                                End If
                            End With
                        End If   'At least one shown
                    End If
                Next Row
            End With
        Else

            'Set up output without Tabs
            '--------------------------------------------------
            'Remove sorting and reset all grid rows to 1 (plus 2 special rows if needed)
            For index = 0 To FORMOutput.TAB_JunctionOutput.TabPages.Count - 1
                JctType = CInt(FORMOutput.TAB_JunctionOutput.TabPages(index).Tag)
                ' Tags double as indexes into GRDLST_JunctionOutput. Positive tags are junction
                ' types 1 to 29 and 0 is All Junctions. Every other tab uses a negative tag (-1,
                ' -2, -5, -300, -309, -317), so any new non-type tab needs a negative tag too, or
                ' the loops that read Tag will index the wrong grid.
                If JctType > 0 Then 'will be -1(Loss table), -2 (Composition Table) or 0 for AllJunctions tab
                    FORMOutput.GRDLST_JunctionOutput(JctType).Rows = 1
                End If
            Next index
        End If

        'Used for each tab....Get Input values to be shown as text in front columns of every grid (see following loop)
        'This first RowLoop is to get the input arrays for gathering the output later.
        For Col = 1 To NumShownParams

            ' Text-only parameters come from input strings. All others are numeric outputs
            ' converted to Units(Col).
            If JctOutputParams(ShownParams(Col)).TextOnlyOutput Then
                ReDim JctInputString(NumItems)
                GetJctInputVars(JctInputString, ShownParams(Col), -1, -1, 0)
                For Row = 1 To NumItems
                    ' Each cell is followed by a tab, so a row's string holds one tab-separated
                    ' field per shown parameter, in column order, for AddItem.
                    Scen(Row).Append(JctInputString(Row) & vbTab)
                Next Row
            Else

                'Read data from internal arrays to be put into grid cells
                '----------------------------------------------------------------
                'Pass Minimum and maximum values based on Current scenario or common range of values
                'this is set in the output options and in passed to the output analysis
                ReDim JctOutput(NumItems)
                ' A negative TimeStep reads the current results. Otherwise the transient step is
                ' read, and CallFromRun selects the dynamic array layout.
                GetJctOutputVars(JctOutput, ShownParams(Col), Units(Col), -1, True, TimeStep, MultiScenFluidDisp, 3, CallFromRun)

                'Find Min and Max of array of output values for the parameter
                Find_MaxMin_AbsoluteValues_In_Array(JctOutput, NumItems, MinAbs, MaxAbs)

                'Assign to the Output object
                For Row = 1 To NumItems
                    ' Values at or below the special-output flag are status codes rather than
                    ' numbers, so they are shown as text and never formatted.
                    If JctOutput(Row) > GetSpecialOutputFlags(0, True) Then
                        Scen(Row).Append(FormattedNumber(JctOutput(Row), MinAbs, MaxAbs, OutputData.Digits)).Append(vbTab)
                    Else
                        Scen(Row).Append(GetSpecialOutputText(JctOutput(Row))).Append(vbTab)
                    End If
                Next
            End If
        Next Col

        Err.Clear()

        ' TabRowIndicies counts the rows added to each junction type's grid, indexed by type 1 to
        ' 29.
        ReDim TabRowIndicies(29)

        With FORMOutput.GRDLST_JunctionOutput(0)

            'Format for all junctions...
            .Tag = FORMOutput.GridTagJct
            'Add the data to it's respective grid for all the scenarios
            For Row = 1 To NumItems
                'Add by scenario
                RowStr = GetRowTextWithSpclCondSymbol(objtypesEnum.objtypeJct, Row, MultiScenFluidDisp, TimeStep) & vbTab & Scen(Row).ToString()
                .AddItem(RowStr)
                ' The All Junctions grid starts with only its header row, so after AddItem the new
                ' row number equals Row.
                .InitCellDataStructForRow(Row)

                'Retrieve scenario name and add to Row data
                CurrentObjIndex = MSJctOutput.CurrentScenarioObjIndex(Row)

                'Set Scenario membership information from MultiScenOjbt Object
                'Add by jct type
                .RowData(Row) = CurrentObjIndex

                'Color Cells
                If DoGridColoring Then
                    ScenIndex = MSJctOutput.MSOutScenIndex(Row)
                    ' Only columns 1 to NumShownParams are coloured, and the name column stays as
                    ' it is. The white branch clears colours left from an earlier multi-scenario
                    ' display.
                    CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(0), MSOutputScenarioColor(ScenIndex), Row, 1, Row, NumShownParams)
                Else 'Remove all prior coloring from white grids
                    CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(0), System.Drawing.Color.White, Row, 1, Row, NumShownParams)
                End If

                ' JctType must be 1 to 29 to index both TabRowIndicies and the type grids. Rows
                ' are added to a type's grid even when no tab was created for that type, but only
                ' grids on a tab get formatted below.
                JctType = JctObj(CurrentObjIndex).JctType
                TabRowIndicies(JctType) += 1

                'Add by jct type tab
                With FORMOutput.GRDLST_JunctionOutput(JctType)
                    'Add as many free rows as needed by this junction type
                    .AddItem(RowStr)
                    ' TabRowIndicies(JctType) equals .Rows - 1 only because every type grid was
                    ' cut back to the header row at setup or in the reset loop. If that reset is
                    ' dropped, the cell data structure gets a row number that no longer matches
                    ' the row just added.
                    .InitCellDataStructForRow(TabRowIndicies(JctType))

                    'Retrieve scenario name and add to Row data
                    .RowData(.Rows - 1) = CurrentObjIndex

                    'Set Scenario membership information from MultiScenOjbt Object
                    If DoGridColoring Then
                        ScenIndex = MSJctOutput.MSOutScenIndex(Row)
                        CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(JctType), MSOutputScenarioColor(ScenIndex), .Rows - 1, 1, .Rows - 1, NumShownParams)
                    Else 'Remove all prior coloring from white grids
                        CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(JctType), System.Drawing.Color.White, .Rows - 1, 1, .Rows - 1, NumShownParams)
                    End If

                End With   'GRDLST_JunctionOutput(JctType)
            Next Row
        End With   'GRDLST_JunctionOutput(0)

        For index = 0 To FORMOutput.TAB_JunctionOutput.TabPages.Count - 1
            JctType = CInt(FORMOutput.TAB_JunctionOutput.TabPages(index).Tag)

            If JctType < 0 Then Continue For 'Other types of tabs are not used in the step above

            'Set up output for an individual Junction type
            '----------------------------------------------------
            With FORMOutput.GRDLST_JunctionOutput(JctType)
                If JctType = 0 Then
                    .Tag = FORMOutput.GridTagJct
                Else
                    .Tag = FORMOutput.GridTagJctAll(JctType)
                End If
                ' Column 0 holds names, not values, so its column data is 0 rather than a unit
                ' index.
                .ColData(0) = 0 'Set column data for column 0
                'Main Header
                If JctType = 0 Then
                    ' For a transient step, the header carries the time text above the column
                    ' title.
                    If TimeStep < 0 Then
                        .TextMatrix(0, 0) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct")
                    Else
                        TempString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Time") & ":"
                        TempString = TempString & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
                        TempString = TempString & vbCrLf & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct")
                        .TextMatrix(0, 0) = TempString
                    End If
                Else
                    If TimeStep < 0 Then
                        TempString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(JctType))
                        ' HeaderLine2 may come back empty, and then the header stays on one line.
                        SplitTextInTwo(TempString, HeaderLine1, HeaderLine2)
                        TempString = HeaderLine1
                        If Not String.IsNullOrEmpty(HeaderLine2) Then TempString = TempString & vbCrLf & HeaderLine2
                        .TextMatrix(0, 0) = TempString
                    Else
                        TempString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Time") & ":"
                        TempString = TempString & vbCrLf & FORMOutput.CurrentTimeText(TimeStep, False)
                        TempString = TempString & vbCrLf & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(JctType))
                        .TextMatrix(0, 0) = TempString
                    End If
                End If

                'Loop for shown parameters for each tab
                CurrentObjIndex = 0
                For Col = 1 To NumShownParams
                    .Col = Col
                    .Row = 0
                    If JctType = 0 Then
                        ' Header text is written only at setup. WrapHeaders 0 gives a single-line
                        ' header and any other value gives three lines.
                        If SetupOutput And OutputData.WrapHeaders = 0 Then
                            .Text = JctOutputParams(ShownParams(Col)).HeaderText(Units(Col))
                        ElseIf SetupOutput Then
                            .Text = JctOutputParams(ShownParams(Col)).HeaderText3Lines(Units(Col))
                        End If
                    Else
                        ' Type tabs copy their header text from the All Junctions grid, so the tab
                        ' tagged 0 must come before them in this loop. It is added to the tab
                        ' strip first at setup, which keeps that order.
                        If SetupOutput Then .TextMatrix(0, Col) = FORMOutput.GRDLST_JunctionOutput(0).TextMatrix(0, Col)
                    End If

                    .AutoSizeCol(Col)
                Next Col

                'Set color, width, etc.
                If DoGridColoring Then
                    CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(JctType), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    .Row = 0 : .Col = 0
                Else
                    CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(JctType), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                End If

                If DoGridColoring Then
                    .AutoSizeCol(0) 'Make widths equal for all grids.
                    'Autosize col zero before setting the color, so override and set after with .ColWidth(N)
                    .ColWidth(0) = .ColWidth(0) + AutoDetectCount
                Else
                    .AutoSizeCol(0) 'Make widths equal for all grids.
                End If

                'Set Col Data Structure
                For Col = 1 To NumShownParams
                    If Not JctOutputParams(ShownParams(Col)).TextOnlyOutput Then
                        CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(JctType), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop) 'Output values right aligned
                    Else
                        CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRDLST_JunctionOutput(JctType), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If
                    'Set Unit Data value for the column
                    With JctOutputParams(ShownParams(Col))
                        ' A negative UnitType means the parameter has no unit, and ColData -1
                        ' records that.
                        If .UnitType >= 0 Then
                            UnitIndex = GetUnitIndex(.UnitType, Units(Col))
                        Else
                            UnitIndex = -1
                        End If
                    End With 'JctOutputParams(ShownParams(Col))
                    .ColData(Col) = UnitIndex
                Next Col

                If DoGridColoring Then

                    'Set outline levels (tree structure) for scenario subtotals
                    '---------------------------------------------
                    For Row = 1 To .Rows - 1
                        ' A row starts a new outline group when its object index differs from the
                        ' row above. With CurrentObjIndex reset to 0 before the loop, the first
                        ' data row is compared against 0. Rows with the same object index must be
                        ' adjacent to fall under one group.
                        If CurrentObjIndex <> .RowData(Row) Then  'Scenario has changed, skip subtotal line if subtotaling by scenario
                            .OutlineCol = 0
                            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                            .IsSubtotal(Row) = True
                            .DrawTopBorder(Row, 0, Row, NumShownParams, 1)
                        Else
                            .IsSubtotal(Row) = False
                        End If
                        CurrentObjIndex = .RowData(Row)
                    Next Row
                End If

                ' The current cell is reset to -1 and the view scrolls back to the first data row
                ' and column.
                .Row = -1 'Set Current cell back to default (-1)
                .Col = -1
                .TopRow = 1
                .LeftCol = 1

            End With 'GRDLST_JunctionOutput(JctType)
        Next index

        'Reset the redraw property back to True for all pages
        '---------------------------------------------------
        If SetupOutput = False Then
            For index = 0 To FORMOutput.TAB_JunctionOutput.TabPages.Count - 1
                JctType = CInt(FORMOutput.TAB_JunctionOutput.TabPages(index).Tag)
                If JctType >= 0 Then
                    FORMOutput.GRDLST_JunctionOutput(JctType).Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
                End If
            Next index
        End If

        ' The loss table is built only for a single-scenario display or when the current scenario
        ' is among those shown.
        If OutputData.MultiScenDisplay = 0 OrElse IsCurrentScenarioOutputDisplayed() Then
            'Display the loss table and loss plot if needed
            '----------------------------------------
            If IsJctOutputParameterUsed(6) Or IsJctOutputParameterUsed(11) Or IsJctOutputParameterUsed(38) Then
                PrintJunctionLossToGrid(SetupOutput, TimeStep)
            ElseIf SetupOutput Then
                'Remove Loss Data Tab and Hide Output
                CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Multiple_Loss_Table")
                FORMOutput.GRD_JunctionLoss.Visible = False
            End If   'NumJctMultiParamsUsed
        End If 'IsCurrentScenarioOutputDisplayed

SkipShownParamsLoop:
        'Write transient output to the grid if needed
        '----------------------------------------------------------
        '**Do when a transient data has been collected****
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And OutputData.NumJctTransParamsUsed > 0 And TransientSolverError = SolverErrorEnum.NO_ERRORS Then
            ' Transient data is written only at setup. On a refresh the existing transient tab is
            ' left unchanged.
            If SetupOutput Then DispJctTransientData()
        Else
            'Remove transient tab Data Tab If not needed
            '----------------------------------------
            CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Junction_Transient_Data")
            FORMOutput.GRD_JunctionTransient.Visible = False
        End If   'Transient Tab

        'All Tabs below this line are either shown or hidden.
        '--------------------------------------------------------

        'Optimization Tabs
        If IsAutomatedSizingUsedAny() Then
            ' Grid indexes 17 and 9 match the comp/fan and CV constraint grids used below.
            DispJctOptOutput(17, JctIndexFromRow)
            DispJctOptOutput(9, JctIndexFromRow)
        End If

        'AutoSizing Constraint Outputs for junctions
        If IsAutomatedSizingUsedAny() Then
            DispJctConstraintOutput(17, JctIndexFromRow)
            With FORMOutput.GRDLST_JunctionConstraints(17)
                ' Fewer than two rows or columns means only headers or nothing at all, so the tab
                ' is removed by name.
                If .Rows < 2 Or .Cols < 2 Then
                    CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Comp_Constraints")
                    .Visible = False
                End If
            End With   'Comp/fan constraints

            DispJctConstraintOutput(9, JctIndexFromRow)
            With FORMOutput.GRDLST_JunctionConstraints(9)
                If .Rows < 2 Or .Cols < 2 Then
                    CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "CV_Constraints")
                    .Visible = False
                End If
            End With   'CV constraints

            DispJctConstraintOutput(0, JctIndexFromRow)
            With FORMOutput.GRDLST_JunctionConstraints(0)
                If .Rows < 2 Or .Cols < 2 Then
                    CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Jct_Constraints")
                    .Visible = False
                End If
            End With   'All Types
        End If 'Sizing tabs


        DisplayJctDBSources(JctIndexFromRow)
        With FORMOutput.GRD_JunctionDBSource
            ' The library-source tab is always added at setup and is removed here when its grid
            ' holds no data.
            If .Rows < 2 Or .Cols < 2 Then
                CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Junction_Library_Sources")
                .Visible = False
            End If
        End With   'GRD_JunctionDBSource

        'Composition Tab
        'Row 1 to NumItems count of all junctions of all types currently displayed.
        '------------------------------------------
        NumFluidsShownInComposition = 0
        NumShownParams = 0
        FORMOutput.GRD_JctComposition.Visible = False
        If NumberOfPureFluids > 1 Then
            FORMMDI.displayStatus("Preparing Output -- Junction Composition Results")
            System.Windows.Forms.Application.DoEvents()

            ' NumItems is read again because the jump from the top of the sub arrives before it
            ' was first set.
            NumItems = MSJctOutput.NumItems
            If NumItems = 0 Then Exit Sub
            NumRows = NumItems + 1

            'Clear output array from earlier use
            Scen.Clear()
            'Add brand new array for each item
            For i = 0 To NumItems
                Scen.Add(New System.Text.StringBuilder())
            Next
            'Set up shown parameter array for set of fluids shows
            ReDim TabArray(3 * NumberOfPureFluids + 2)
            ReDim ShownParams(3 * NumberOfPureFluids + 2)
            ReDim FluidIndexStr(3 * NumberOfPureFluids + 2)
            ReDim Units(3 * NumberOfPureFluids + 2)
            TabArray(0) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct")
            For index = 1 To OutputData.NumJctParamsUsed
                If OutputData.DisplayOrderJct(index).ParamID = 40 Then
                    NumShownParams += 1
                    TabArray(NumShownParams) = JctOutputParams(OutputData.DisplayOrderJct(index).ParamID).HeaderNoUnits 'without units or index string appended
                    ShownParams(NumShownParams) = OutputData.DisplayOrderJct(index).ParamID
                    FluidIndexStr(NumShownParams) = CStr(0)
                    Units(NumShownParams) = OutputData.DisplayOrderJct(index).OutputDisplayUnits
                    'Get values for parameter for each fluid versus junction
                    ReDim JctInputString(NumItems)
                    GetJctInputVars(JctInputString, ShownParams(NumShownParams), -1, -1, 0)
                    For Row = 1 To NumItems
                        ' The tab separator is added only after text already in the row. An empty
                        ' field is replaced by a space so the next column still gets its separator
                        ' and stays aligned.
                        If Not String.IsNullOrEmpty(Scen(Row).ToString) Then
                            Scen(Row).Append(vbTab).Append(JctInputString(Row))
                        ElseIf Not String.IsNullOrEmpty(JctInputString(Row)) Then
                            Scen(Row).Append(JctInputString(Row))
                        Else
                            Scen(Row).Append(" ")
                        End If
                    Next Row
                Else
                    Fluid = 0

                    ParamID = OutputData.DisplayOrderJct(index).ParamID
                    TabUnit = OutputData.DisplayOrderJct(index).OutputDisplayUnits
                    ReDim JctOutput(NumItems)
                    ReDim JctInput(NumItems)
                    ' For parameters 31 and 32 this loop adds one column per fluid, from fluid 1
                    ' to NumberOfPureFluids. Any other parameter ends the loop at once without
                    ' adding a column.
                    Do While Fluid <= NumberOfPureFluids 'Loop for mass flow (and potentially other variables) in later version
                        Select Case ParamID
                            Case 31
                                'Set up output string
                                If Fluid = 0 Then Fluid = 1 'Start with first fluid
                                NumFluidsShownInComposition += 1
                                ReDim JctOutput(NumItems)
                                ReDim JctInput(NumItems)
                                GetFluidPipeJctOutputValues(JctInput, TransObjTypeEnum.TransObjTypeFluidJctInfo, 31, Fluid, -1, TimeStep, MultiScenFluidDisp)
                                ' Flag values are copied unscaled so they are still recognised as
                                ' special output when the row text is built.
                                Dim factor As Single = Units_Mod.Convert_From_decimal(TabUnit)
                                For Row = 1 To NumItems
                                    If JctInput(Row) > GetSpecialOutputFlags(0, True) Then
                                        JctOutput(Row) = factor * JctInput(Row)
                                    Else
                                        JctOutput(Row) = JctInput(Row)
                                    End If
                                Next
                                '******************************************
                            Case 32
                                'Set up output string
                                If Fluid = 0 Then Fluid = 1 'Start with first fluid
                                NumFluidsShownInComposition += 1
                                ReDim JctOutput(NumItems)
                                ReDim JctInput(NumItems)
                                GetFluidPipeJctOutputValues(JctInput, TransObjTypeEnum.TransObjTypeFluidJctInfo, 32, Fluid, -1, TimeStep, MultiScenFluidDisp)
                                Dim factor As Single = Units_Mod.Convert_From_decimal(TabUnit)
                                For Row = 1 To NumItems
                                    If JctInput(Row) > GetSpecialOutputFlags(0, True) Then
                                        JctOutput(Row) = factor * JctInput(Row)
                                    Else
                                        JctOutput(Row) = JctInput(Row)
                                    End If
                                Next
                                '******************************************
                            Case Else
                                Fluid = NumberOfPureFluids + 1 'Stop loop
                        End Select

                        If Not Fluid > NumberOfPureFluids Then
                            NumShownParams += 1
                            If Fluid = 0 Then
                                TabArray(NumShownParams) = JctOutputParams(ParamID).HeaderNoUnits & vbCrLf & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Total") & vbCrLf & "(" & TabUnit & ")" 'without units or index string appended
                            Else
                                Dim FluidName As String = PureFluidNameAlias(Fluid)
                                'ensure Fluid Name is first letter capitalized
                                Mid(FluidName, 1, 1) = ToUpperAFT(FluidName.Substring(0, 1))

                                TabArray(NumShownParams) = JctOutputParams(ParamID).HeaderNoUnits & vbCrLf & FluidName & vbCrLf & "(" & TabUnit & ")" 'without units or index string appended
                            End If
                            ShownParams(NumShownParams) = ParamID
                            FluidIndexStr(NumShownParams) = CStr(Fluid)
                            Units(NumShownParams) = TabUnit
                            'Get values for parameter for each fluid versus junction
                            '***************Grid code currently hardcoded to use single precision*************
                            Find_MaxMin_AbsoluteValues_In_Array(JctOutput, NumItems, MinAbs, MaxAbs)
                            For Row = 1 To NumItems
                                If Not String.IsNullOrEmpty(Scen(Row).ToString) Then
                                    Scen(Row).Append(vbTab)
                                End If
                                If JctOutput(Row) > GetSpecialOutputFlags(0, True) Then
                                    Scen(Row).Append(FormattedNumber(JctOutput(Row), MinAbs, MaxAbs, OutputData.Digits))
                                Else
                                    Scen(Row).Append(GetSpecialOutputText(JctOutput(Row)))
                                End If
                            Next Row
                            ' Moves on to the next fluid's column in the next pass of the loop.
                            Fluid = Fluid + 1
                        End If
                    Loop
                End If

            Next index

            'Load Output Grid for composition
            '-----------------------------------------------
            With FORMOutput.GRD_JctComposition
                'Initialize data structure
                .Tag = FORMOutput.GridTagJctComposition  'Add Tag
                .Dock = DockStyle.Fill
                .InitRENVEVIAGrid(FORMOutput.Name, True)


                If SetupOutput Then
                    .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
                Else
                    .Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDNone
                End If
                .Rows = NumRows
                'If NumItems = 0 then junction output will not display
                If NumRows = 1 Then
                    .Height = 225
                    .Enabled = False
                End If

                .Cols = NumShownParams + 1
                .Enabled = True

                'Add data rows by flow name with the branch name
                For Row = 1 To NumItems
                    ' The junction text goes first, with a separator, because the composition
                    ' columns were built without a leading tab.
                    Scen(Row).Insert(0, GetRowTextWithSpclCondSymbol(objtypesEnum.objtypeJct, Row, MultiScenFluidDisp, TimeStep) & vbTab)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Row, 0, Row, .Cols - 1) = Scen(Row).ToString
                    .InitCellDataStructForRow(Row)
                    .RowData(Row) = MSJctOutput.CurrentScenarioObjIndex(Row)

                Next Row

                .Row = 0 : .Col = 0
                If TimeStep < 0 Then
                    .TextMatrix(0, 0) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct")
                Else
                    .TextMatrix(0, 0) = String.Concat(LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Time"), ":", vbCrLf, FORMOutput.CurrentTimeText(TimeStep, False), vbCrLf, LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Jct"))
                End If
                'Loop thru non-scenario columns only
                For Col = 1 To NumShownParams
                    .Col = Col
                    .Row = 0
                    .Text = TabArray(Col)
                    .AutoSizeCol(Col)
                Next Col

                'Set header alignment to left and set column widths
                .Row = 0 : .Col = 0
                If DoGridColoring Then
                    CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_JctComposition, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    .AutoSizeCol(0) 'Make widths equal for all grids.
                    'Autosize col zero before setting the color, so override and set after with .ColWidth(N)
                    .ColWidth(0) = .ColWidth(0) + AutoDetectCount
                Else
                    CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_JctComposition, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
                    .AutoSizeCol(0) 'Make widths equal for all grids.
                End If

                'Set Col Data Structure
                For Col = 1 To NumShownParams
                    If Not JctOutputParams(ShownParams(Col)).TextOnlyOutput Then
                        CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_JctComposition, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop) 'Output values right aligned
                    Else
                        CommonControls.SetGridColAlignment(GlobalDeclarations.FORMOutput.GRD_JctComposition, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    End If

                    With JctOutputParams(ShownParams(Col))
                        If .UnitType >= 0 Then
                            UnitIndex = GetUnitIndex(.UnitType, Units(Col))
                        Else
                            UnitIndex = -1
                        End If
                    End With 'JctOutputParams(ShownParams(Col))
                    .ColData(Col) = UnitIndex

                Next Col

                ' Reset to 0 so the outline grouping starts fresh on the first composition row.
                CurrentObjIndex = 0
                For Row = 1 To NumItems
                    If DoGridColoring Then
                        'Set color, width, etc.
                        ScenIndex = MSJctOutput.MSOutScenIndex(Row)
                        CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRD_JctComposition, MSOutputScenarioColor(ScenIndex), Row, 1, Row, NumShownParams)
                    Else 'Remove all prior coloring from white grids
                        CommonControls.SetGridCellColor(GlobalDeclarations.FORMOutput.GRD_JctComposition, System.Drawing.Color.White, Row, 1, Row, NumShownParams)
                    End If

                    If DoGridColoring Then
                        If CurrentObjIndex <> .RowData(Row) Then  'Scenario has changed, skip subtotal line if subtotaling by scenario
                            .OutlineCol = 0
                            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
                            .IsSubtotal(Row) = True
                            .DrawTopBorder(Row, 0, Row, NumShownParams, 1)
                        Else
                            .IsSubtotal(Row) = False
                        End If
                        CurrentObjIndex = .RowData(Row)
                    End If
                Next Row

                .Row = -1 : .Col = -1
                .TopRow = 1
                .LeftCol = 1

            End With 'GRD_JctComposition

            'Make sure not to reset Redraw property until form is completely initialized
            If SetupOutput = False Then
                FORMOutput.GRD_JctComposition.Redraw = C1.Win.C1FlexGrid.Classic.RedrawSettings.flexRDDirect
            End If

            'Remove Composition Tab Grid is Not needed
            If NumFluidsShownInComposition = 0 Then CommonControls.RemoveTabFromTabStrip(FORMOutput.TAB_JunctionOutput, "Composition")
        End If 'NumberOfPureFluids
    End Sub

End Module
