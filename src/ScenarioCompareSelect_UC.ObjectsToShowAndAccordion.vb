' Drives the selection panels of a scenario-compare control: checkbox grids of pipes, junctions
' and general parameters, three accordion panels whose headers show selection counts, and a
' right-click menu on the scenario tree that checks related scenarios. In the pipe and junction
' grids, rows whose RowData is 0 are group header rows and other rows are object rows keyed by the
' object's Number. MouseEnterCell and BeforeMouseDown store the pointer's row, column, position
' and the header's collapsed state in fields, and the Click handlers read those fields, so those
' events must run before Click. After a check changes, the label counts are rebuilt from the grids
' by the GetNumSelectedAndTotal functions.
Imports C1.Win.C1FlexGrid

Partial Public Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    'in Pipe/Jct/General grids, all lists below have indices that are row indices (or other unique identifiers for the rows) seleced for display. these
    'selections will be made either by scenario compare mode, or by manual selection
    'in choose-params grid, the index corresponds to the row index (unique identifier for rows). the value indicates whether the row is selected for display

    Friend Enum ScenarioCompareMode
        compareModeParent
        compareModeAncestors
        compareModeSibling
        compareModeCustom
    End Enum

    Friend Enum DifferenceVisibilityEnum
        ShowDifferentParamsOnlyObjWithDifferences
        ShowDifferentParamsAlwaysShowObj
        ShowAllParamsAllObjs
        ShowAllParamsOnlyObjWithDifferences
    End Enum

    ''' <summary>
    ''' Used as the key type of GeneralParametersToShow, whose per-header counts are summed in
    ''' NumTotalParamsChosen.
    ''' </summary>
    Friend Enum GeneralPropertyHeaderEnum
        Modules
        FluidProperties
        PipeSectioning
        TransientControl
        GoalSeekControl
        Pulsation
        Forces
        SteadySolutionControl
        EnvironmentalProperties
        Cost
        Misc
    End Enum

    ''' <summary>
    ''' Each read first calls CompileAncestralDataSelectionCollections so the three collections
    ''' match the current choices, then adds up the general counts per header, the pipe parameter
    ''' count and the junction counts per junction type. Example: general headers holding 2 and 1, 4
    ''' pipe parameters and junction types holding 3 and 2 give 2+1+4+3+2 = 12.
    ''' </summary>
    Friend ReadOnly Property NumTotalParamsChosen As Integer
        Get
            Dim NumParams As Integer = 0
            CompileAncestralDataSelectionCollections()
            For Each GenHeader As GeneralPropertyHeaderEnum In GeneralParametersToShow.Keys
                NumParams += GeneralParametersToShow(GenHeader).Count
            Next
            NumParams += PipeParametersToShow.Count
            For Each JctType As JunctionTypeEnum In JctParametersToShow.Keys
                NumParams += JctParametersToShow(JctType).Count
            Next
            Return NumParams
        End Get
    End Property


#Region "Object/Param counts"

    ''' <summary>
    ''' Scans every grid row and skips header rows (RowData 0), so the total is the number of pipe
    ''' rows. Example: one header plus 5 pipe rows with 2 checked in column 0 returns (2, 5).
    ''' </summary>
    Private Function GetNumSelectedAndTotalPipes() As Tuple(Of Integer, Integer)
        Dim NumSelected As Integer = 0
        Dim TotNumObjInCmpDB As Integer = 0
        For RowIndex = 0 To GRD_ShowPipes.Rows - 1
            If GRD_ShowPipes.RowData(RowIndex) <> 0 Then 'if it is a userinput row, include it, otherwise, skip other statistics
                TotNumObjInCmpDB += 1
                If GRD_ShowPipes.GetCellCheck(RowIndex, 0) = CheckEnum.Checked Then NumSelected += 1
            End If
        Next

        Return Tuple.Create(NumSelected, TotNumObjInCmpDB)

    End Function

    ''' <summary>
    ''' Same count as for pipes, but the junction grid can hold several header rows, one per group,
    ''' and every one of them is left out of both numbers.
    ''' </summary>
    Private Function GetNumSelectedAndTotalJcts() As Tuple(Of Integer, Integer)
        Dim NumSelected As Integer = 0
        Dim TotNumObjInCmpDB As Integer = 0
        For RowIndex = 0 To GRD_ShowJcts.Rows - 1
            If GRD_ShowJcts.RowData(RowIndex) <> 0 Then 'if not header, get the count
                TotNumObjInCmpDB += 1
                If GRD_ShowJcts.GetCellCheck(RowIndex, 0) = CheckEnum.Checked Then NumSelected += 1
            End If
        Next

        Return Tuple.Create(NumSelected, TotNumObjInCmpDB)

    End Function
    ''' <summary>
    ''' Rebuilds all three "Selected: n of m" labels from the grids' current check states. Each
    ''' handler that changes checks calls it afterwards so the labels stay in step.
    ''' </summary>
    Private Sub UpdateObjectSelectionCount()
        Dim NumSelectedTotNumPipes = GetNumSelectedAndTotalPipes()
        Dim NumSelectedTotNumJcts = GetNumSelectedAndTotalJcts()
        Dim NumSelectedTotNumGen = GetNumSelectedAndTotalGeneralParams()
        LBL_PipeCount.Text = "Selected: " & NumSelectedTotNumPipes.Item1 & " of " & NumSelectedTotNumPipes.Item2
        LBL_JctCount.Text = "Selected: " & NumSelectedTotNumJcts.Item1 & " of " & NumSelectedTotNumJcts.Item2
        LBL_NumSelectedGeneral.Text = "Selected: " & NumSelectedTotNumGen.Item1 & " of " & NumSelectedTotNumGen.Item2
    End Sub

