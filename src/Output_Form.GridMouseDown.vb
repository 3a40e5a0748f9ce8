Partial Class Output_Form
    Inherits System.Windows.Forms.Form

#Region "MouseDown And RightClick - generic routine for both popups and surface"
    ''' <summary>
    ''' Shared MouseDown handler for every result grid. It records the clicked cell, hides the note
    ''' items, and on a right click selects the clicked region and shows mQuickGraphUnits set up for
    ''' the grid's tab and type. It returns the grid, or Nothing when sender is not an RENVEVIAGrid, when
    ''' FORMOutput.Popup is -1, or when a summary column maps to no parameter (each Exit Function
    ''' leaves the default return value).
    ''' </summary>
    Private Function Global_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) As RENVEVIAGrid
        'Control has been clicked.
        If Not (TypeOf (sender) Is RENVEVIAGrid) Then Exit Function
        Dim GridWithClick As RENVEVIAGrid = sender 'make the control more specific
        ' This is the click offset by the grid's Left and Top. For example, a click at (10,5) on a
        ' grid at (100,40) gives (110,45). Every menu Show below uses it.
        Dim TestPoint As Point = New Point(e.X + GridWithClick.Left, e.Y + GridWithClick.Top)
        GridWithClick.Focus()
        ' The press-time cell is captured before any Select call. Later tests and
        ' CreateRightClickMenu read MouseDownRow and MouseDownCol rather than the current cursor.
        GridWithClick.MouseDownRow = GridWithClick.MouseRow
        GridWithClick.MouseDownCol = GridWithClick.MouseCol
        ' The note items are hidden on every mouse down, before the popup check, so they stay
        ' hidden even with popups off or on a non-right click.
        mNoteAdd.Visible = False
        mNoteEdit.Visible = False
        mNoteCopy.Visible = False
        mNoteDelete.Visible = False
        mNoteSep.Visible = False

        ' A Popup value of -1 turns off all popups. Callers that use the returned grid must test
        ' Popup first.
        If FORMOutput.Popup = -1 Then Exit Function 'user does not want popups
        Dim mnuChangeUnit As System.Windows.Forms.ToolStripItem

        ' Only the right button builds a menu. Other buttons return the grid after recording the
        ' clicked cell.
        If Not e.Button = System.Windows.Forms.MouseButtons.Right Then GoTo right_mouse_end

        'There is a stupid bug somewhere in grid that causes selection to change position!!!!
        Dim TopRow As Integer = GridWithClick.TopRow
        If GridWithClick.MouseCol = 0 And GridWithClick.MouseRow = 0 Then 'select all cells
            GridWithClick.Select(1, 1, GridWithClick.Rows - 1, GridWithClick.Cols - 1)
            GridWithClick.TopRow = TopRow
        ElseIf GridWithClick.MouseCol = 0 And GridWithClick.MouseRow > 0 Then 'one full row
            GridWithClick.Select(GridWithClick.MouseRow, 1, GridWithClick.MouseRow, GridWithClick.Cols - 1)
            GridWithClick.TopRow = TopRow
        ElseIf GridWithClick.MouseCol > 0 And GridWithClick.MouseRow = 0 Then 'full column
            GridWithClick.Select(1, GridWithClick.MouseCol, GridWithClick.Rows - 1, GridWithClick.MouseCol)
            GridWithClick.TopRow = TopRow
        Else
            GridWithClick.Col = GridWithClick.MouseCol 'Select the cell as well
            GridWithClick.Row = GridWithClick.MouseRow 'Select the cell as well
        End If
        ' The sort item reads the target grid from this Tag.
        mSort.Tag = GridWithClick 'flag that data needs to be sorted for both summary and transient
        '5.0.0 add 102 This routine is used for both the Transient and Summary data.
        '5.0.0 add 209 R4767 Need to make sure units selected on sr summary update all sections of transient (if sr sum change method opened).
        For Each mnuChangeUnit In mQuickGraphUnits.Items
            mnuChangeUnit.Visible = False
        Next
        '5.0.0 add 171 Add Right-click properties option on component output table
        Dim ParentTab As String = GridWithClick.Parent.Parent.Parent.Name
        Select Case ParentTab
            Case "P1"   'Junction Output
                mProperties.Tag = "J"
            Case "P2"   'Pipe Output
                mProperties.Tag = "P"
                GoTo HandlePipe
            Case "P3"   'Other Outputs
                mProperties.Tag = "J"   '5.0.2 R4927 Access Junction properties wrong tabs for other outputs
                GoTo HandleJunction
            Case Else
                GoTo right_mouse_end
        End Select

        '9.1.2 add 512 Does user want to QuickGraph Force data
        Dim bShowQuickGraphForce As Boolean = False
        Dim bShowPopup As Boolean = True
        Dim bShowQuickGraph As Boolean
        Dim bEnableCosting As Boolean = False
        Dim JctNum As Integer
        ' The cost report uses "CR" only for a corner click. That click also sets bEnableCosting,
        ' which turns on the spreadsheet link items further down.
        If GridWithClick.Name = GRD_CostReport.Name Then  ' flag if in covering mode
            If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                ' The region mapping is the same in every branch: row header gives "Row", column
                ' header "Column", corner "Table", a single data cell "Cell", and any wider
                ' selection "Copy". Only the second argument changes with the grid.
                CreateRightClickMenu("Row", "J", GridWithClick, e.Location)
            ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                CreateRightClickMenu("Column", "J", GridWithClick, e.Location)
            ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                CreateRightClickMenu("Table", "CR", GridWithClick, e.Location)
                bEnableCosting = True
            ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                CreateRightClickMenu("Cell", "J", GridWithClick, e.Location)
                '5.0.0 add 171 Add Right-click properties option on component output table
            Else
                CreateRightClickMenu("Copy", "J", GridWithClick, e.Location)
            End If
        Else
            ' ShowResultsDiagCol supplies the column offset used for the pump summary grid below.
            JctNum = ComponentData.OutputData.ShowResultsDiagCol
            If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                CreateRightClickMenu("Row", "J", GridWithClick, e.Location)
            ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                CreateRightClickMenu("Column", "J", GridWithClick, e.Location)
            ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                CreateRightClickMenu("Table", "J", GridWithClick, e.Location)
                '5.0.0 add 171 Add Right-click properties option on component output table
            ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                CreateRightClickMenu("Cell", "J", GridWithClick, e.Location)
            Else
                CreateRightClickMenu("Copy", "J", GridWithClick, e.Location)
            End If
        End If

        ' Grids that are not SummaryGrid get a fixed menu with no quick graph or unit change. Sort
        ' and the copy separator appear only from the header row.
        If Not (TypeOf (GridWithClick) Is SummaryGrid) Then
            '9.1.2 add 512
            mQuickGraph.Visible = False
            mChangeUnits.Visible = False
            MSortSep.Visible = False
            If GridWithClick.MouseDownRow = 0 Then
                mSort.Visible = True
            Else
                mSort.Visible = False
            End If

            mDiagSep.Visible = False
            mPipeHxResultsDiagram.Visible = False
            mPumpResultsDiagram.Visible = False
            mValveResultsDiagram.Visible = False
            ' The spreadsheet link items show for GSC goals column 7 and GSC variables column 4,
            ' or the row-header column of either grid. The separator shows only on header-row
            ' clicks.
            If (GridWithClick.Name = GRD_GSCGoals.Name And (GridWithClick.Col = 7 Or GridWithClick.MouseDownCol = 0)) Or (GridWithClick.Name = GRD_GSCVariables.Name And (GridWithClick.Col = 4 Or GridWithClick.MouseDownCol = 0)) Then
                If GridWithClick.MouseDownRow = 0 Then
                    mExcelSep.Visible = True
                Else
                    mExcelSep.Visible = False
                End If
                mExcelLinkAdd.Visible = True
                mExcelManage.Visible = True
            ElseIf GridWithClick.Name = GRD_CostReport.Name And bEnableCosting Then
                mExcelSep.Visible = True
                mExcelLinkAdd.Visible = True
                mExcelManage.Visible = True
            Else
                mExcelSep.Visible = False
                mExcelLinkAdd.Visible = False
                mExcelManage.Visible = False
            End If
            mSepDA.Visible = False
            mCreateDesignAlert.Visible = False
            mSepFind.Visible = False
            mFindOnWorkspace.Visible = False
            If GridWithClick.MouseDownRow = 0 Then
                mCopySep.Visible = True
            ElseIf (GridWithClick.Name = GRD_GSCGoals.Name And (GridWithClick.Col = 7 Or GridWithClick.MouseDownCol = 0)) Or _
                (GridWithClick.Name = GRD_GSCVariables.Name And (GridWithClick.Col = 4 Or GridWithClick.MouseDownCol = 0)) Then
                mCopySep.Visible = True
            Else
                mCopySep.Visible = False
            End If
            mCopy.Visible = True
            mPropertiesSep.Visible = False
            mProperties.Visible = False

            ' Exiting here keeps the summary-grid code below from running for plain grids.
            mQuickGraphUnits.Show(GridWithClick, TestPoint)
            Exit Function
        End If

        'This is a summary grid with right mouse click
        Dim dm As SummaryGrid = GridWithClick
        '9.1.2 add 512
        mPumpResultsDiagram.Visible = False
        mPipeHxResultsDiagram.Visible = False
        Dim OutputStartColIndex As Integer
        Dim ComponentType As ComponentData.objtypesEnum
        ' SummaryGridIndex 1 to 8 alternates summary (odd) and transient (even) grids for pump,
        ' valve, heat exchanger and tank. Any other index shows the menu with only the items set
        ' above.
        Select Case dm.SummaryGridIndex
            Case 1 To 8
                Select Case dm.SummaryGridIndex
                    Case 1
                        ComponentType = ComponentData.objtypesEnum.objtypePumpSummary
                        '9.1.2 add 512
                        If GridWithClick.MouseDownRow > 0 Then
                            mPumpResultsDiagram.Visible = True
                            mExcelSep.Visible = True
                            mPumpResultsDiagram.Text = "Compressor/Fan Results Diagram..."
                        Else
                            mPumpResultsDiagram.Visible = False
                        End If
                        bShowQuickGraphForce = True
                    Case 2
                        ComponentType = ComponentData.objtypesEnum.objtypePumpTransient
                    Case 3
                        ComponentType = ComponentData.objtypesEnum.objtypeValveSummary
                    Case 4
                        ComponentType = ComponentData.objtypesEnum.objtypeValveTransient
                    Case 5
                        ComponentType = ComponentData.objtypesEnum.objtypeHexSummary
                    Case 6
                        ComponentType = ComponentData.objtypesEnum.objtypeHexTransient
                    Case 7
                        ComponentType = ComponentData.objtypesEnum.objtypeTankSummary
                    Case 8
                        ComponentType = ComponentData.objtypesEnum.objtypeTankTransient
                End Select
                'Get the component number if it is in the Component column
                Dim SSIND As Integer
                ' Row-header clicks skip the parameter lookup, so change units and quick graph
                ' stay as set above.
                If GridWithClick.MouseDownCol = 0 And GridWithClick.MouseDownRow > 0 Then 'Component Number
                    SSIND = JctObj(Junction_Mod.GridPipeNumber(GridWithClick, e.Y)).Number
                Else
                    Dim CompNum As Integer
                    FORMOutput.QuickGrid = GridWithClick
                    CompNum = Junction_Mod.GridPipeNumber(GridWithClick, e.Y)
                    Dim i As Integer
                    ' If SetupQuickGraph returns False, no unit or graph items are adjusted and
                    ' the menu still shows.
                    If FORMOutput.SetupQuickGraph(GridWithClick, ComponentType, CompNum) Then
                        OutputStartColIndex = FORMOutput.QuickGrid.MouseDownCol
                        Select Case dm.SummaryGridIndex
                            Case 1
                                ' The pump summary grid's parameter columns are offset by JctNum.
                                ' For example, clicked column 5 with JctNum 2 looks up parameter
                                ' column 3. The other grids use the clicked column directly.
                                i = FORMOutput.GetOutputParameterIndex(ComponentType, OutputStartColIndex - JctNum)
                            Case Else
                                i = FORMOutput.GetOutputParameterIndex(ComponentType, OutputStartColIndex)
                        End Select
                        ' A parameter index of -1 means the column holds no output parameter. The
                        ' function exits here without showing any menu and returns Nothing.
                        If i = -1 Then Exit Function
                        '5.0.0 add 171 Add Right-click properties option on component output table
                        Select Case dm.SummaryGridIndex
                            ' Summary grids decide unit changes by UsesUnits, transient grids by
                            ' TextOnlyOutput.
                            Case 1
                                '5.0.7 add 442 Disable pump spd/dia units on pump summary grids for variable compressors.
                                If ComponentData.PumpSumOutputParams(i).UsesUnits = False Then bShowPopup = False
                            Case 2
                                If ComponentData.PumpTransSumOutputParams(i).TextOnlyOutput Then bShowPopup = False
                            Case 3
                                If ComponentData.ValveSumOutputParams(i).UsesUnits = False Then bShowPopup = False
                            Case 4
                                If ComponentData.ValveTransSumOutputParams(i).TextOnlyOutput Then bShowPopup = False
                            Case 5
                                If ComponentData.HexSumOutputParams(i).UsesUnits = False Then bShowPopup = False
                            Case 6
                                If ComponentData.HexTransSumOutputParams(i).TextOnlyOutput Then bShowPopup = False
                            Case 7
                                If ComponentData.TankSumOutputParams(i).UsesUnits = False Then bShowPopup = False
                            Case 8
                                If ComponentData.TankTransSumOutputParams(i).TextOnlyOutput Then bShowPopup = False
                        End Select
                        ' Change units is offered only from the header row, and only when the
                        ' parameter has units.
                        If bShowPopup Then
                            If GridWithClick.MouseDownRow = 0 Then
                                mChangeUnits.Visible = True
                            Else
                                mChangeUnits.Visible = False
                            End If
                        Else
                            mChangeUnits.Visible = False
                        End If
                        '9.1.2 add 512
                        Select Case dm.SummaryGridIndex
                            ' Quick graph is offered only on the transient grids.
                            Case 1, 3, 5, 7
                                mQuickGraph.Visible = False
                                bShowQuickGraph = False
                            Case 2, 4, 6, 8
                                mQuickGraph.Visible = True
                                mExcelSep.Visible = True
                                bShowQuickGraph = True
                        End Select
                    End If
                End If
        End Select

        mQuickGraphUnits.Show(GridWithClick, TestPoint)
        GoTo right_mouse_end

HandlePipe:
        '6.0.0 add 430 Add right-click properties to quick graph popup. Change formatting to 4 indentation.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Tags are matched by substring, so the order of these tests decides which menu a grid
            ' gets. "Transient Max/Min" is tested first so a tag containing both texts gets "TMM".
            ' Every grid reaching here needs a non-Nothing Tag, or ToString throws.
            If GridWithClick.Tag.ToString.Contains("Transient Max/Min") Then
                '7.0.10 add 485. Add ability to set min/max parameters as initial parameters.
                '8.0.0 add 492
                If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Row", "TMM", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                    CreateRightClickMenu("Column", "TMM", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Table", "TMM", GridWithClick, e.Location)
                    '8.0.0 add 492
                ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                    CreateRightClickMenu("Cell", "TMM", GridWithClick, e.Location)
                Else
                    CreateRightClickMenu("Copy", "P", GridWithClick, e.Location)
                End If
            ElseIf GridWithClick.Tag.ToString.Contains("Pipe Transient") Then
                '8.0.0 add 492
                If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Row", "TO", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                    CreateRightClickMenu("Column", "TO", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Table", "TO", GridWithClick, e.Location)
                    '8.0.0 add 492
                ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                    CreateRightClickMenu("Cell", "TO", GridWithClick, e.Location)
                Else
                    CreateRightClickMenu("Copy", "TO", GridWithClick, e.Location)
                End If
            ElseIf GridWithClick.Tag.ToString.Contains("Force Summary") Then
                '8.0.0 add 492
                If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Row", "F", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                    CreateRightClickMenu("Column", "F", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Table", "F", GridWithClick, e.Location)
                    '8.0.0 add 492
                ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                    CreateRightClickMenu("Cell", "F", GridWithClick, e.Location)
                Else
                    CreateRightClickMenu("Copy", "F", GridWithClick, e.Location)
                End If
            Else
                '7.0.10 add 485. Add ability to set min/max parameters as initial parameters.
                '8.0.0 add 492
                If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Row", "P", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                    CreateRightClickMenu("Column", "P", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Table", "P", GridWithClick, e.Location)
                    '8.0.0 add 492
                ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                    CreateRightClickMenu("Cell", "P", GridWithClick, e.Location)
                Else
                    CreateRightClickMenu("Copy", "P", GridWithClick, e.Location)
                End If
            End If
        End If
        ' The pipe heat transfer grid overrides what CreateRightClickMenu set. Change units and
        ' sort come only from the header row, and the results diagram only from data rows.
        If GridWithClick.Tag.ToString.Contains("Pipe Heat Transfer") Then
            '9.1.2 add 512 Add quick graph to right-click menu on pipe heat transfer grid. Moved change units.
            mQuickGraph.Visible = False
            If GridWithClick.MouseDownRow = 0 Then
                mChangeUnits.Visible = True
                MSortSep.Visible = True
            Else
                mChangeUnits.Visible = False
                MSortSep.Visible = False
            End If
            If GridWithClick.MouseDownRow = 0 Then
                mSort.Visible = True
            Else
                mSort.Visible = False
            End If
            mDiagSep.Visible = False
            If GridWithClick.MouseDownRow > 0 Then
                mPipeHxResultsDiagram.Visible = True
            Else
                mPipeHxResultsDiagram.Visible = False
            End If
            mPumpResultsDiagram.Visible = False
            mValveResultsDiagram.Visible = False
            mExcelSep.Visible = False
            mExcelLinkAdd.Visible = False
            mExcelManage.Visible = False
            mSepDA.Visible = False
            mCreateDesignAlert.Visible = False
            mSepFind.Visible = False
            mFindOnWorkspace.Visible = False
            mCopySep.Visible = True
            mCopy.Visible = True
            mPropertiesSep.Visible = False
            mProperties.Visible = False
        End If
        mQuickGraphUnits.Show(GridWithClick, TestPoint)
        GoTo right_mouse_end
HandleJunction:
        '6.0.0 add 430 Add right-click properties to quick graph popup. Change formatting to 4 indentation.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Any tag containing "Transient" sends a single-cell click to "JO". All other regions
            ' use "J".
            If GridWithClick.Tag.ToString.Contains("Transient") Then
                '7.0.10 add 485. Add ability to set min/max parameters as initial parameters.
                '8.0.0 add 492
                If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Row", "J", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                    CreateRightClickMenu("Column", "J", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Table", "J", GridWithClick, e.Location)
                    '8.0.0 add 492
                ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                    CreateRightClickMenu("Cell", "JO", GridWithClick, e.Location)
                Else
                    CreateRightClickMenu("Copy", "J", GridWithClick, e.Location)
                End If
            Else
                '7.0.10 add 485. Add ability to set min/max parameters as initial parameters.
                '8.0.0 add 492
                If GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Row", "J", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol > 0 Then
                    CreateRightClickMenu("Column", "J", GridWithClick, e.Location)
                ElseIf GridWithClick.MouseDownRow = 0 And GridWithClick.MouseDownCol = 0 Then
                    CreateRightClickMenu("Table", "J", GridWithClick, e.Location)
                    '8.0.0 add 492
                ElseIf GridWithClick.MouseDownRow > 0 And GridWithClick.MouseDownCol > 0 And GridWithClick.Selection.IsSingleCell Then
                    CreateRightClickMenu("Cell", "J", GridWithClick, e.Location)
                Else
                    CreateRightClickMenu("Copy", "J", GridWithClick, e.Location)
                End If
            End If
            ' DirectCast throws if the grid's parent is not an AFTTabPage.
            If DirectCast(GridWithClick.Parent, RENVEVIATabPage).Text.Contains("Multiple Losses") Then
                '6.0.0 add 430 Add right-click properties to grid popup. Change formatting to 4 indentation
                'Make multiple losses grid like summary grids
                mQuickGraph.Visible = False
                mChangeUnits.Visible = False
                MSortSep.Visible = False
                '5.0.0 add 102 This sort routine is used for both the Transient and Summary data.
                If GridWithClick.MouseDownRow = 0 Then
                    mSort.Visible = True
                Else
                    mSort.Visible = False
                End If

                mDiagSep.Visible = False
                mPipeHxResultsDiagram.Visible = False
                mPumpResultsDiagram.Visible = False
                mValveResultsDiagram.Visible = False
                mExcelSep.Visible = False
                mExcelLinkAdd.Visible = False
                mExcelManage.Visible = False
                mSepDA.Visible = False
                mCreateDesignAlert.Visible = False
                mSepFind.Visible = False
                mFindOnWorkspace.Visible = False
                If GridWithClick.MouseDownRow = 0 Then
                    mCopySep.Visible = True
                Else
                    mCopySep.Visible = False
                End If
                mCopy.Visible = True
                mPropertiesSep.Visible = False
                mProperties.Visible = False
            End If
            mQuickGraphUnits.Show(GridWithClick, TestPoint)
        End If
right_mouse_end:
        Return GridWithClick
    End Function
#End Region

    ''' <summary>
    ''' This sub has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub JunctionOutputGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Global_MouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' This sub has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub JunctionConstraintsGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Global_MouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' This sub has no Handles clause, so it runs only where it is attached with AddHandler.
    ''' </summary>
    Private Sub SummaryGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Global_MouseDown(sender, e)
    End Sub

    ''' <summary>
    ''' After the generic menu, a right click here shows a quick graph for the pipe on the clicked
    ''' row.
    ''' </summary>
    Private Sub GRD_PipeSlurry_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeSlurry.MouseDown
        Dim GridWithClick As RENVEVIAGrid = Global_MouseDown(Sender, e)
        If Popup = -1 Then Exit Sub

        GridWithClick.MouseDownRow = GridWithClick.MouseRow
        GridWithClick.MouseDownCol = GridWithClick.MouseCol

        Dim i As Integer
        If Not e.Button = System.Windows.Forms.MouseButtons.Right Then GoTo end_pipe_slurry_mousedown
        'Right click from grid
        QuickGrid = GridWithClick
        i = Junction_Mod.GridPipeNumber(GridWithClick, e.Y)
        ' A pipe number of 0 means no pipe on that row, so no quick graph is shown.
        If i = 0 Then GoTo end_pipe_slurry_mousedown
        If Not Me.SetupQuickGraph(GridWithClick, ComponentData.objtypesEnum.objtypePipe, i) Then GoTo end_pipe_slurry_mousedown
        ShowQuickGraph(GridWithClick, ComponentData.objtypesEnum.objtypePipe, e.X + GridWithClick.Left, e.Y + GridWithClick.Top)
