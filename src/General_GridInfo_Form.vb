' Shows a pipe's intermediate length-segment points in a grid so the user can tick where the pipe
' is split, with a new Branch junction at each ticked point. SetupFormForSplitPipeIntermediateElev
' must run first: it checks the pipe and fills four parallel lists whose index i matches grid row
' i, with extra entries at index 0 and at the end for the pipe's endpoints, which have no row. The
' checkbox handlers keep IsChecked in step with the grid. OK reads the ticked rows through
' GetTableInfo and passes the lists to the split routines. CSV export and import round-trip the
' table, and Option Compare Text makes the header and "Yes" string comparisons case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid

Public Class General_GridInfo_Form
    Private Enum FormUsageEnum
        formUsageSplitIntermediateElevations
    End Enum
    ''' <summary>
    ''' Grid column indices. Import subtracts a column offset of 1 from these when the file has no
    ''' Split At column.
    ''' </summary>
    Friend Enum SplitIntElvCol
        SplitOn = 0
        TotalLength = 1
        SegLength = 2
        Elevation = 3
        Name = 4
    End Enum

    ''' <summary>
    ''' -1 means no help topic, so the Help button does nothing; setup sets it to 169.
    ''' </summary>
    Private HelpTopic As Integer = -1
    ''' <summary>
    ''' Records OK or Cancel for whichever button closed the form.
    ''' </summary>
    Private DialogResult As DialogResult
    ''' <summary>
    ''' The cell under the mouse, kept by MouseEnterCell and used by MouseClick to find the cell to
    ''' toggle.
    ''' </summary>
    Private HovCol, HovRow As Integer
    ''' <summary>
    ''' The pipe being split, taken from PipeObj in setup; import also uses its PipeIndex to rebuild
    ''' the grid when the user cancels.
    ''' </summary>
    Private origPipe As Pipe_Cls = New Pipe_Cls
    ''' <summary>
    ''' Parallel lists indexed by segment point: entry 0 and the last entry are the pipe endpoints
    ''' and have no row, and entries 1..Count-2 are grid rows 1..Rows-1.
    ''' </summary>
    Private AllTotalLengths As List(Of Single) = New List(Of Single)
    Private AllSegLengths As List(Of Single) = New  List(Of Single)
    Private AllElevations As List(Of Single) = New  List(Of Single)
    Private IsChecked As List(Of Boolean) = New  List(Of Boolean)

    ''' <summary>
    ''' Filled by GetTableInfo in grid-row order and cleared again when a split is rolled back;
    ''' GetTableInfo only appends, so they must be empty before each OK.
    ''' </summary>
    Private SelectedElevations As List(Of Single) = New List(Of Single)
    Private NewJctNames As List(Of String) = New List(Of String)
    Private NewPipes As List(Of Pipe_Cls) = New List(Of Pipe_Cls)
    Private NewJcts As List(Of JunctionCommon) = New List(Of JunctionCommon)
    Private FormUsage As FormUsageEnum = FormUsageEnum.formUsageSplitIntermediateElevations

    ''' <summary>
    ''' Mouse-down position, saved so MouseClick can check whether the click landed in a valid grid
    ''' region.
    ''' </summary>
    Private MouseX As Integer = 0
    Private MouseY As Integer = 0