#End Region

#Region "Input parameters grid"
    ''' <summary>
    ''' The two buttons differ only in which of the first two LoadInputParameters flags is True.
    ''' </summary>
    Private Sub BTN_MDPipeParams_Click(sender As Object, e As EventArgs) Handles BTN_MDPipeParams.Click
        LoadInputParameters(True, False, False)
    End Sub
    Private Sub BTN_MDJctParams_Click(sender As Object, e As EventArgs) Handles BTN_MDJctParams.Click
        LoadInputParameters(False, True, False)
    End Sub

    ''' <summary>
    ''' Shows the selected and total counts for pipe and junction input parameters, in the same
    ''' "Selected: n of m" format as the object labels.
    ''' </summary>
    Private Sub UpdateInputSelectedText()
        Dim SelectionTuplePipes = GetNumSelectedAndTotalPipeParams()
        Dim SelectionTupleJcts = GetNumSelectedAndTotalJctParams()

        LBL_PipeInputCount.Text = "Selected: " & SelectionTuplePipes.Item1 & " of " & SelectionTuplePipes.Item2
        LBL_JctInputCount.Text = "Selected: " & SelectionTupleJcts.Item1 & " of " & SelectionTupleJcts.Item2
    End Sub

#End Region


#Region "Objects To Show (General/Pipes/Junctions) rows, cols, expand, etc."

    ''' <summary>
    ''' Focus is taken on hover alone, so no click is needed to move keyboard input away from
    ''' another control.
    ''' </summary>
    Private Sub GRD_ShowJcts_MouseEnter(sender As Object, e As EventArgs) Handles GRD_ShowJcts.MouseEnter
        GRD_ShowJcts.Focus() 'so that user can select items with spacebar
    End Sub

    Private Sub GRD_ShowPipes_MouseEnter(sender As Object, e As EventArgs) Handles GRD_ShowPipes.MouseEnter
        GRD_ShowPipes.Focus() 'so that user can select items with spacebar
    End Sub


#Region "Objects To Show - Pipe Grid"

    ''' <summary>
    ''' MouseRow_ShowPipe is the row from the last MouseEnterCell. For a header row, its collapsed
    ''' state is saved before the press, so Click can tell whether this press toggled the +/- box. X
    ''' and Y are kept for the region test at the start of Click.
    ''' </summary>
    Private Sub GRD_ShowPipes_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_ShowPipes.BeforeMouseDown
        If GRD_ShowPipes.RowData(MouseRow_ShowPipe) = 0 Then Collapsed_ShowPipes = GRD_ShowPipes.IsCollapsed(MouseRow_ShowPipe) 'for selected row record if it has the "+/-" box checked
        MouseX_ShowPipe = e.X
        MouseY_ShowPipe = e.Y
    End Sub

    ''' <summary>
    ''' Click reads these fields instead of the grid's own cursor, so they must always hold the cell
    ''' last under the pointer.
    ''' </summary>
    Private Sub GRD_ShowPipes_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ShowPipes.MouseEnterCell
        MouseCol_ShowPipe = e.Col
        MouseRow_ShowPipe = e.Row
    End Sub

    ''' <summary>
    ''' Only column 0 reacts. An object row flips its own check. A header row checks or clears every
    ''' row below it. Both paths refresh the header checkbox and then the labels.
    ''' </summary>
    Private Sub GRD_ShowPipes_Click(sender As Object, e As EventArgs) Handles GRD_ShowPipes.Click
        If Not GridClickedInValidRegion(GRD_ShowPipes, MouseX_ShowPipe, MouseY_ShowPipe) Then Exit Sub
        If MouseCol_ShowPipe = 0 Then
            ' The pipe grid has a single group header at row 0, which is why the header state is
            ' always refreshed for row 0.
            If GRD_ShowPipes.RowData(MouseRow_ShowPipe) <> 0 Then 'userinput rows only
                If GRD_ShowPipes.GetCellCheck(MouseRow_ShowPipe, 0) = CheckEnum.Checked Then
                    GRD_ShowPipes.SetCellCheck(MouseRow_ShowPipe, 0, CheckEnum.Unchecked)
                Else
                    GRD_ShowPipes.SetCellCheck(MouseRow_ShowPipe, 0, CheckEnum.Checked)
                End If
                'update header checkbox
                CheckboxGrid_SetHeaderCheckState(GRD_ShowPipes, 0, 0)
            Else '==0 AdvTreeHeaderRow
                If Collapsed_ShowPipes <> GRD_ShowPipes.IsCollapsed(MouseRow_ShowPipe) Then Exit Sub 'don't check/uncheck if the user clicked the +/- cell. otherwise, do want to allow double-click to expand/collapse all
                Dim FirstRowCheckStatus As CheckEnum = GRD_ShowPipes.GetCellCheck(MouseRow_ShowPipe, 0)
                ' Example: a grayed header (some pipes checked) or a checked header clears every
                ' pipe; an unchecked header checks every pipe.
                If FirstRowCheckStatus = CheckEnum.TSChecked Or FirstRowCheckStatus = CheckEnum.TSGrayed Then
                    ' The loop starts at row 1 and runs to the last row, so it covers every pipe
                    ' under the single header at row 0.
                    For RowN = 1 To GRD_ShowPipes.Rows - 1
                        GRD_ShowPipes.SetCellCheck(RowN, 0, CheckEnum.Unchecked)
                    Next
                Else
                    For RowN = 1 To GRD_ShowPipes.Rows - 1
                        GRD_ShowPipes.SetCellCheck(RowN, 0, CheckEnum.Checked)
                    Next
                End If
                'update header checkbox
                CheckboxGrid_SetHeaderCheckState(GRD_ShowPipes, 0, 0)
            End If
            ' Runs for both the object-row and header-row paths, but not when the +/- box was
            ' clicked, because that path exits early.
            UpdateObjectSelectionCount()
        End If

    End Sub