end_pipe_slurry_mousedown:
    End Sub
    Private Sub GRD_PipeSlurryTransient_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeSlurryTransient.MouseDown
        Dim GridWithClick As RENVEVIAGrid = Global_MouseDown(Sender, e)
        If Popup = -1 Then Exit Sub

        Dim i As Integer
        If Not e.Button = System.Windows.Forms.MouseButtons.Right Then GoTo end_grid_mousedown
        'Right click from grid
        QuickGrid = GridWithClick
        i = Junction_Mod.GridPipeNumber(GridWithClick, e.Y)
        If i = 0 Then GoTo end_grid_mousedown
        If Not Me.SetupQuickGraph(GridWithClick, ComponentData.objtypesEnum.objtypePipe, i) Then GoTo end_grid_mousedown
        ShowQuickGraph(GridWithClick, ComponentData.objtypesEnum.objtypePipe, e.X + GridWithClick.Left, e.Y + GridWithClick.Top)
end_grid_mousedown:
    End Sub
    Private Sub GRD_JunctionTransient_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_JunctionTransient.MouseDown
        '8.2.0 add 492
        Dim BaseParam As Integer
        Dim i As Integer
        Dim GridWithClick As RENVEVIAGrid = Global_MouseDown(Sender, e)
        If Me.Popup = -1 Then Exit Sub
    End Sub
    Private Sub GRD_PipeHeatTransfer_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeHeatTransfer.MouseDown
        '8.2.0 add 492
        Dim BaseParam As Integer
        Dim i As Integer
        Dim GridWithClick As RENVEVIAGrid = Global_MouseDown(Sender, e)
        '9.1.2 add 512
        BaseParam = ComponentData.OutputData.ShowResultsDiagCol
        If Me.Popup = -1 Then Exit Sub
    End Sub

    Private Sub GRD_PipeInternal_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeInternal.MouseDown
        Global_MouseDown(Sender, e)
        If Popup = -1 Then Exit Sub

        GRD_PipeInternal.MouseDownRow = GRD_PipeInternal.MouseRow
        GRD_PipeInternal.MouseDownCol = GRD_PipeInternal.MouseCol

        Dim i As Integer
        If Not e.Button = System.Windows.Forms.MouseButtons.Right Then GoTo end_PipeInternal_MouseDown
        'Ok, this hack is in response to an "I give up" report that when pipe internals is clicked at the pipe name column
        'that the popup would not occur. Aack! (Yes, I told them not to do this....but, what fun would that be?) Even the workaround
        'of using the double row solution (where the info is actually at top shifted pipe info row up above a row used to specify info
        'columns for internals). I could have suppressed this popup entirely, but decided it would be good for testing.
        If GRD_PipeInternal.MouseDownCol = 0 And GRD_PipeInternal.MouseDownRow > 0 Or GRD_PipeInternal.MouseDownRow < 0 Then GoTo end_PipeInternal_MouseDown
        QuickGrid = GRD_PipeInternal
        ' RowData holds the pipe number of each row, and 0 means the row has no pipe.
        i = GRD_PipeInternal.RowData(GRD_PipeInternal.MouseDownRow)
        If i = 0 Then GoTo end_PipeInternal_MouseDown
        If Not SetupQuickGraph(GRD_PipeInternal, ComponentData.objtypesEnum.objtypePipe, i) Then GoTo end_PipeInternal_MouseDown

        Dim BaseParam As Integer
        Dim ParamInd As Integer
        Dim GrafCol As Integer
        '9.0.0 add 551  Use different access functions for min/max (PipeParamMinMax), summary (PipeParam) or transient (Pipe ParamTrans) output data structures.
        Dim MinMaxInd As Integer
        Dim ColOffset As Integer
        GrafCol = GRD_PipeInternal.Col
        BaseParam = 4
        ' The parameter comes from the grid's current column, and -1 means the column holds none.
        ParamInd = GetOutputParameterIndex(ComponentData.objtypesEnum.objtypePipeInternal, GrafCol)
        If ParamInd = -1 Then GoTo end_PipeInternal_MouseDown
        '9.0.0 add 551  Use different access functions for min/max (PipeParamMinMax), summary (PipeParam) or transient (Pipe ParamTrans) output data structures.
        If Not ComponentData.PipeInternalParams(ParamInd).TextOnlyOutput Then
            Dim X As Integer = e.X + GRD_PipeInternal.Left
            Dim Y As Integer = e.Y + GRD_PipeInternal.Top
            With mQuickGraphUnits
                mQuickGraph.Visible = True
                mPipeHxResultsDiagram.Visible = False
                mPumpResultsDiagram.Visible = False
                .Show(Sender, X, Y)
            End With
        End If