#Region " Initialization "

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        ' Reset before closing, the same as on the OK path.
        SuppressClearOutput = False
        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
        ' Opens help only when setup has assigned a topic.
        If (HelpTopic > -1) Then
            HelpSource.HelpLinks.Item(CType(HelpTopic, HelpSource.HelpEnum)).OpenHelpFile()
        End If
    End Sub

    Private Sub BTN_InvertSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_InvertSelection.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' The range 1..Count-2 skips the two endpoint entries, so i is also the grid row;
                ' each flip updates both the checkbox and IsChecked.
                For i = 1 To IsChecked.Count - 2
                    If IsChecked(i) Then
                        GRD_Info.SetCellCheck(i, 0, CheckEnum.Unchecked)
                        IsChecked(i) = False
                    Else
                        GRD_Info.SetCellCheck(i, 0, CheckEnum.Checked)
                        IsChecked(i) = True
                    End If
                Next
        End Select
        UpdateSelectionCount()
    End Sub

    Private Sub BTN_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectAll.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' Same row range as Invert Selection, so the endpoint entries stay False.
                For i = 1 To IsChecked.Count - 2
                    GRD_Info.SetCellCheck(i, 0, CheckEnum.Checked)
                    IsChecked(i) = True
                Next
        End Select
        UpdateSelectionCount()
    End Sub

    Private Sub BTN_SelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectNone.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' Clears every intermediate row in both the grid and IsChecked.
                For i = 1 To IsChecked.Count - 2
                    GRD_Info.SetCellCheck(i, 0, CheckEnum.Unchecked)
                    IsChecked(i) = False
                Next
        End Select
        UpdateSelectionCount()
    End Sub

    Private Sub GridInfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Give this form the ability to close with the <Enter> key.
        If GeneralPref.EnterToCloseForm Then Me.AcceptButton = BTN_OK Else Me.AcceptButton = Nothing
        SetFonts(Me)
        SetFormStyles(Me, 0)
    End Sub

    ''' <summary>
    ''' Returns False with a message, and builds no grid, if either end of the pipe has no junction
    ''' (index 0) or either junction lacks elevation units. A tank is checked on its depth units
    ''' instead. Calling it again rebuilds the table from the pipe's current segments.
    ''' </summary>
    Friend Function SetupFormForSplitPipeIntermediateElev(ByVal WorkingPipeIndex As Integer) As Boolean
        FormUsage = FormUsageEnum.formUsageSplitIntermediateElevations
        HelpTopic = 169
        Dim AddingLength As Single = 0
        Dim LengthSegLen As Single
        Dim LengthSegStartElev As Single

        Me.Text = "Split Pipe At Intermediate Elevations"
        LBL_Question.Text = "Select the intermediate elevations where you would like to split the pipe and add a Branch junction." & vbNewLine & _
            "(NOTE: List does NOT include endpoints)"
        If PipeObj(WorkingPipeIndex).UpstreamJctIndex = 0 Or PipeObj(WorkingPipeIndex).DownstreamJctIndex = 0 Then
            ShowMessage("Cannot split the selected pipe. The selected pipe must be connected to an upstream and downstream junction.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            Dim HasUpstreamElev As Boolean = False
            Dim HasDownstreamElev As Boolean = False
            If JctObj(PipeObj(WorkingPipeIndex).UpstreamJctIndex).JctType = JunctionTypeEnum.TANK Then
                If UnitsExist(JctObj(PipeObj(WorkingPipeIndex).UpstreamJctIndex).JTank.DepthUnits) Then HasUpstreamElev = True
            Else
                If UnitsExist(JctObj(PipeObj(WorkingPipeIndex).UpstreamJctIndex).ElevationUnits) Then HasUpstreamElev = True
            End If

            If JctObj(PipeObj(WorkingPipeIndex).DownstreamJctIndex).JctType = JunctionTypeEnum.TANK Then
                If UnitsExist(JctObj(PipeObj(WorkingPipeIndex).DownstreamJctIndex).JTank.DepthUnits) Then HasDownstreamElev = True
            Else
                If UnitsExist(JctObj(PipeObj(WorkingPipeIndex).DownstreamJctIndex).ElevationUnits) Then HasDownstreamElev = True
            End If
            If Not HasUpstreamElev OrElse Not HasDownstreamElev Then
                ShowMessage("Cannot split the selected pipe. The upstream and downstream junction must have elevations defined.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If
        ' Later reads use origPipe, but the loop bound still comes from PipeObj(WorkingPipeIndex).
        origPipe = PipeObj(WorkingPipeIndex)

        With GRD_Info
            'Set defaults based on existing pipe characteristics
            .Clear()
            AllTotalLengths.Clear()
            AllSegLengths.Clear()
            AllElevations.Clear()
            IsChecked.Clear()

            .Cols = 5
            .ExtendLastCol = True
            .Rows = 1
            .FixedCols = 0
            .FixedRows = 1
            .AllowDragging = AllowDraggingEnum.None
            .MergeCells = Classic.MergeSettings.flexMergeFree
            .AllowSorting = AllowSortingEnum.None
            .AllowResizing = AllowResizingEnum.None
            .InitRENVEVIAGrid(Me.Name, True)
            ' Data structs are created for row 0 here and for each row as it is added.
            .InitCellDataStructForRow(0)

            .RowHeight(0) = 40
            .ColWidth(0) = 50
            .ColWidth(4) = 100
            .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.SplitOn) = "Split At"
            .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.TotalLength) = "Total Length" & vbNewLine & "(" & origPipe.LengthUnits & ")"
            .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.SegLength) = "Segment Length" & vbNewLine & "(" & origPipe.LengthUnits & ")"
            ' Elevation is labelled with the pipe's length units.
            .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.Elevation) = "Elevation" & vbNewLine & "(" & origPipe.LengthUnits & ")"
            .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.Name) = "New Junction Name"
            For col As Integer = 0 To 4
                SetGridCellAlignment(GRD_Info, TextAlignEnum.CenterCenter, 0, col)
            Next
            ' Loops from 0 through NumLengthSegments, so there are NumLengthSegments+1 entries.
            ' Example: NumLengthSegments = 3 gives entries 0..3, but only segCount 1 and 2 get
            ' rows, so the grid has 3 rows including the header and IsChecked.Count is 4.
            For segCount As Integer = 0 To PipeObj(WorkingPipeIndex).NumLengthSegments
                LengthSegLen = origPipe.LengthSegmentLength(segCount)
                ' Running total, starting with segment 0's length, so each entry holds the
                ' cumulative length at that point.
                AddingLength += LengthSegLen
                ' The value stored is the segment's end elevation, which is the elevation at the
                ' length reached by AddingLength.
                LengthSegStartElev = origPipe.LengthSegmentEndElev(segCount)

                AllTotalLengths.Add(AddingLength)
                AllSegLengths.Add(LengthSegLen)
                AllElevations.Add(LengthSegStartElev)
                IsChecked.Add(False)

                ' Only points strictly between the ends get a row, and rows are added in order
                ' from row 1, so the new row number equals segCount.
                If segCount > 0 And segCount < PipeObj(WorkingPipeIndex).NumLengthSegments Then
                    .AddItem("")
                    .InitCellDataStructForRow(segCount)

                    .SetCellCheck(segCount, SplitIntElvCol.SplitOn, CheckEnum.Unchecked)
                    .Cell(Classic.CellPropertySettings.flexcpPictureAlignment, segCount, SplitIntElvCol.SplitOn) = ImageAlignEnum.CenterCenter
                    ' Whole numbers are shown as they are and others with two decimals, e.g. 12
                    ' shows "12" and 12.345 shows "12.35"; GetTableInfo later reads the elevation
                    ' back from this text.
                    .Cell(Classic.CellPropertySettings.flexcpText, segCount, SplitIntElvCol.TotalLength) = If(AddingLength Mod 1 = 0, AddingLength, AddingLength.ToString("F2"))
                    .Cell(Classic.CellPropertySettings.flexcpText, segCount, SplitIntElvCol.SegLength) = If(LengthSegLen Mod 1 = 0, LengthSegLen, LengthSegLen.ToString("F2"))
                    .Cell(Classic.CellPropertySettings.flexcpText, segCount, SplitIntElvCol.Elevation) = If(LengthSegStartElev Mod 1 = 0, LengthSegStartElev, LengthSegStartElev.ToString("F2"))
                End If
            Next
        End With
        ' Left-aligns the junction name column from row 1 down; the header stays centred.
        SetGridColAlignment(GRD_Info, TextAlignEnum.LeftCenter, SplitIntElvCol.Name, 1, CType(-1, TextAlignEnum))
        IMG_Question.Image = ResizeImage(My.Resources.OptSumry_Pipe, New Size(28, 28), Drawing2D.InterpolationMode.HighQualityBicubic, True)
        ' Sets the "n of m selected." label for the freshly built, all-unchecked grid.
        UpdateSelectionCount()
        Me.Width = 566
        Return True
    End Function


#End Region

#Region " Functionality "

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' NumChecked counts ticked grid rows, so OK does nothing further until at least
                ' one point is ticked.
                If NumChecked = 0 Then
                    ShowMessage("There are no intermediate elevations selected. Please select the points in the grid at which the pipe should be split.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim newPipeIndex As Integer = 0
                Dim PipeIndex As Integer = 0

                ' Runs before the table is read, using an undo action set for adding a vertex.
                SegmentPipes(newPipeIndex, FORMWorkspace.DiagramWS, Workspace_Mod.SegmentCornerEnum.None, False, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeAddVertex)
                'call for routine to get the selected elevations and name of new junction
                GetTableInfo()
                ' Pipe creation gets the full segment and elevation lists plus IsChecked,
                ' including the endpoint entries, rather than only the ticked rows.
                SplitPipeIntermediateElev_CreateNewPipes(origPipe, AllSegLengths, AllElevations, NewPipes, IsChecked)
                SplitPipeIntermediateElev_CreateNewJcts(origPipe, SelectedElevations, NewJctNames, NewJcts)
                ' PipeIndex is set by this call and tested below to decide whether the split
                ' stands.
                SplitPipeIntermediateElev_ConnectAndAdd(origPipe, NewPipes, NewJcts, PipeIndex)

                ' Layer and text settings are refreshed for the workspace before the result is
                ' checked.
                LayerAddOrRemoveItems(False, -1)
                ApplyPipeAndJunctionLayers()
                LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypeBoth, -1)

                ' When SplitPipeIntermediateElev_ConnectAndAdd leaves PipeIndex at 1, the split is
                ' rolled back. The collected elevations, names, pipes and junctions are cleared, the live
                ' undo set is finalized, one workspace action set is undone, and the dialog stays
                ' open.
                If PipeIndex = 1 Then
                    SelectedElevations.Clear()
                    NewJctNames.Clear()
                    NewPipes.Clear()
                    NewJcts.Clear()

                    If UndoRedoManager.LiveActionSetExists() Then
                        UndoRedoManager.FinalizeUndoSet(False)
                    End If

                    UndoRedoManager.UndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace, 1, True, False)
                    ' Exporting lets the user re-import the same selections and names after
                    ' changing the pipe.
                    Dim updateTableMsg As String = "If you would like to lengthen the pipe on the workspace and return to this window without any loss of data, you may export the table to a file and import it upon returning by using the 'Edit Table' button. " & vbNewLine & vbNewLine & "Would you like to export the table to a file?"
                    Select Case ShowMessage(updateTableMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            ' Calls the export handler directly; it reads neither argument, so
                            ' Nothing is passed for both.
                            ExportToFileToolStripMenuItem_Click(Nothing, Nothing)
                    End Select

                    Exit Sub
                End If

                ' Reached only when the split was not rolled back.
                DialogResult = Windows.Forms.DialogResult.OK
                SuppressClearOutput = False
                Me.Close()
        End Select

    End Sub

    Private Sub GRD_Info_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_Info.BeforeMouseDown
        ' Saved here because MouseClick's own arguments are not used for the region check.
        MouseX = e.X
        MouseY = e.Y
    End Sub

    Private Sub GRD_Info_EnterCell(sender As Object, e As EventArgs) Handles GRD_Info.EnterCell
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' Only the New Junction Name column becomes editable, and LeaveCell turns editing
                ' off again, so the other columns can't be typed into.
                If GRD_Info.Col = SplitIntElvCol.Name Then GRD_Info.Editable = Classic.EditableSettings.flexEDKbdMouse
        End Select
    End Sub

    Private Sub GRD_Info_LeaveCell(sender As Object, e As EventArgs) Handles GRD_Info.LeaveCell
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                GRD_Info.Editable = Classic.EditableSettings.flexEDNone
        End Select
    End Sub

    Private Sub GRD_Info_MouseClick(sender As Object, e As MouseEventArgs) Handles GRD_Info.MouseClick
        ' Clicks outside a valid grid region are ignored.
        If Not GridClickedInValidRegion(GRD_Info, MouseX, MouseY) Then Exit Sub
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' Row 0 is the header, so only data rows in the Split At column toggle; HovRow
                ' doubles as the IsChecked index.
                If HovCol = SplitIntElvCol.SplitOn AndAlso HovRow > 0 Then
                    If GRD_Info.GetCellCheck(HovRow, HovCol) = CheckEnum.Unchecked Then
                        GRD_Info.SetCellCheck(HovRow, HovCol, CheckEnum.Checked)
                        IsChecked(HovRow) = True
                    Else
                        GRD_Info.SetCellCheck(HovRow, HovCol, CheckEnum.Unchecked)
                        IsChecked(HovRow) = False
                    End If
                    UpdateSelectionCount()
                End If
        End Select
    End Sub

    Private Sub GRD_Info_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_Info.MouseEnterCell
        HovRow = e.Row
        HovCol = e.Col
    End Sub


    ''' <summary>
    ''' Reads the grid, not IsChecked, and appends the elevation and name of each ticked row in row
    ''' order. Elevation is parsed from the shown text, so a value displayed as "12.35" is passed on
    ''' as 12.35. A name that was never typed is passed on as an empty string.
    ''' </summary>
    Private Sub GetTableInfo()
        With GRD_Info
            For currentRow As Integer = 1 To .Rows - 1
                Select Case FormUsage
                    Case FormUsageEnum.formUsageSplitIntermediateElevations
                        If .GetCellCheck(currentRow, SplitIntElvCol.SplitOn) = CheckEnum.Checked Then
                            SelectedElevations.Add(CommonNumbers.CSingle(CStr(.Cell(Classic.CellPropertySettings.flexcpText, currentRow, SplitIntElvCol.Elevation)), False, False))
                            NewJctNames.Add(CStr(.Cell(Classic.CellPropertySettings.flexcpText, currentRow, SplitIntElvCol.Name)))
                        End If
                End Select
            Next
        End With
    End Sub

    Private ReadOnly Property NumChecked() As Integer
        Get
            ' Counts ticks in the grid, skipping header row 0.
            NumChecked = 0
            For i = 1 To GRD_Info.Rows - 1
                If GRD_Info.GetCellCheck(i, 0) = CheckEnum.Checked Then NumChecked += 1
            Next
        End Get
    End Property

    Private Sub UpdateSelectionCount()
        ' Rows - 1 leaves out the header, e.g. "2 of 5 selected."
        LBL_Info.Text = NumChecked & " of " & GRD_Info.Rows - 1 & " selected."
    End Sub

    ''' <summary>
    ''' Replaces the table with rows from a CSV file. The file must have a 5-column header beginning
    ''' "Split At", or a 4-column header beginning "Total Length" with no Split At column. The
    ''' file's rows replace the intermediate points, while the pipe's original downstream endpoint
    ''' values are kept at the end of the lists.
    ''' </summary>
    Private Sub mImport_Click(sender As Object, e As EventArgs) Handles mImport.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations

                Dim openFileDiag As New OpenFileDialog
                Dim DiagResult As DialogResult
                With openFileDiag
                    .CheckPathExists = True
                    .Title = "Import Split Intermediate Elevation Selection"
                    .Filter = "Comma-Separated File (*.csv)|*.csv"
                    .FilterIndex = 1
                    .DefaultExt = "csv"
                End With

                'Get the name of the file to UPLOAD
                DiagResult = openFileDiag.ShowDialog()
                If DiagResult = Windows.Forms.DialogResult.OK Then
                    Dim lines() As String
                    Try
                        ' A read failure is shown to the user, and the table is left unchanged.
                        lines = System.IO.File.ReadAllLines(openFileDiag.FileName)
                    Catch ex As Exception
                        ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                    Dim headerRow() As String = lines(0).Split(","c)
                    ' These comparisons use Option Compare Text, except StartsWith, which checks
                    ' the 4-column header's first field; export writes "Total Length" followed by
                    ' a space and the units in brackets.
                    If headerRow.Length = 5 Then
                        If headerRow(SplitIntElvCol.SplitOn) <> "Split At" Then
                            ShowMessage("Incorrect file format. Only import files that have been previously exported from this form.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    ElseIf headerRow.Length = 4 Then
                        If Not headerRow(SplitIntElvCol.TotalLength - 1).StartsWith("Total Length") Then
                            ShowMessage("Incorrect file format. Only import files that have been previously exported from this form.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Else
                        ShowMessage("Incorrect file format. Only import files that have been previously exported from this form.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If


                    Dim newTotalLength As Single = 0
                    Dim newElv As Single
                    Dim newSegLen As Single
                    Dim newName As String
                    Dim newIsChecked As Boolean
                    ' Saves the downstream endpoint entry before the lists are cleared, so it can
                    ' be appended again after the imported rows.
                    Dim trailingSplits As New List(Of Object)
                    trailingSplits.Add(AllTotalLengths(AllTotalLengths.Count - 1))
                    trailingSplits.Add(AllSegLengths(AllSegLengths.Count - 1))
                    trailingSplits.Add(AllElevations(AllElevations.Count - 1))

                    AllTotalLengths.Clear()
                    AllSegLengths.Clear()
                    AllElevations.Clear()

                    Dim newJctField As New List(Of String)
                    IsChecked.Clear()

                    ' A zero placeholder for the upstream endpoint at index 0 keeps list index i
                    ' equal to grid row i.
                    AllTotalLengths.Add(0)
                    AllSegLengths.Add(0)
                    AllElevations.Add(0)
                    IsChecked.Add(False)
                    newJctField.Add("")

                    ' With 4 columns, every field index shifts left by one: SegLength 2 reads
                    ' field 1 and Name 4 reads field 3.
                    Dim ColumnOffset As Integer = If(headerRow.Length <> 5, 1, 0)
                    Dim hasSegVariation As Boolean = False

                    ' Each data line becomes one intermediate row. The total is recomputed as a
                    ' running sum of the imported segment lengths from zero and compared with the
                    ' file's own total column; any mismatch found by NearRealNumbers marks
                    ' hasSegVariation.
                    For LineIndex As Integer = 1 To lines.Length - 1
                        Dim currentLine() As String = lines(LineIndex).Split(","c)
                        newSegLen = CSng(currentLine(SplitIntElvCol.SegLength - ColumnOffset))
                        newTotalLength += newSegLen
                        If Not NearRealNumbers(newTotalLength, currentLine(SplitIntElvCol.TotalLength - ColumnOffset), 0.99999) Then hasSegVariation = True
                        newElv = CSng(currentLine(SplitIntElvCol.Elevation - ColumnOffset))
                        newName = currentLine(SplitIntElvCol.Name - ColumnOffset)
                        ' A 4-column file has no tick column, so every row is imported unticked;
                        ' otherwise only "Yes" ticks a row.
                        newIsChecked = If(ColumnOffset = 1, False, If(currentLine(0) = "Yes", True, False))
                        AllTotalLengths.Add(newTotalLength)
                        AllSegLengths.Add(newSegLen)
                        AllElevations.Add(newElv)
                        newJctField.Add(newName)
                        IsChecked.Add(newIsChecked)
                    Next
                    AllTotalLengths.Add(CSng(trailingSplits(0)))
                    AllSegLengths.Add(CSng(trailingSplits(1)))
                    AllElevations.Add(CSng(trailingSplits(2)))
                    newJctField.Add("")
                    IsChecked.Add(False)

                    ' The last data line's Total Length field, at field 0 or 1 depending on the
                    ' column count.
                    Dim newLengthSplit As String = lines(lines.Length - 1).Split(","c)(If(headerRow.Length <> 5, 0, 1))

                    ' Only the first mismatch that applies is raised, in this order: segment/total
                    ' disagreement, then a final total that differs from the current grid's last
                    ' row as text, then a different row count. Cancel rebuilds the table from the
                    ' original pipe, which discards the imported lists.
                    If hasSegVariation Then
                        If ShowMessage("Length segment data does not match total length data. Length segments will take precedence. Do you wish to continue and change the total length of the resulting pipes?", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                            SetupFormForSplitPipeIntermediateElev(origPipe.PipeIndex)
                            Exit Sub
                        End If
                    ElseIf Not newLengthSplit = GRD_Info.TextMatrix(GRD_Info.Rows - 1, 1) Then
                        If ShowMessage("Length of imported pipe is a different length than original pipe. Do you wish to continue and change the total length of the resulting pipes?", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                            SetupFormForSplitPipeIntermediateElev(origPipe.PipeIndex)
                            Exit Sub
                        End If
                    ElseIf Not lines.Length = GRD_Info.Rows Then
                        If ShowMessage("Imported pipe has a different number of segments than original pipe. Do you wish to continue and change the total segments of the resulting pipes?", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                            SetupFormForSplitPipeIntermediateElev(origPipe.PipeIndex)
                            Exit Sub
                        End If
                    End If

                    With GRD_Info
                        'Set defaults based on existing pipe characteristics
                        .Clear()

                        .Cols = 5
                        .ExtendLastCol = True
                        .Rows = 1
                        .FixedCols = 0
                        .FixedRows = 1
                        .AllowDragging = AllowDraggingEnum.None
                        .MergeCells = Classic.MergeSettings.flexMergeFree
                        .AllowSorting = AllowSortingEnum.None
                        .AllowResizing = AllowResizingEnum.None
                        .InitRENVEVIAGrid(Me.Name, True)
                        .InitCellDataStructForRow(0)

                        .RowHeight(0) = 40
                        .ColWidth(0) = 50
                        .ColWidth(4) = 100
                        .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.SplitOn) = "Split At"
                        .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.TotalLength) = "Total Length" & vbNewLine & "(" & origPipe.LengthUnits & ")"
                        .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.SegLength) = "Segment Length" & vbNewLine & "(" & origPipe.LengthUnits & ")"
                        .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.Elevation) = "Elevation" & vbNewLine & "(" & origPipe.LengthUnits & ")"
                        .Cell(Classic.CellPropertySettings.flexcpText, 0, SplitIntElvCol.Name) = "New Junction Name"
                        For col As Integer = 0 To 4
                            SetGridCellAlignment(GRD_Info, TextAlignEnum.CenterCenter, 0, col)
                        Next

                        ' Before each AddItem, .Rows equals the number of the row about to be
                        ' added, so the first pass reads list index 1, matching the placeholder at
                        ' index 0.
                        For LineIndex As Integer = 1 To lines.Length - 1
                            newSegLen = AllSegLengths.Item(.Rows)
                            newTotalLength = AllTotalLengths.Item(.Rows)
                            newElv = AllElevations.Item(.Rows)
                            newName = newJctField.Item(.Rows)
                            newIsChecked = IsChecked.Item(.Rows)

                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)

                            ' Restores the imported tick state, which IsChecked already holds at
                            ' the same index.
                            .SetCellCheck(.Rows - 1, SplitIntElvCol.SplitOn, If(Not newIsChecked, CheckEnum.Unchecked, CheckEnum.Checked))
                            .Cell(Classic.CellPropertySettings.flexcpPictureAlignment, .Rows - 1, SplitIntElvCol.SplitOn) = ImageAlignEnum.CenterCenter
                            .Cell(Classic.CellPropertySettings.flexcpText, .Rows - 1, SplitIntElvCol.TotalLength) = If(newTotalLength Mod 1 = 0, newTotalLength, newTotalLength.ToString("F2"))
                            .Cell(Classic.CellPropertySettings.flexcpText, .Rows - 1, SplitIntElvCol.SegLength) = If(newSegLen Mod 1 = 0, newSegLen, newSegLen.ToString("F2"))
                            .Cell(Classic.CellPropertySettings.flexcpText, .Rows - 1, SplitIntElvCol.Elevation) = If(newElv Mod 1 = 0, newElv, newElv.ToString("F2"))
                            ' Names come straight from the file's Name field.
                            .Cell(Classic.CellPropertySettings.flexcpText, .Rows - 1, SplitIntElvCol.Name) = newName

                        Next
                    End With
                    SetGridColAlignment(GRD_Info, TextAlignEnum.LeftCenter, SplitIntElvCol.Name, 1, CType(-1, TextAlignEnum))
                    UpdateSelectionCount()
                    ShowMessage("Table imported successfully.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes one CSV line per grid row, header included. The first field is "Yes" or "No" for data
    ''' rows. Line breaks are removed from the first header cell and turned into spaces in the
    ''' others, so the header reads like "Total Length (units)", which import checks.
    ''' </summary>
    Private Sub ExportToFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToFileToolStripMenuItem.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                Dim saveFileDiag As New SaveFileDialog
                Dim DiagResult As DialogResult
                With saveFileDiag
                    .OverwritePrompt = True
                    .CheckPathExists = True
                    .Title = "Export Split Intermediate Elevation Selection"
                    .Filter = "Comma-Separated File (*.csv)|*.csv"
                    .FilterIndex = 1
                    .DefaultExt = "csv"
                End With

                DiagResult = saveFileDiag.ShowDialog()
                If DiagResult = Windows.Forms.DialogResult.OK Then
                    Dim writeFileNumber As Integer
                    ' Uses the VB file-number functions; output mode replaces any existing file.
                    writeFileNumber = FreeFile()
                    Try
                        FileOpen(writeFileNumber, saveFileDiag.FileName, OpenMode.Output)
                    Catch ex As Exception
                        ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try
                    ' Row 0 writes the header text; later rows write the tick state and then the
                    ' shown text of columns 1 to 4.
                    For RowIndex As Integer = 0 To GRD_Info.Rows - 1
                        Dim printString As String

                        If RowIndex > 0 Then
                            printString = If(GRD_Info.GetCellCheck(RowIndex, SplitIntElvCol.SplitOn) = CheckEnum.Checked, "Yes", "No")
                        Else
                            printString = GRD_Info.TextMatrix(RowIndex, 0).Replace(vbNewLine, "")
                        End If

                        For ColIndex As Integer = 1 To GRD_Info.Cols - 1
                            printString &= "," & GRD_Info.TextMatrix(RowIndex, ColIndex).Replace(vbNewLine, " ")
                        Next
                        PrintLine(writeFileNumber, printString)

                    Next
                    ' Reached only after the open succeeded, so the file number is always open
                    ' here.
                    FileClose(writeFileNumber)
                    ShowMessage("Table exported successfully.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
        End Select
    End Sub

    Private Sub mCopy_Click_1(sender As Object, e As EventArgs) Handles mCopy.Click
        Select Case FormUsage
            Case FormUsageEnum.formUsageSplitIntermediateElevations
                ' Copies the whole grid to the clipboard for this usage only.
                CopyGridToClipboard(GRD_Info)
        End Select

    End Sub

    Private Sub GRD_Info_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Info.KeyDownEdit
        ' Ctrl+V inside an edited cell moves focus to the edit button and then hands the grid to
        ' SpecWindowPasteMultipliers.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditInfoGrid.Focus()
            SpecWindowPasteMultipliers(GRD_Info, False)
        End If
    End Sub

    Private Sub GRD_Info_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Info.MouseWheel
        With GRD_Info
            ' Scrolls a fixed 5 rows per wheel event, whatever the delta. It moves up only while
            ' TopRow is at least 1 and down only while BottomRow is below Rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
#End Region

End Class