#End Region

#Region "Objects To Show - Junction Grid"

    ''' <summary>
    ''' Same capture as in the pipe grid. Here MouseRow_ShowJct may be any of several header rows.
    ''' </summary>
    Private Sub GRD_ShowJcts_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_ShowJcts.BeforeMouseDown
        If GRD_ShowJcts.RowData(MouseRow_ShowJct) = 0 Then Collapsed_ShowJcts = GRD_ShowJcts.IsCollapsed(MouseRow_ShowJct) 'for selected row record if it has the "+/-" box checked
        MouseX_ShowJct = e.X
        MouseY_ShowJct = e.Y
    End Sub
    ''' <summary>
    ''' Supplies the row and column that GRD_ShowJcts_Click acts on.
    ''' </summary>
    Private Sub GRD_ShowJcts_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ShowJcts.MouseEnterCell
        MouseCol_ShowJct = e.Col
        MouseRow_ShowJct = e.Row
    End Sub

    ''' <summary>
    ''' Works like the pipe grid, but the junction grid has several groups. A child toggle refreshes
    ''' only its own group's header, found by CheckboxGrid_GetGridHeaderRowFromChildRow, and a
    ''' header click affects only the rows up to the next header.
    ''' </summary>
    Private Sub GRD_ShowJcts_Click(sender As Object, e As EventArgs) Handles GRD_ShowJcts.Click
        If Not GridClickedInValidRegion(GRD_ShowJcts, MouseX_ShowJct, MouseY_ShowJct) Then Exit Sub
        If MouseCol_ShowJct = 0 Then

            ' Nonzero RowData marks a junction row; 0 marks a group header.
            If GRD_ShowJcts.RowData(MouseRow_ShowJct) <> 0 Then
                If GRD_ShowJcts.GetCellCheck(MouseRow_ShowJct, 0) = CheckEnum.Checked Then
                    GRD_ShowJcts.SetCellCheck(MouseRow_ShowJct, 0, CheckEnum.Unchecked)
                Else
                    GRD_ShowJcts.SetCellCheck(MouseRow_ShowJct, 0, CheckEnum.Checked)
                End If
                'update header checkbox
                CheckboxGrid_SetHeaderCheckState(GRD_ShowJcts, CheckboxGrid_GetGridHeaderRowFromChildRow(GRD_ShowJcts, MouseRow_ShowJct, 0), 0)
            Else '==0 AdvTreeHeaderRow
                If Collapsed_ShowJcts <> GRD_ShowJcts.IsCollapsed(MouseRow_ShowJct) Then Exit Sub 'don't check/uncheck if the user clicked the +/- cell. otherwise, do want to allow double-click to expand/collapse all
                Dim FirstRowCheckStatus As CheckEnum = GRD_ShowJcts.GetCellCheck(MouseRow_ShowJct, 0)
                If FirstRowCheckStatus = CheckEnum.TSChecked Or FirstRowCheckStatus = CheckEnum.TSGrayed Then
                    ' Walks down from the clicked header and stops at the next header or the
                    ' grid's end. Example: with headers at rows 0 and 4, clicking row 0 changes
                    ' only rows 1 to 3.
                    For RowN = MouseRow_ShowJct + 1 To GRD_ShowJcts.Rows - 1
                        If GRD_ShowJcts.RowData(RowN) = 0 Then Exit For 'if the next header row, you are done
                        GRD_ShowJcts.SetCellCheck(RowN, 0, CheckEnum.Unchecked)
                    Next
                Else
                    ' Uses the same bounds as the unchecking loop, so checking also stays inside
                    ' the clicked group.
                    For RowN = MouseRow_ShowJct + 1 To GRD_ShowJcts.Rows - 1
                        If GRD_ShowJcts.RowData(RowN) = 0 Then Exit For
                        GRD_ShowJcts.SetCellCheck(RowN, 0, CheckEnum.Checked)
                    Next
                End If
                'update header checkbox
                CheckboxGrid_SetHeaderCheckState(GRD_ShowJcts, MouseRow_ShowJct, 0)
            End If
            ' Refreshes the labels after either a single toggle or a whole-group change.
            UpdateObjectSelectionCount()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each expand/collapse option passes column 0, the checkbox column, to the shared CheckboxGrid
    ''' helpers. Only the display changes, so no counts are refreshed.
    ''' </summary>
    Private Sub OPT_ShowPipes_ExpandAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowPipes_ExpandAll.CheckedChanged
        CheckboxGrid_ExpandAll(GRD_ShowPipes, 0)
    End Sub

    Private Sub OPT_ShowPipes_ExpandSelected_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowPipes_ExpandSelected.CheckedChanged
        CheckboxGrid_ExpandSelected(GRD_ShowPipes, 0)
    End Sub

    Private Sub OPT_ShowPipes_CollapseAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowPipes_CollapseAll.CheckedChanged
        CheckboxGrid_CollapseAll(GRD_ShowPipes, 0)
    End Sub

    ''' <summary>
    ''' Same three options for the junction grid, which has several groups that expand or collapse
    ''' together.
    ''' </summary>
    Private Sub OPT_ShowJcts_ExpandAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowJcts_ExpandAll.CheckedChanged
        CheckboxGrid_ExpandAll(GRD_ShowJcts, 0)
    End Sub

    Private Sub OPT_ShowJcts_ExpandSelected_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowJcts_ExpandSelected.CheckedChanged
        CheckboxGrid_ExpandSelected(GRD_ShowJcts, 0)
    End Sub

    Private Sub OPT_ShowJcts_CollapseAll_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ShowJcts_CollapseAll.CheckedChanged
        CheckboxGrid_CollapseAll(GRD_ShowJcts, 0)
    End Sub

#End Region


#Region "Manual Selection of objects/params - General params"


    ''' <summary>
    ''' The select-all, none and invert buttons change the general grid's checks through the shared
    ''' helpers, then refresh the labels so the general count matches the grid.
    ''' </summary>
    Private Sub BTN_SelectAll_General_Click(sender As Object, e As EventArgs) Handles BTN_SelectAll_General.Click
        CheckboxGrid_SelectAll(GRD_General, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectNone_General_Click(sender As Object, e As EventArgs) Handles BTN_SelectNone_General.Click
        CheckboxGrid_SelectNone(GRD_General, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectInvert_General_Click(sender As Object, e As EventArgs) Handles BTN_SelectInvert_General.Click
        CheckboxGrid_SelectInvert(GRD_General, 0)
        UpdateObjectSelectionCount()
    End Sub

    ''' <summary>
    ''' The expand options only change row visibility, so unlike the select buttons they do not
    ''' refresh the counts.
    ''' </summary>
    Private Sub OPT_ExpandAll_General_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ExpandAll_General.CheckedChanged
        CheckboxGrid_ExpandAll(GRD_General, 0)
    End Sub

    Private Sub OPT_ExpandSelected_General_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ExpandSelected_General.CheckedChanged
        CheckboxGrid_ExpandSelected(GRD_General, 0)

    End Sub

    Private Sub OPT_CollapseAll_General_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CollapseAll_General.CheckedChanged
        CheckboxGrid_CollapseAll(GRD_General, 0)
    End Sub


#End Region

#Region "Shared subroutines for checking objects and params by scenario compare"

    ''' <summary>
    ''' Converts the PipeObj index to its Number, then sets the check on every row whose RowData
    ''' equals that Number. True checks and False unchecks. If no row matches, nothing changes. The
    ''' header checkbox and the labels are not refreshed here.
    ''' </summary>
    Private Sub SelectPipeIndexInGrid(PipeIndex As Integer, State As Boolean) 'State - 0 means unchecked and 1 is checked
        Dim PipeNumber As Integer = PipeObj(PipeIndex).Number
        ' Starts at row 1, so the header at row 0 is never matched.
        For RowN = 1 To GRD_ShowPipes.Rows - 1
            If GRD_ShowPipes.RowData(RowN) = PipeNumber Then
                GRD_ShowPipes.SetCellCheck(RowN, 0, If(State, CheckEnum.Checked, CheckEnum.Unchecked))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Junction version of SelectPipeIndexInGrid. Header rows hold RowData 0, and the loop starts
    ''' at row 1.
    ''' </summary>
    Private Sub SelectJctIndexInGrid(JctIndex As Integer, State As Boolean) 'State - 0 means unchecked and 1 is checked
        Dim JctNumber As Integer = JctObj(JctIndex).Number
        For RowN = 1 To GRD_ShowJcts.Rows - 1
            If GRD_ShowJcts.RowData(RowN) = JctNumber Then
                GRD_ShowJcts.SetCellCheck(RowN, 0, If(State, CheckEnum.Checked, CheckEnum.Unchecked))
            End If
        Next
    End Sub