end_PipeInternal_MouseDown:
    End Sub
    Private Sub GRD_PipeOptOutput_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeOptOutput.MouseDown
        Global_MouseDown(Sender, e)
    End Sub
    Private Sub GRD_PipeOutput_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeOutput.MouseDown
        Global_MouseDown(Sender, e)
    End Sub
    ''' <summary>
    ''' Popup is tested before Global_MouseDown here, unlike the other handlers. With popups off,
    ''' MouseDownRow and MouseDownCol are not updated and the grid does not take focus.
    ''' </summary>
    Private Sub GRD_TransientPipeMaxMin_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientPipeMaxMin.MouseDown
        If Popup = -1 Then Exit Sub 'user does not want any popups
        Dim GridWithClick As RENVEVIAGrid = Global_MouseDown(Sender, e)
        'Middle mouse button has been selected from the grid.
        '5.0.3 add 376 Middle button brings up component input instead of crashing program
        'Left-button mouse down is used to select text in the grid.
        'If I use all other buttons error 361 occurs when using right-button and error 376 when using middle button.
        ' This behavior cannot be seen with debug turned on. Also, using the toggle breakpoint command
        ' cannot be done on a line in the sub when I try to set breakpoints off. The grid hangs!
        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            If GRD_TransientPipeMaxMin.MouseDownCol = 0 And GRD_TransientPipeMaxMin.MouseDownRow > 0 Then
                Dim j As Integer
                Dim i As Integer
                i = PipeObj(Junction_Mod.GridPipeNumber(GRD_TransientPipeMaxMin, e.Y)).Number
                If i = 0 Then Exit Sub
                GlobalToolTipShow(ComponentData.objtypesEnum.objtypePipe, i, GRD_TransientPipeMaxMin, PopUpConstants.popupSelectData, False)
            End If
            Exit Sub
        End If
    End Sub
    Private Sub GRD_TransientPipeOutput_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TransientPipeOutput.MouseDown
        '8.2.0 add 492
        Dim BaseParam As Integer
        Dim i As Integer
        Dim k As Integer 'no longer passed as argument in setupquickgraph
        Dim GridWithClick As RENVEVIAGrid = Global_MouseDown(Sender, e)
        '9.1.2 add 512
        Dim JctNum As Integer
        If Me.Popup = -1 Then Exit Sub
    End Sub
    Private Sub SLD_TransientGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SLD_TransientGrid.MouseDown
        Global_MouseDown(sender, e)
        ' The flag is set on every button press, after the generic handling.
        SliderMouseMove = True
    End Sub
    Private Sub GRD_CostReport_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_CostReport.MouseDown
        Global_MouseDown(sender, e)
    End Sub
    Private Sub GRD_GSCGoals_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_GSCGoals.MouseDown
        Global_MouseDown(sender, e)
    End Sub

End Class
