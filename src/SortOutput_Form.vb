' Lets the user reorder the rows of the pipe and junction result grids on FORMOutput by a chosen
' column, either ascending or descending, and optionally by absolute value. On load, LoadLists
' fills the two choice lists from the output display order, and each entry carries the grid column
' it sorts by. The option handlers keep the Sort button and the example captions in step with the
' chosen orders. Clicking Sort passes the chosen column and order to SortGrid once per table.
' SortGrid snapshots each data row, sorts row indices by the key column, rebuilds the grid in that
' order and has ReOrderMSOutputObj reorder the matching output objects, and then the form closes.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Friend Class SortOutput_Form

    ''' <summary>
    ''' Only read in the Load handler: while it is False, the form's fore color is reset to the
    ''' system window text color.
    ''' </summary>
    Friend RENVEVIAListBoxesInitialized As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it works on the list controls the designer has
        ' just created.
        CommonControls.InitListControls(Me)
    End Sub

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click

        Me.Close()

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        HelpSource.HelpLinks(HelpSource.HelpEnum.Sort_Tables).OpenHelpFile()

    End Sub

    Private Sub BTN_Sort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Sort.Click
        Dim JctGridIndex, GridIndex, Tab As Integer
        Dim Absolute As Boolean

        ' In EXE_Mode a runtime error during sorting is skipped and execution continues with the
        ' next statement, so the form still reaches the close at the end.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If CHK_PipeAbsolute.CheckState = CheckState.Checked Then
            Absolute = True
        Else
            Absolute = False
        End If

        'Pipe grid
        If OPT_PipeSort_Descending.Checked Then
            ' The selected entry's value is the grid column to sort by, with 0 for the number
            ' column. 0 is passed for the descending option and 1 for ascending, and the last
            ' argument 0 marks the pipe table. With the do-not-sort option checked, neither branch
            ' runs and the grid is left as it is.
            SortGrid(FORMOutput.GRD_PipeOutput, LST_PipeSort.RENVEVIAList(LST_PipeSort.SelectedIndex).Value, 0, Absolute, 0)
        ElseIf OPT_PipeSort_Ascending.Checked Then
            SortGrid(FORMOutput.GRD_PipeOutput, LST_PipeSort.RENVEVIAList(LST_PipeSort.SelectedIndex).Value, 1, Absolute, 0)
        End If

        'Junction grid
        If CHK_JctAbsolute.CheckState = CheckState.Checked Then
            Absolute = True
        Else
            Absolute = False
        End If

        With FORMOutput
            Tab = .TAB_JunctionOutput.SelectedIndex
            ' Only the junction grid on the visible tab is sorted. The tab's Tag holds its index
            ' into GRDLST_JunctionOutput, and a negative Tag leaves that tab unsorted.
            GridIndex = CInteger(.TAB_JunctionOutput.TabPages(Tab).Tag)
            If GridIndex >= 0 Then
                JctGridIndex = GridIndex
                If OPT_JctSort_Descending.Checked Then
                    SortGrid(.GRDLST_JunctionOutput(JctGridIndex), LST_JctSort.RENVEVIAList(LST_JctSort.SelectedIndex).Value, 0, Absolute, 1)
                ElseIf OPT_JctSort_Ascending.Checked Then
                    SortGrid(.GRDLST_JunctionOutput(JctGridIndex), LST_JctSort.RENVEVIAList(LST_JctSort.SelectedIndex).Value, 1, Absolute, 1)
                End If
            End If
        End With

        ' Closes the form once both tables have been handled.
        BTN_Close_Click(BTN_Close, New System.EventArgs())

    End Sub

    Private Sub SortOutputForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' The Ctrl+K branch takes no action. F1 opens the same help topic as the Help button.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If
    End Sub

    Private Sub SortOutputForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        CommonControls.SetFonts(Me)
        CommonControls.AddOrRemoveControlBox(Me, True)

        If Not RENVEVIAListBoxesInitialized Then
            Me.ForeColor = SystemColors.WindowText
        End If

        LoadLists()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Maps an order option to the example caption shown beside it: 0 for descending, 1 for
    ''' ascending, and 2 for do-not-sort, which clears the caption.
    ''' </summary>
    Private Function GetCaption(ByRef Index As Integer) As String
        Dim Temp As String

        Select Case Index
            Case 0
                Temp = "(e.g., 8, 7, 6...)"
            Case 1
                Temp = "(e.g., 1, 2, 3...)"
            Case 2
                Temp = ""
        End Select

        GetCaption = Temp

    End Function

    Private Sub LoadLists()
        Dim Index, i As Integer

        'Pipe Results
        With LST_PipeSort
            ' Entry 0 sorts by the number column (value 0) and is also the fallback selection
            ' below.
            .RENVEVIAListAdd("Pipe Number", 0)
            ' Offers only parameters in use, taken in display order, whose CanBeSorted flag is
            ' set. Each entry's value is the grid column holding that parameter.
            For i = 1 To OutputData.NumPipeParamsUsed
                Index = OutputData.DisplayOrderPipe(i).ParamID
                If PipeOutputParams(Index).CanBeSorted Then
                    .RENVEVIAListAdd(PipeOutputParams(Index).OutputCtrlName, OutputData.DisplayOrderPipe(i).GridColumn)
                    ' Preselects the parameter whose display position equals the grid's current
                    ' column, so the list opens on that column.
                    If FORMOutput.GRD_PipeOutput.Col = i Then
                        .SelectedItem = .RENVEVIAList(.RENVEVIAListGetIndex(PipeOutputParams(Index).OutputCtrlName))
                    End If
                End If
            Next i
            ' Falls back to the number entry so that SelectedIndex is never -1 when BTN_Sort
            ' indexes RENVEVIAList.
            If .SelectedIndex < 0 Then
                .SelectedIndex = 0
            End If
        End With

        'Junction Results
        With LST_JctSort
            .RENVEVIAListAdd("Junction Number", 0)
            For i = 1 To OutputData.NumJctParamsUsed
                Index = OutputData.DisplayOrderJct(i).ParamID
                If JctOutputParams(Index).CanBeSorted Then
                    .RENVEVIAListAdd(JctOutputParams(Index).OutputCtrlName, OutputData.DisplayOrderJct(i).GridColumn)
                    ' The junction preselection is always based on the first junction grid's
                    ' current column, whichever tab is shown at sort time.
                    If FORMOutput.GRDLST_JunctionOutput(0).Col = i Then
                        .SelectedItem = .RENVEVIAList(.RENVEVIAListGetIndex(JctOutputParams(Index).OutputCtrlName))
                    End If
                End If
            Next i
            If .SelectedIndex < 0 Then
                .SelectedIndex = 0
            End If
        End With

    End Sub

    ''' <summary>
    ''' Sorts one grid in place by column SortCol. The row arrays are sized to the grid's row count
    ''' and used from index 1, because row 0 is the header and is kept. Each row is captured, an
    ''' index array is sorted together with the key values, and the grid is rebuilt from the
    ''' captured rows in that index order.
    ''' </summary>
    Private Sub SortGrid(ByRef GridData As C1FlexGridClassic, ByVal SortCol As Integer, ByVal SortOrder As Integer, _
      ByVal Absolute As Integer, ByVal GridType As Integer)
        'SortOrder is 1 for ascending; 0 for descending.

        Dim SortCell(GridData.Rows - 1) As Single
        Dim SortCellIndex(GridData.Rows - 1) As Integer
        Dim SortCellTxt(GridData.Rows - 1) As String
        Dim SortCellDTxt(GridData.Rows - 1) As String
        Dim SortKey(GridData.Rows - 1) As Integer
        Dim i, NumRows As Integer
        Dim SortingTxt As Boolean
        Dim TempArray(GridData.Rows - 1, GridData.Cols - 1) As RENVEVIAGrid.RENVEVIACellDataStruct
        Dim j As Integer
        Dim CancelFORM As New Cancel_Form

        If GridType = 0 Then
            CancelFORM.LBL_Info.Text = "Sorting Pipe Table by " & (LST_PipeSort.Text).Trim
        Else
            CancelFORM.LBL_Info.Text = "Sorting Junction Table by " & (LST_JctSort.Text).Trim
        End If
        ' Centers the label on the dialog; for example, a form 300 wide with a label 120 wide
        ' gives Left = 150 - 60 = 90.
        CancelFORM.LBL_Info.Left = (CancelFORM.Width / 2) - (CancelFORM.LBL_Info.Width / 2)
        CancelFORM.Show()
        CancelFORM.Refresh()

        SortingTxt = False
        ' Column 0 is always compared as numbers. For a parameter column, the TextOnlyOutput flag
        ' of the parameter at that display-order position chooses string comparison over numeric.
        If SortCol > 0 Then
            If GridType = 0 Then
                If PipeOutputParams(OutputData.DisplayOrderPipe(SortCol).ParamID).TextOnlyOutput Then
                    SortingTxt = True
                End If
            Else
                If JctOutputParams(OutputData.DisplayOrderJct(SortCol).ParamID).TextOnlyOutput Then
                    SortingTxt = True
                End If
            End If
        End If

        With GridData
            '  Turn off to avoid problems with moving columns interactively
            .Visible = False

            NumRows = .Rows
            For i = 1 To NumRows - 1
                SortCellIndex(i) = i
                ' Selecting the whole row makes Clip return the text of every cell, which AddItem
                ' later uses to recreate the row.
                .Row = i
                .RowSel = i

                .Col = 0
                .ColSel = .Cols - 1
                ' The RowData key and each cell's data are saved separately from Clip, because
                ' Clip carries only text.
                SortKey(i) = CInt(.RowData(i))
                SortCellDTxt(i) = (.Clip)

                .Col = SortCol
                If SortingTxt Then
                    SortCellTxt(i) = (.Text).Trim
                Else
                    ' With Absolute set, values -5 and 3 become keys 5 and 3, so -5 ranks as the
                    ' larger.
                    SortCell(i) = CommonNumbers.CSingle(.Text)
                    If Absolute = True Then SortCell(i) = System.Math.Abs(SortCell(i))
                End If
                For j = 0 To .Cols - 1
                    TempArray(i, j) = .Cell(CellPropertySettings.flexcpData, i, j)
                Next j
            Next i

            ' DoEvents lets the cancel dialog take a click. On cancel the grid is only made
            ' visible again, because no row has been changed yet, and the form closes.
            System.Windows.Forms.Application.DoEvents()
            If CancelFORM.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                .Visible = True
                CancelFORM.Close()
                Call BTN_Close_Click(BTN_Close, New System.EventArgs()) ' Cancel button clicked, close without sorting
                Exit Sub
            End If

            If SortingTxt Then
                If SortOrder = 0 Then
                    ' SortOrder 0 goes to the routines named Ascending and 1 to those named
                    ' Descending. Each sorts the keys together with SortCellIndex over rows 1 to
                    ' Rows - 1, so SortCellIndex(i) becomes the original row placed at position i.
                    Call SortStringArrayWithIntegerAscending(SortCellTxt, SortCellIndex, .Rows - 1)
                Else
                    Call SortStringArrayWithIntegerDescending(SortCellTxt, SortCellIndex, .Rows - 1)
                End If
            Else
                If SortOrder = 0 Then
                    Call SortSingleArrayWithIntegerAscending(SortCell, SortCellIndex, .Rows - 1)
                Else
                    Call SortSingleArrayWithIntegerDescending(SortCell, SortCellIndex, .Rows - 1)
                End If
            End If

            System.Windows.Forms.Application.DoEvents()
            ' Second cancel check after sorting. The grid itself is still untouched, so closing
            ' here keeps the original order.
            If CancelFORM.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                .Visible = True
                CancelFORM.Close()
                Call BTN_Close_Click(BTN_Close, New System.EventArgs()) ' Cancel button clicked, close without sorting
                Exit Sub
            End If

            ' Keeps only the header row, then appends the captured rows in sorted order. For
            ' example, SortCellIndex = (_, 3, 1, 2) puts old row 3 first, together with its
            ' RowData key and cell data.
            .Rows = 1
            For i = 1 To NumRows - 1
                .AddItem(SortCellDTxt(SortCellIndex(i)))
                .RowData(i) = SortKey(SortCellIndex(i))
                For j = 0 To .Cols - 1
                    .Cell(CellPropertySettings.flexcpData, i, j) = TempArray(SortCellIndex(i), j)
                Next j
            Next i

            .Visible = True
        End With


        If GridType = 0 Then
            ' Passes the same index mapping so the stored output objects are reordered to match
            ' the new grid rows.
            Call ReOrderMSOutputObj(ComponentData.objtypesEnum.objtypePipe, SortCellIndex)
        Else
            Call ReOrderMSOutputObj(ComponentData.objtypesEnum.objtypeJct, SortCellIndex)
        End If


        CancelFORM.Close()
    End Sub

    Private Sub OPT_PipeSort_Ascending_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_PipeSort_Ascending.CheckedChanged
        ' The Sort button is disabled only when both tables are set to do not sort. The pipe
        ' caption shows the example for the chosen order.
        If OPT_PipeSort_DoNotSort.Checked And OPT_JctSort_DoNotSort.Checked Then
            BTN_Sort.Enabled = False
        Else
            BTN_Sort.Enabled = True
        End If
        LBL_Pipe.Text = GetCaption(1)
    End Sub
    Private Sub OPT_PipeSort_Descending_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_PipeSort_Descending.CheckedChanged
        If OPT_PipeSort_DoNotSort.Checked And OPT_JctSort_DoNotSort.Checked Then
            BTN_Sort.Enabled = False
        Else
            BTN_Sort.Enabled = True
        End If
        LBL_Pipe.Text = GetCaption(0)
    End Sub
    Private Sub OPT_PipeSort_DoNotSort_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_PipeSort_DoNotSort.CheckedChanged
        If OPT_PipeSort_DoNotSort.Checked And OPT_JctSort_DoNotSort.Checked Then
            BTN_Sort.Enabled = False
        Else
            BTN_Sort.Enabled = True
        End If
        LBL_Pipe.Text = GetCaption(2)
    End Sub
    Private Sub OPT_JctSort_Ascending_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_JctSort_Ascending.CheckedChanged
        ' Same enabling rule as the pipe handlers, but this one updates the junction caption.
        If OPT_PipeSort_DoNotSort.Checked And OPT_JctSort_DoNotSort.Checked Then
            BTN_Sort.Enabled = False
        Else
            BTN_Sort.Enabled = True
        End If
        LBL_Jct.Text = GetCaption(1)
    End Sub
    Private Sub OPT_JctSort_Descending_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_JctSort_Descending.CheckedChanged
        If OPT_PipeSort_DoNotSort.Checked And OPT_JctSort_DoNotSort.Checked Then
            BTN_Sort.Enabled = False
        Else
            BTN_Sort.Enabled = True
        End If
        LBL_Jct.Text = GetCaption(0)
    End Sub
    Private Sub OPT_JctSort_DoNotSort_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_JctSort_DoNotSort.CheckedChanged
        If OPT_PipeSort_DoNotSort.Checked And OPT_JctSort_DoNotSort.Checked Then
            BTN_Sort.Enabled = False
        Else
            BTN_Sort.Enabled = True
        End If
        LBL_Jct.Text = GetCaption(2)
    End Sub
End Class