#End Region

#Region "Accordion Menu- Choose Input Parameters"

    ' kepps track to make sure the other two accordions are closed before opening the one clicked on
    Private Sub ACC_PipeJctProps_Click(sender As Object, e As EventArgs) Handles ACC_PipeJctProps.Click
        ' Indices 0, 1 and 2 stand for ACC_PipeJctProps, ACC_GenProps and ACC_PipesJctsToShow in
        ' SetAccordionHeaderTexts. The other panel that is expanded is passed as closing, and -1
        ' means none is. Not Expanded is passed as "opening", so the code treats Expanded as the
        ' state before this click takes effect.
        Dim ClosingAccordion As Integer
        If ACC_GenProps.Expanded Then
            ClosingAccordion = 1
        ElseIf ACC_PipesJctsToShow.Expanded Then
            ClosingAccordion = 2
        Else
            ClosingAccordion = -1
        End If
        SetAccordionHeaderTexts(0, Not ACC_PipeJctProps.Expanded, ClosingAccordion)
    End Sub
    ''' <summary>
    ''' Same as the pipe/junction properties handler, with this panel as index 1.
    ''' </summary>
    Private Sub ACC_GenProps_Click(sender As Object, e As EventArgs) Handles ACC_GenProps.Click
        Dim ClosingAccordion As Integer
        If ACC_PipeJctProps.Expanded Then
            ClosingAccordion = 0
        ElseIf ACC_PipesJctsToShow.Expanded Then
            ClosingAccordion = 2
        Else
            ClosingAccordion = -1
        End If
        SetAccordionHeaderTexts(1, Not ACC_GenProps.Expanded, ClosingAccordion)
    End Sub
    ''' <summary>
    ''' Same pattern, with this panel as index 2.
    ''' </summary>
    Private Sub ACC_PipesJctsToShow_Click(sender As Object, e As EventArgs) Handles ACC_PipesJctsToShow.Click
        Dim ClosingAccordion As Integer
        If ACC_PipeJctProps.Expanded Then
            ClosingAccordion = 0
        ElseIf ACC_GenProps.Expanded Then
            ClosingAccordion = 1
        Else
            ClosingAccordion = -1
        End If
        SetAccordionHeaderTexts(2, Not ACC_PipesJctsToShow.Expanded, ClosingAccordion)
    End Sub

    ''' <summary>
    ''' For each panel, works out whether it will be open after the click. The clicked panel follows
    ''' ActivatingAccordionIsOpening, the closing panel counts as closed, and any other panel keeps
    ''' its current Expanded. Open panels show a plain title and closed ones show counts. Example:
    ''' opening 1 while 0 closes gives "Select Pipe and Junction Properties (2 of 10  pipe
    ''' properties, 3 of 8 junction properties)" and a plain general title.
    ''' </summary>
    Private Sub SetAccordionHeaderTexts(ActivatingAccordion As Integer, ActivatingAccordionIsOpening As Boolean, ClosingAccordion As Integer)
        Dim GetMainString As Boolean = False
        Dim GetDescriptionString As Boolean = False
        Dim GetGeneralString As Boolean = False

        'get main string
        If ActivatingAccordion = 0 Then
            ' The clicked panel's new state comes from the flag, because its Expanded value has
            ' not changed yet.
            If ActivatingAccordionIsOpening Then
                GetMainString = True
            Else
                GetMainString = False
            End If
        ElseIf ClosingAccordion = 0 Then
            GetMainString = False
        Else
            ' A panel that is neither clicked nor closing keeps whatever state it has now.
            If ACC_PipeJctProps.Expanded Then
                GetMainString = True
            Else
                GetMainString = False
            End If
        End If
        If GetMainString Then
            ACC_PipeJctProps.Text = "Select Pipe and Junction Properties"
        Else
            'get main type and refresh for each accordion
            Dim NumSelectedTotalParamsTuplePipe As Tuple(Of Integer, Integer) = GetNumSelectedAndTotalPipeParams()
            ' The counts are computed only when the header needs them, that is, when the panel
            ' will be shut.
            Dim NumSelectedTotalParamsTupleJct As Tuple(Of Integer, Integer) = GetNumSelectedAndTotalJctParams()

            ACC_PipeJctProps.Text = "Select Pipe and Junction Properties (" & NumSelectedTotalParamsTuplePipe.Item1 & " of " & NumSelectedTotalParamsTuplePipe.Item2 & _
                "  pipe properties, " & NumSelectedTotalParamsTupleJct.Item1 & " of " & NumSelectedTotalParamsTupleJct.Item2 & " junction properties)"
        End If

        'general
        If ActivatingAccordion = 1 Then
            If ActivatingAccordionIsOpening Then
                GetGeneralString = True
            Else
                GetGeneralString = False
            End If
        ElseIf ClosingAccordion = 1 Then
            GetGeneralString = False
        Else
            If ACC_GenProps.Expanded Then
                GetGeneralString = True
            Else
                GetGeneralString = False
            End If
        End If
        If GetGeneralString Then
            ACC_GenProps.Text = "Select General Properties"
        Else
            'get main type and refresh for each accordion
            Dim NumSelectedTotalParamsTupleGeneral As Tuple(Of Integer, Integer) = GetNumSelectedAndTotalGeneralParams()

            ' Example: 4 of 20 general parameters checked gives "Select General Properties (4 of
            ' 20)".
            ACC_GenProps.Text = "Select General Properties (" & NumSelectedTotalParamsTupleGeneral.Item1 & " of " & NumSelectedTotalParamsTupleGeneral.Item2 & ")"
        End If
        'objects
        If ActivatingAccordion = 2 Then
            If ActivatingAccordionIsOpening Then
                GetDescriptionString = True
            Else
                GetDescriptionString = False
            End If
        ElseIf ClosingAccordion = 2 Then
            GetDescriptionString = False
        Else
            If ACC_PipesJctsToShow.Expanded Then
                GetDescriptionString = True
            Else
                GetDescriptionString = False
            End If
        End If
        If GetDescriptionString Then
            ACC_PipesJctsToShow.Text = "Select Pipes and Junctions"
        Else
            'get main type and refresh for each accordion
            Dim NumSelectedTotalObjTuplePipe As Tuple(Of Integer, Integer) = GetNumSelectedAndTotalPipes()
            ' These are the same counts that feed LBL_PipeCount and LBL_JctCount, so a collapsed
            ' header matches the labels inside it.
            Dim NumSelectedTotalObjTupleJct As Tuple(Of Integer, Integer) = GetNumSelectedAndTotalJcts()

            ACC_PipesJctsToShow.Text = "Select Pipes and Junctions (" & NumSelectedTotalObjTuplePipe.Item1 & " of " & NumSelectedTotalObjTuplePipe.Item2 & _
            "  pipes, " & NumSelectedTotalObjTupleJct.Item1 & " of " & NumSelectedTotalObjTupleJct.Item2 & " junctions)"
        End If
    End Sub

#End Region


#Region "Manual Selection - Scenarios (tvwScenList)"

    ''' <summary>
    ''' Only right clicks are handled. The node under the pointer becomes the selected node and gets
    ''' the menu attached, so the menu acts on that node, and the menu items are enabled to fit it.
    ''' </summary>
    Private Sub TVW_ScenList_MouseDown(sender As Object, e As MouseEventArgs) Handles TVW_ScenList.MouseDown
        ' If the click was a right click.
        If e.Button <> MouseButtons.Right Then
            Exit Sub
        End If
        ' Get the node (if any) where the mouse was clicked.
        Dim nodFound As TreeNode = TVW_ScenList.GetNodeAt(e.X, e.Y)
        ' A right click on empty tree space does nothing and leaves the selection unchanged.
        If nodFound Is Nothing Then
            Exit Sub
        End If

        ' Make this node the selected node.
        TVW_ScenList.SelectedNode = nodFound
        ' Show the context menu for the clicked node.
        TVW_ScenList.SelectedNode.ContextMenuStrip = mSelectScenarios

        SetupSelectionMenuCommands()
    End Sub

    ''' <summary>
    ''' Resets the item texts, then enables each item from the selected scenario's relations. A
    ''' scenario whose Parent is "" loses Ancestors and Parent. Without hierarchy entries, it loses
    ''' Descendants and Children, and Branch then follows Parent. Siblings needs at least one
    ''' sibling.
    ''' </summary>
    Private Sub SetupSelectionMenuCommands()
        Dim name As String = Me.TVW_ScenList.SelectedNode.Name
        Dim iScenario As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(Me.TVW_ScenList.SelectedNode.Tag)

        'update commands
        cSelectAncestors.Text = "Select Ancestor(s)"
        cSelectBranch.Text = "Select Branch"
        cSelectDescendants.Text = "Select Descendant(s)"
        cSelectParent.Text = "Select Parent"
        cSelectSiblings.Text = "Select Sibling(s)"
        cSelectChildren.Text = "Select Children"
        ' Parent is an empty string for a scenario with no parent, which is what this test checks.
        If ComponentData.ScenarioMgr.Scenario(iScenario).Parent = "" Then
            'disable ancestors, nearest parent
            cSelectAncestors.Enabled = False
            cSelectParent.Enabled = False
        Else
            cSelectAncestors.Enabled = True
            cSelectParent.Enabled = True
        End If
        If ComponentData.ScenarioMgr.GetScenarioHierarchyDictionary(Me.TVW_ScenList.SelectedNode.Tag).Count > 0 Then
            'if has children, you can select all the descendants
            cSelectDescendants.Enabled = True
            cSelectBranch.Enabled = True
            cSelectChildren.Enabled = True
        Else
            cSelectDescendants.Enabled = False
            ' With no descendants, Branch is still enabled if the scenario has a parent, because a
            ' branch can then be made from ancestors alone.
            cSelectBranch.Enabled = cSelectParent.Enabled
            cSelectChildren.Enabled = False
        End If
        Dim SiblingsDict As Dictionary(Of Integer, String) = ComponentData.ScenarioMgr.GetScenarioSiblingsDictionary(iScenario, False)
        If SiblingsDict.Count = 0 Then
            cSelectSiblings.Enabled = False
        Else
            cSelectSiblings.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Name. Ancestors and Parent also check the selected node
    ''' itself. Branch combines ancestors with descendants. Only Siblings calls
    ''' DetermineNewModeAfterTreeCheck afterwards.
    ''' </summary>
    Private Sub mSelectScenarios_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mSelectScenarios.ItemClicked
        Dim name As String = e.ClickedItem.Name
        If name = cSelectAncestors.Name Then
            Me.TVW_ScenList.SelectedNode.Checked = True
            SelectAllAncestors(ComponentData.ScenarioMgr.GetScenarioIndex(Me.TVW_ScenList.SelectedNode.Tag))

        ElseIf name = cSelectBranch.Name Then
            SelectAllAncestors(ComponentData.ScenarioMgr.GetScenarioIndex(Me.TVW_ScenList.SelectedNode.Tag))
            CheckAllDescendants(Me.TVW_ScenList.SelectedNode)


        ElseIf name = cSelectDescendants.Name Then
            CheckAllDescendants(Me.TVW_ScenList.SelectedNode)
        ElseIf name = cSelectParent.Name Then
            Me.TVW_ScenList.SelectedNode.Checked = True
            SelectAncestor(ComponentData.ScenarioMgr.GetScenarioIndex(Me.TVW_ScenList.SelectedNode.Tag))
        ElseIf name = cSelectSiblings.Name Then
            ' The False flag is passed as it stands to SetTreeToSiblingCompare, and the mode is
            ' re-derived only after the tree has been rechecked.
            SetTreeToSiblingCompare(ComponentData.ScenarioMgr.GetScenarioIndex(Me.TVW_ScenList.SelectedNode.Tag), False)
            DetermineNewModeAfterTreeCheck()
        ElseIf name = cSelectChildren.Name Then
            SelectChildren(ComponentData.ScenarioMgr.GetScenarioIndex(Me.TVW_ScenList.SelectedNode.Tag))
        End If

    End Sub

    ''' <summary>
    ''' Recursive. Each step checks the parent of iScenario, then repeats with that parent's index,
    ''' so the whole chain up to the root gets checked. It stops when the index is 0 or below, so it
    ''' ends only when GetScenarioIndex returns such a value for a missing parent.
    ''' </summary>
    Private Sub SelectAllAncestors(ByVal iScenario As Integer)
        If iScenario > 0 Then
            SelectAncestor(iScenario)
            SelectAllAncestors(ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iScenario).Parent))
        End If
    End Sub

    ''' <summary>
    ''' Looks up the parent by its stored path and, when the index is positive, checks the tree node
    ''' found under the root node by name and full path.
    ''' </summary>
    Private Sub SelectAncestor(ByVal iScenario As Integer)
        Dim iAncestor As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iScenario).Parent)
        If iAncestor > 0 Then FindAndCheckNode(Me.TVW_ScenList.Nodes.Item(RootNodeKey), ComponentData.ScenarioMgr.Scenario(iAncestor).Name, ComponentData.ScenarioMgr.Scenario(iAncestor).FullPath)
    End Sub
    ''' <summary>
    ''' Checks the parent's own node, then every scenario whose Parent equals the parent's FullPath.
    ''' That gives direct children only, not grandchildren.
    ''' </summary>
    Private Sub SelectChildren(ByVal iParentScenario As Integer)
        FindAndCheckNode(Me.TVW_ScenList.Nodes.Item(RootNodeKey), ComponentData.ScenarioMgr.Scenario(iParentScenario).Name, ComponentData.ScenarioMgr.Scenario(iParentScenario).FullPath)
        Dim NumScenarios As Integer = ComponentData.ScenarioMgr.NumScenarios
        ' Scenario indices run from 1 to NumScenarios, so this scans every scenario once.
        For iScen = 1 To NumScenarios
            If ComponentData.ScenarioMgr.Scenario(iScen).Parent = ComponentData.ScenarioMgr.Scenario(iParentScenario).FullPath Then
                FindAndCheckNode(Me.TVW_ScenList.Nodes.Item(RootNodeKey), ComponentData.ScenarioMgr.Scenario(iScen).Name, ComponentData.ScenarioMgr.Scenario(iScen).FullPath)
            End If
        Next
    End Sub

#End Region

End Class
