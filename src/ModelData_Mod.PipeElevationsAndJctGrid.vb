Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Object
Imports System.Data.OleDb

Imports System.Text
Imports System.Collections.Generic
Imports System.Linq
Imports System.IO

Partial Module ModelData_Mod

#Region "Class Level Variables"

#End Region

    Private Sub FillOrHidePipeElevations()
        'This procedure checks velocity head, pipe elevations & pipe slope columns
        '  If these pipe data are to be shown then the code checks to be sure they are there
        '  If not, the code will "fill" the pipe information into the grid
        '  If these pipe data are not to be shown, the code will remove them from the grid and add the heading
        '  note... velocity head, pipe elevations and slope are kept together in one grid... the number of columns
        '          changes based on which prefrences have been set to show.

        Dim pipeId As Integer, pipeIDX As Integer, ColIDX As Integer
        Dim NumRowsInGrid As Integer
        Dim ThisElev As Single
        Dim AddItemString As String
        Dim PipeElevTabAlreadyOnTabStrip As Boolean
        Dim AddSegment As Boolean

        ' In EXE_Mode a failing statement is skipped rather than raised, so a grid may be left
        ' partly filled.
        If EXE_Mode Then On Error Resume Next

        NumRowsInGrid = 0
        '
        '
        With FORMInput
            .GRD_PipeElevation.Visible = False
            ' The grid is cut back to its header row and 4 columns before every refill, so rows
            ' from an earlier call never remain.
            .GRD_PipeElevation.Rows = 1
            .GRD_PipeElevation.Cols = 4
            'Is the tab already dispalyed on the tab strip???
            With .TAB_MDPipes
                If .TabPages.Contains(.TabPageFromKey("Pipe_Elevations")) Then
                    PipeElevTabAlreadyOnTabStrip = True
                Else
                    PipeElevTabAlreadyOnTabStrip = False
                End If
            End With
            '
            'SET UP THE TAB HEADER & VISIBILITY
            'display the Grid "Pipe Elevations"
            With FORMInput.TAB_MDPipes
                If ((MDPref.PipeElevStyle > 0) And (PipeElevTabAlreadyOnTabStrip = False)) Then
                    'WE NEED TO SHOW THE TAB... BUT IT ISNT THERE
                    '
                    'CREATE THE TAB PAGE
                    Dim NewPage As New RENVEVIATabPage
                    With NewPage
                        .Name = "Pipe_Elevations"
                        .Text = "Pipe Elevations"
                        .Tag = ToSTR(3)
                        .Padding = New System.Windows.Forms.Padding(8)
                        .Controls.Add(FORMInput.GRD_PipeElevation)
                        .BackColor = System.Drawing.SystemColors.Control
                    End With
                    '
                    'Add & Select New Tab
                    .TabPages.Add(NewPage)
                    FORMInput.GRD_PipeElevation.Visible = True
                Else
                    If ((MDPref.PipeElevStyle > 0) And (PipeElevTabAlreadyOnTabStrip = True)) Then
                        FORMInput.GRD_PipeElevation.Visible = True
                    Else
                        ' Elevations are turned off or there are no pipes, so an existing tab is
                        ' taken away and nothing is filled.
                        If (((MDPref.PipeElevStyle = 0) Or (MaxPipeIndex = 0)) And (PipeElevTabAlreadyOnTabStrip = True)) Then
                            '
                            'Dont show the Tab Anymore
                            '
                            RemoveTabFromTabStrip(FORMInput.TAB_MDPipes, "Pipe_Elevations")
                            '
                            'make sure the GRID is set to hidden
                            FORMInput.GRD_PipeElevation.Visible = False
                            '
                            Exit Sub
                        Else
                            ' Nothing to show and no tab to remove, so the grid is left empty and
                            ' hidden.
                            Exit Sub
                        End If
                    End If
                End If
            End With
            '
            With FORMInput.GRD_PipeElevation
                .Dock = Windows.Forms.DockStyle.Fill
                '
                .InitRENVEVIAGrid(FORMInput.Name, True)
                '
                For pipeIDX = 1 To MaxPipeIndex
                    ' Values is zero-based while pipeIDX starts at 1. Rows follow the sorted list
                    ' order, and the list must hold at least MaxPipeIndex entries.
                    pipeId = PipeSortedListForInput.Values(pipeIDX - 1)
                    If PipeObj(pipeId).ShowInModelData Then
                        AddSegment = False
                        Select Case MDPref.PipeElevStyle
                            Case 1      '(1) Show Just Begin & End Pipe Elevations... ignoring intermediate ones
                                If PipeObj(pipeId).NumLengthSegments > 1 Then AddSegment = True

                            Case 2      '(2) Show Just Begin & End Pipe Elevations... ONLY IF THEY ARE NOT EQUAL or if there are intermediate segments
                                ' LengthSegmentEndElev(NumLengthSegments) is the elevation at the
                                ' pipe's end. So a single-segment pipe is listed only when its two
                                ' ends differ.
                                If (PipeObj(pipeId).NumLengthSegments > 1) Or (PipeObj(pipeId).BeginElevation <> PipeObj(pipeId).LengthSegmentEndElev(PipeObj(pipeId).NumLengthSegments)) Then AddSegment = True

                            Case 3      '(3) Show all pipe elevations
                                AddSegment = True

                        End Select

                        If AddSegment Then
                            NumRowsInGrid += 1
                            ' The column headings are written only once the first pipe qualifies.
                            ' Each later pipe gets a border under the last row of the pipe before
                            ' it, because .Rows - 1 is read before the AddItem.
                            If NumRowsInGrid = 1 Then
                                .set_TextMatrix(0, 1, "Length" & vbCrLf & "Along Pipe")
                                .set_TextMatrix(0, 2, "Length" & vbCrLf & "of Segement")
                                .set_TextMatrix(0, 3, "Elevation" & vbCrLf)
                                .set_RowHeight(0, 29)
                            Else
                                .DrawBottomBorder(.Rows - 1, 0, .Rows - 1, .Cols - 1, 1)
                            End If

                            AddItemString = PipeObj(pipeId).NumberAndName(True, 1, True)
                            AddItemString = AddItemString & vbTab & "(" & PipeObj(pipeId).LengthUnits & ")"                      'Length units @ beginning of pipe 
                            AddItemString = AddItemString & vbTab & "(" & PipeObj(pipeId).LengthUnits & ")"                      'Length units of length segment
                            AddItemString = AddItemString & vbTab & "(" & PipeObj(pipeId).ElevationUnits & ")"                    'Elevation units of length segment
                            .AddItem(AddItemString)
                            .InitCellDataStructForRow(.Rows - 1)
                            '
                            AddItemString = ""
                            AddItemString = AddItemString & vbTab & CStr(0)
                            ' The start row has no segment of its own, so its segment length is
                            ' shown as n/a.
                            AddItemString = AddItemString & vbTab & "n/a"                                        'Always at the beginning of the pipe.. this is 0
                            AddItemString = AddItemString & vbTab & PipeObj(pipeId).BeginElevation
                            .AddItem(AddItemString)
                            .InitCellDataStructForRow(.Rows - 1)
                            '
                            ThisElev = 0
                            For ColIDX = 1 To PipeObj(pipeId).NumLengthSegments
                                ThisElev = ThisElev + PipeObj(pipeId).LengthSegmentLength(ColIDX)
                                AddItemString = vbTab & ToSTR(ThisElev)
                                AddItemString = AddItemString & vbTab & PipeObj(pipeId).LengthSegmentLength(ColIDX)
                                AddItemString = AddItemString & vbTab & PipeObj(pipeId).LengthSegmentEndElev(ColIDX)
                                .AddItem(AddItemString)
                                .InitCellDataStructForRow(.Rows - 1)
                            Next ColIDX
                        End If
                    End If
                Next pipeIDX
                '
                'Format the Grid
                '
                If NumRowsInGrid > 0 Then
                    .AutoSizeCols()

                    SetGridColAlignment(FORMInput.GRD_PipeElevation, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, 0, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom)

                    'Set Alignment to Center
                    For ColIDX = 1 To .Cols - 1
                        SetGridColAlignment(FORMInput.GRD_PipeElevation, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, ColIDX, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom)
                    Next ColIDX
                End If
                ' Clears the current cell and scrolls to the first data row and column.
                .Row = -1
                .Col = -1
                .TopRow = 1
                .LeftCol = 1
            End With
        End With
        '
        'Pipe Elevations table header
        If (NumRowsInGrid) = 0 Then
            RemoveTabFromTabStrip(FORMInput.TAB_MDPipes, "Pipe_Elevations")
            FORMInput.GRD_PipeElevation.Visible = False
            Exit Sub
        End If

    End Sub

    Private Function GetAddLossColumn(ByRef LocalCategory As FittingLossItem.addlossCatEnum, ByRef LocalAddLossType As String) As Integer
        'Returns the column to use on the screen if a loss of the given type exists

        Dim ColIDX As Integer

        'set to not found
        GetAddLossColumn = 0

        'start checking
        For ColIDX = 2 To (NumUniqueAddLoses)
            If LocalCategory = AddLossCats(ColIDX) Then
                ' Option Compare Text is on, so this loss type match ignores case.
                If LocalAddLossType = AddLossTypes(ColIDX) Then
                    GetAddLossColumn = ColIDX
                    Exit For
                End If
            End If
        Next ColIDX
    End Function

    Private Function GetScenarioColorToUse(ByRef ShowScenarioPath As String, ByRef WorkspaceScenarioLevel As Integer) As System.Drawing.Color
        '
        Dim NumSepInPath As Integer, ScenarioDiffLevel As Integer, ColorIndex As Integer

        'dont bother to check for colors, there are no colors
        If MDPref.NumScenarioColors = 0 Then
            GetScenarioColorToUse = System.Drawing.Color.Empty
            Exit Function
        End If

        'Check for a Color to Paint the Cell Background with
        NumSepInPath = CountCharacterOccurence(ShowScenarioPath, ScenarioMgr.ScenarioPathSeparator)

        'this number bigger than 0 means that we are n-levels down the scenario path that we are trying to show
        ScenarioDiffLevel = WorkspaceScenarioLevel - NumSepInPath
        '
        'ScenarioDiffLevel = 0       'base scenario... show it all colors are the same
        'ScenarioDiffLevel = 1       'child scenario... show it all colors are the same
        'ScenarioDiffLevel = > 1      'grand child & lower levels.... show different colors for each level
        '
        If (ScenarioDiffLevel > 1) And (MDPref.NumScenarioColors = 1) Then
            'If we are trying to show "grandchild" data on the same sheet as the parent & child data
            '   and there is only 1 color defined, then do not use any color...
            '   so that the "parent or child" color does not confuse the user
            GetScenarioColorToUse = System.Drawing.Color.Empty
            Exit Function

        ElseIf (ScenarioDiffLevel <= 0) Or (MDPref.NumScenarioColors = 1) Then
            'use the only or most current color
            GetScenarioColorToUse = (MDPref.ScenarioColors(MDPref.NumScenarioColors))
            Exit Function

        ElseIf (ScenarioDiffLevel <= (MDPref.NumScenarioColors - 1)) Then
            'use the color that is up the color wheel the number of times specified by the ScenarioDiffLevel
            ColorIndex = MDPref.NumScenarioColors - ScenarioDiffLevel
            GetScenarioColorToUse = (MDPref.ScenarioColors(ColorIndex))
            Exit Function

        Else
            'we are too far down the path... use the second color... the first color would be for the intended user.
            ScenarioDiffLevel = (ScenarioDiffLevel - 1) Mod (MDPref.NumScenarioColors - 1)
            ColorIndex = MDPref.NumScenarioColors - 1 - ScenarioDiffLevel
            If ColorIndex > 0 Then
                GetScenarioColorToUse = (MDPref.ScenarioColors(ColorIndex))
            Else
                GetScenarioColorToUse = (MDPref.ScenarioColors(1))
            End If
            Exit Function

        End If

    End Function

    Public Sub ModelDataToolbar_Click(ByRef Index As Object)
    End Sub

    Friend Sub LoadLumpPipes(ByRef LocalList As Object, ByVal SelectObjects As Boolean)
    End Sub

    Public Sub ClearModelInput()
        'This procedure shows or hides all items on model data.
        '
        Dim JctIDX As Integer

        If EXE_Mode Then On Error Resume Next

        With FORMInput
            .TAB_MDGeneral.Visible = True
            .LST_GeneralInput.Visible = True
            .LST_GeneralNotes.Visible = True
            If GSCEnabled Then
                .LST_GeneralGSC.Visible = True
            End If
            '
            .TAB_MDPipes.Visible = True
            .GRD_PipeInput.Visible = True
            .GRD_PipeLossInput.Visible = True
            .LST_PipeDetail.Visible = True
            '
            .TAB_MDJunctions.Visible = True
            ' Junction types are numbered 1 to 29. Only types valid for this application have a
            ' grid to show.
            For JctIDX = 1 To 29
                If IsJctTypeValidForApp(JctIDX) Then
                    .GRDLST_JunctionInput(JctIDX).Visible = True
                End If
            Next JctIDX
            If XTSEnabled Then .LST_JunctionTransientInput.Visible = True
            .LST_JctRawData.Visible = True
        End With

    End Sub

    Public Sub InputEditCopy()
        'This procedure copies data from the grid and passes it to the clipboard

        Dim RowIDX As Integer, ColIDX As Integer
        Dim RowStart As Integer, RowStop As Integer, ColStart As Integer, ColStop As Integer
        '
        'create the string builder
        Dim CopyDataToClipBoard As StringBuilder = New StringBuilder

        If EXE_Mode Then On Error Resume Next

        If TypeOf FORMInput.ActiveControlLast Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
            With CType(FORMInput.ActiveControlLast, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                Cursor.Current = Cursors.WaitCursor

                'Get Selection or Entire Column
                RowStart = .Row
                RowStop = .RowSel
                ' When the selection runs from row 1 to the last row (a whole column), row 0 is
                ' included so the copy carries its headings. Column 0 works the same way at 322.
                If (RowStart = 1) And (RowStop = (.Rows - 1)) Then
                    RowStart = 0
                End If
                ColStart = .Col
                ColStop = .ColSel
                If (ColStart = 1) And (ColStop = (.Cols - 1)) Then
                    ColStart = 0
                End If

                For RowIDX = RowStart To RowStop
                    If Not .get_RowHidden(RowIDX) Then
                        For ColIDX = ColStart To ColStop
                            ' Header cells can hold vbCrLf (for example the pipe elevation
                            ' headings), which would split one pasted row. Only row 0 goes through
                            ' RemoveNotesCRLF with a space.
                            If RowIDX = 0 Then
                                CopyDataToClipBoard.Append(RemoveNotesCRLF(.get_TextMatrix(RowIDX, ColIDX), " ", True))
                            Else
                                CopyDataToClipBoard.Append(.get_TextMatrix(RowIDX, ColIDX))
                            End If

                            ' Cells are tab-separated and rows end in CRLF, so the text pastes as
                            ' a table.
                            If ColIDX < ColStop Then
                                CopyDataToClipBoard.Append(vbTab)
                            Else
                                CopyDataToClipBoard.Append(vbCrLf)
                            End If
                        Next ColIDX
                    End If
                Next RowIDX

                Cursor.Current = Cursors.Default
            End With

        ElseIf TypeOf FORMInput.ActiveControlLast Is ListBox Then
            With CType(FORMInput.ActiveControlLast, ListBox)
                Cursor.Current = Cursors.WaitCursor
                'Get Selection
                For RowIDX = 0 To .Items.Count - 1
                    If .SelectedIndices.Contains(RowIDX) Then
                        CopyDataToClipBoard.Append(.Items.Item(RowIDX).ToString & vbCrLf)
                    End If
                Next RowIDX
                Cursor.Current = Cursors.Default
            End With
        End If
        '
        My.Computer.Clipboard.Clear()
        If CopyDataToClipBoard.Length > 0 Then
            My.Computer.Clipboard.SetText(CopyDataToClipBoard.ToString)
        End If

        ' This is set even when nothing was copied.
        FORMWorkspace.UndoFlag = editEnum.EditCopy

    End Sub

    Public Sub FillMDJctGrid(ByRef JctType As Integer, ByRef RowFill As Integer)
        'Fills the Model Data Junction screen with data
        'If JctType = 0 then all junction data is filled
        'If JctType value is the junction type, only that type is filled
        'If RowFill = 0 then all rows are filled.  If RowFill = rowindex then just one row is filled

        Dim JctIDX_Start As Integer
        Dim JctIDX_Stop As Integer
        Dim JctTypeIDX As Integer
        Dim TempList(29) As String
        Dim IndexList(29) As Integer
        Dim MaxJct As Integer
        Dim ItemIDX As Integer
        Dim ShowPipeBackColor As System.Drawing.Color

        If EXE_Mode Then On Error Resume Next

        'determine start and stop points to process the jct input grids
        If JctType = 0 Then
            JctIDX_Start = 1
            JctIDX_Stop = 29
        Else
            JctIDX_Start = JctType
            JctIDX_Stop = JctType
            ' JctTypeIDX is only set here, and the single-row branch indexes the grid with it. A
            ' nonzero RowFill therefore needs a specific JctType; with JctType = 0 it would read
            ' grid 0.
            JctTypeIDX = JctType
        End If
        '
        'Remove All Junction Tabs
        If JctType = 0 Then
            For ItemIDX = 1 To 29
                TempList(ItemIDX) = JunctionTypeText(ItemIDX)
                IndexList(ItemIDX) = ItemIDX
            Next ItemIDX
            MaxJct = 29
            ' Sorts the type names alphabetically and carries their type numbers along, so tabs
            ' appear in name order. Index 0 of both arrays is unused.
            Sort_String_Array_With_LongData(TempList, IndexList, MaxJct)
            '
            'Remove All Tabs for Junction Tab Control
            With FORMInput.TAB_MDJunctions
                ' The tab control stays hidden while its pages are rebuilt and is shown again once
                ' the grids are filled.
                .Visible = False
                .TabPages.Clear()
                '
                'Add The Tabs
                For ItemIDX = 1 To 29
                    If IsJctTypeValidForApp(IndexList(ItemIDX)) Then
                        If IsAtleastOneShown(IndexList(ItemIDX), 2) Then
                            'CREATE THE TAB PAGE
                            Dim NewPage As New RENVEVIATabPage
                            With NewPage
                                ' Spaces become underscores. The name rebuilt later for
                                ' RemoveTabFromTabStrip must match this one exactly.
                                Dim PageName As String = TempList(ItemIDX) & "_Table"
                                PageName = ReplaceStringWithString(PageName, " ", "_", False)
                                .Name = PageName
                                .Text = TempList(ItemIDX)
                                .Tag = ToSTR(IndexList(ItemIDX))
                                .Padding = New System.Windows.Forms.Padding(8)
                                .Controls.Add(FORMInput.GRDLST_JunctionInput(IndexList(ItemIDX)))
                                .BackColor = System.Drawing.SystemColors.Control
                                '
                                FORMInput.GRDLST_JunctionInput(IndexList(ItemIDX)).Visible = True
                            End With
                            '
                            'Add & Select New Tab
                            FORMInput.GRDLST_JunctionInput(IndexList(ItemIDX)).Dock = System.Windows.Forms.DockStyle.Fill
                            .TabPages.Add(NewPage)
                            '
                        End If
                    End If
                Next ItemIDX
                '
            End With
        End If
        '
        If RowFill = 0 Then
            For JctTypeIDX = JctIDX_Start To JctIDX_Stop
                If IsJctTypeValidForApp(JctTypeIDX) Then
                    If IsAtleastOneShown(JctTypeIDX, 2) Then
                        FillMDGridForType(JctTypeIDX, FORMInput.GRDLST_JunctionInput(JctTypeIDX), RowFill)
                    End If
                End If
            Next JctTypeIDX

            '
            'Make all the TAB's visible
            FORMInput.TAB_MDJunctions.Visible = True
            For JctTypeIDX = JctIDX_Start To JctIDX_Stop
                If IsJctTypeValidForApp(JctTypeIDX) Then
                    If IsAtleastOneShown(JctTypeIDX, 2) Then
                        ' A grid with only one column has no junction data, so its tab is removed.
                        If FORMInput.GRDLST_JunctionInput(JctTypeIDX).Cols > 1 Then
                            'Highlight Data Changes
                            If (MDPref.DataChangeType > 0) And (MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors) Then
                                'Ancenstor Comparison
                                ShowDataChangesOnGrid(FORMInput.GRDLST_JunctionInput(JctTypeIDX), 0, Nothing)
                            End If
                            '
                            FORMInput.GRDLST_JunctionInput(JctTypeIDX).Visible = True
                        Else
                            'the Junctio Type tab is there. now there are is no data to show... 
                            Dim ModelDataJctTabName As String = JunctionTypeText(JctTypeIDX) & "_Table"
                            ModelDataJctTabName = ReplaceStringWithString(ModelDataJctTabName, " ", "_", False)
                            RemoveTabFromTabStrip(FORMInput.TAB_MDJunctions, ModelDataJctTabName)
                        End If
                    End If
                End If
                '
                'Make sure each tabpage is scrolled to the top, left position
                If FORMInput.GRDLST_JunctionInput.Count > 0 Then
                    If (FORMInput.GRDLST_JunctionInput(JctTypeIDX) IsNot Nothing) Then
                        With FORMInput.GRDLST_JunctionInput(JctTypeIDX)
                            .Row = -1
                            .Col = -1
                            .TopRow = 1
                            .LeftCol = 1
                        End With
                    End If
                End If
                '
            Next JctTypeIDX

        Else
            'Reset the Row Data
            'This Code is used after inseting a pipe section (split) and to insert junction directly into the input grid

            Dim JctID As Integer            'given the junction type IDX, drive the actual jctid to be used
            ' Each grid row's RowData holds the junction ID. A value of 0 or less means the row
            ' has no junction, and the row is left as it is.
            JctID = CType(FORMInput.GRDLST_JunctionInput(JctTypeIDX).get_RowData(RowFill), Integer)

            If JctID > 0 Then
                'if this is a valid junction
                '(1) TEST IF OBJECT IS SOMETHING WE SHOULD SHOW
                If JctObj(JctID).ShowInModelData Then
                    Select Case MDPref.MDDisplayType
                        Case MDDisplayTypeEnum.mddisplaytypeCurrentOnly
                            'only current time step
                            JctObj(JctID).FillMDGrid(JctType, RowFill, FORMInput.GRDLST_JunctionInput(JctTypeIDX), RowFill, "")
                            SetGridCellAlignment(FORMInput.GRDLST_JunctionInput(JctTypeIDX), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, RowFill, 0)

                        Case MDDisplayTypeEnum.mddisplaytypeAncentors
                            'Show Current & Ancestor Scenario Data
                            JctObj(JctID).FillMDGrid(JctType, RowFill, FORMInput.GRDLST_JunctionInput(JctTypeIDX), RowFill, ScenarioMgr.ActiveScenario.Name)
                            SetGridCellAlignment(FORMInput.GRDLST_JunctionInput(JctTypeIDX), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, RowFill, 0)
                            With FORMInput.GRDLST_JunctionInput(JctTypeIDX)
                                'Set Background Color for all but the 1st "Data" Column
                                If MDPref.NumScenarioColors > 0 Then
                                    ' The last scenario colour is used, or white when no colours
                                    ' are defined. Column 0 is left uncoloured.
                                    ShowPipeBackColor = MDPref.ScenarioColors(MDPref.NumScenarioColors)
                                Else
                                    ShowPipeBackColor = System.Drawing.Color.White
                                End If
                                SetGridCellColor(FORMInput.GRDLST_JunctionInput(JctTypeIDX), ShowPipeBackColor, RowFill, 1, RowFill, .Cols - 1)
                                '
                                'Draw a border unless we are on the last row
                                If RowFill < (.Rows - 1) Then
                                    .DrawBottomBorder(RowFill, 1, RowFill, .Cols - 1, 1)
                                End If
                            End With
                            '
                            'Highlight Data Changes
                            If (MDPref.DataChangeType > 0) Then
                                ShowDataChangesOnGrid(FORMInput.GRDLST_JunctionInput(JctTypeIDX), RowFill, ShowPipeBackColor)
                            End If

                    End Select
                End If
            End If
            '
            With FORMInput.GRDLST_JunctionInput(JctTypeIDX)
                .Row = -1
                .Col = -1
                .TopRow = 1
                .LeftCol = 1
            End With

        End If
        '
        'Reset Tabs if we are all done
        If RowFill = 0 Then SetJctGridToTab(2)      'set junction tabs to the necessary size
        '
    End Sub

End Module
