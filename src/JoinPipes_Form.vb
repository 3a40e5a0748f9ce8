' Lets the user pick which junctions to combine, using the junction rows that JoinManager holds in
' its JoinTable, and on OK calls JoinManager.ExecuteJoin for each one picked. Each row carries a
' Shown flag, set by the three display checkboxes, and a Join flag, set by the grid checkboxes and
' the selection buttons. UpdateDataGrid must recompute Shown and rebind the grid before
' UpdateLabels counts rows, since the counts read Shown. After any change to Join, UpdateLabels
' has to run again so that MarkedToCombine, which the OK handler relies on, stays current.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports CodeBase.JoinPipes

Friend Class JoinPipes_Form

    Private JoinManager As JoinManager
    ''' <summary>
    ''' Count of rows that are both Shown and marked Join, recomputed only by UpdateLabels;
    ''' BTN_OK_Click uses it to decide whether to join anything and as the total in its progress
    ''' text.
    ''' </summary>
    Private MarkedToCombine As Integer

    Friend Sub New(ByVal JoinManager As JoinManager, ByVal ShowAllJunctionsInitially As Boolean)

        ' Assigned before InitializeComponent, so any handler that runs during or after form setup
        ' can already reach the table.
        MyClass.JoinManager = JoinManager

        ' This call is required by the designer.
        InitializeComponent()

        ' With no junctions selected in the workspace, the selected-only filter would hide every
        ' row, so all junctions are shown instead.
        If SelectedObjs.NumSelectedJcts = 0 Then
            ShowAllJunctionsInitially = True
        End If
        If ShowAllJunctionsInitially Then
            ' If the box was checked, this raises CheckedChanged, whose handler rebuilds the grid
            ' and labels; the calls below then repeat that work.
            CHK_ShowOnlyWkspSelected.Checked = False
        End If

        ' Order matters: UpdateDataGrid sets Shown and binds the grid, UpdateLabels counts Shown
        ' rows, and SetupGridDisplay looks up grid columns by name, which needs the bound data
        ' source.
        UpdateDataGrid()
        UpdateLabels()
        SetupGridDisplay()

    End Sub

    Private Sub JoinPipes_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetFonts(Me)

    End Sub

    Private Sub SetupGridDisplay()

        'JOIN column
        With GridView1.Columns.Item(JoinManager.Data.JoinTable.JoinColumn.ColumnName)
            .OptionsColumn.FixedWidth = True
            .Width = 50
        End With
        ' A fresh check editor is attached to the Join column so that its CheckedChanged fires on
        ' every click, refreshing the counts at once rather than when the row is left.
        Dim JoinCheckbox As New RepositoryItemCheckEdit
        JoinCheckbox.CheckBoxOptions.Style = CheckBoxStyle.Default
        GridView1.Columns.Item(JoinManager.Data.JoinTable.JoinColumn.ColumnName).ColumnEdit = JoinCheckbox
        AddHandler JoinCheckbox.CheckedChanged, AddressOf JoinCheckChanged

        'TAG column
        With GridView1.Columns.Item(JoinManager.Data.JoinTable.TagColumn.ColumnName)
            .OptionsColumn.ReadOnly = True
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.AllowFocus = False
            .OptionsColumn.FixedWidth = True
            .Width = 70
            .Caption = "Number"
            ' Rows are sorted ascending by tag, shown under the caption "Number".
            .SortIndex = 1
            .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        End With

        'Name column
        With GridView1.Columns.Item(JoinManager.Data.JoinTable.NameColumn.ColumnName)
            .OptionsColumn.ReadOnly = True
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.AllowFocus = False
            .OptionsColumn.FixedWidth = True
            .Width = 120
        End With

        'Details column
        With GridView1.Columns.Item(JoinManager.Data.JoinTable.DetailsColumn.ColumnName)
            .OptionsColumn.ReadOnly = True
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.AllowFocus = False
        End With

        'Hidden columns
        GridView1.Columns.Item(JoinManager.Data.JoinTable.IndexColumn.ColumnName).Visible = False
        GridView1.Columns.Item(JoinManager.Data.JoinTable.TypeColumn.ColumnName).Visible = False
        GridView1.Columns.Item(JoinManager.Data.JoinTable.SelectedColumn.ColumnName).Visible = False
        GridView1.Columns.Item(JoinManager.Data.JoinTable.ShownColumn.ColumnName).Visible = False

    End Sub

    Private Sub UpdateDataGrid()

        'Set Shown value for each row of JoinTable based on user-selected checkboxes
        For Each Row In JoinManager.Data.JoinTable
            Row.Shown = True
            If Row.Type = JoinManager.JoinType.JoinableWithDataLoss AndAlso CHK_ShowCanJoinWithDataLoss.Checked = False Then
                Row.Shown = False
            End If
            If Row.Type = JoinManager.JoinType.NotJoinable AndAlso CHK_ShowCannotJoin.Checked = False Then
                Row.Shown = False
            End If
            If Row.Selected = False AndAlso CHK_ShowOnlyWkspSelected.Checked = True Then
                Row.Shown = False
            End If
        Next

        'Use the Shown value to filter the rows in the grid data
        Dim view As New DataView(JoinManager.Data.JoinTable)
        ' Filters on the Shown column just written; a new DataView is built on each call and
        ' replaces the previous data source.
        view.RowFilter = "Shown = True"

        'Reset the grid's data source to this filtered view.
        GridControl1.DataSource = view

    End Sub

    Private Sub UpdateLabels()

        ' Reset because the loop below counts into it, and it is also read after this method
        ' returns.
        MarkedToCombine = 0
        Dim NumberTotalCombinable As Integer
        Dim NumberCurrentlyShown As Integer
        Dim NumberMarkedWithDataLoss As Integer
        Dim NumberTotalRows As Integer

        'Change CountCombinableLabel to reflect checkbox status
        For Each Row In JoinManager.Data.JoinTable
            ' Combinable counts include hidden rows, so the difference from the shown count gives
            ' the number of combinable junctions left out by the filters.
            If Row.Type = JoinManager.JoinType.Joinable OrElse Row.Type = JoinManager.JoinType.JoinableWithDataLoss Then
                NumberTotalCombinable += 1
                If Row.Shown Then
                    NumberCurrentlyShown += 1
                End If
            End If
            If Row.Shown Then
                NumberTotalRows += 1
                If Row.Join Then
                    MarkedToCombine += 1
                    If Row.Type = JoinManager.JoinType.JoinableWithDataLoss Then
                        NumberMarkedWithDataLoss += 1
                    End If
                End If
            End If
        Next

        'Update label on join pipes form
        LBL_CountCombinable.Text = $"{NumberTotalCombinable} of {MaxJctIndex} junctions can be combined"

        'Update label on workspace form
        Dim NumberNotCurrentlyShown As Integer = NumberTotalCombinable - NumberCurrentlyShown
        If NumberNotCurrentlyShown = 0 Then
            LBL_CountNotShown.Visible = False
        Else
            LBL_CountNotShown.Text = $"{NumberNotCurrentlyShown} combinable " &
                                     $"{If(NumberNotCurrentlyShown = 1, "junction is", "junctions are")}" &
                                     $" not shown"
            LBL_CountNotShown.Visible = True
        End If

        'Update the OK button text to show the number of selected junctions
        BTN_OK.Text = $"Join {MarkedToCombine} Selected Junction{If(MarkedToCombine = 1, "", "s")}"

        'Show the deselect button only if there are highlighted pipes to deselect
        If NumberMarkedWithDataLoss > 0 Then
            ' The count covers only shown rows, but the button clears Join on data-loss rows
            ' whether they are shown or not.
            BTN_DeselectDataLossJcts.Text = $"Deselect {NumberMarkedWithDataLoss} junction{If(NumberMarkedWithDataLoss > 1, "s", "")} that" & vbCrLf & $"will lose data when combined"
            BTN_DeselectDataLossJcts.Visible = True

        Else
            BTN_DeselectDataLossJcts.Visible = False
        End If

    End Sub

    Private Sub DisplayCheckboxesChanged() Handles CHK_ShowCannotJoin.CheckedChanged, CHK_ShowOnlyWkspSelected.CheckedChanged,
                                                    CHK_ShowCanJoinWithDataLoss.CheckedChanged

        ' Grid first, so Shown is current when the labels count it.
        UpdateDataGrid()
        UpdateLabels()

    End Sub

    Private Sub DeselectDataLossJcts() Handles BTN_DeselectDataLossJcts.Click

        ' Clears Join on every data-loss row, whether shown or hidden.
        For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable.Rows
            If Row.Type = JoinManager.JoinType.JoinableWithDataLoss Then
                Row.Join = False
            End If
        Next
        UpdateLabels()

    End Sub

    Private Sub JoinCheckChanged()
        'Handler for the Check Changed event on the column's editor control -- each checkbox.

        'Make 100% sure that the change has been committed to the data source
        If GridView1.PostEditor Then
            GridView1.UpdateCurrentRow()
        End If
        UpdateLabels()
    End Sub

    Private Sub UpdateColors(ByVal sender As Object, ByVal e As RowStyleEventArgs) Handles GridView1.RowStyle
        Dim View As GridView = DirectCast(sender, GridView)
        ' Negative row handles carry no data row, so only real rows are coloured; Joinable rows
        ' keep the default background.
        If (e.RowHandle >= 0) Then
            ' The Type cell value is converted with CInt and then compared with the JoinType
            ' values.
            Dim JunctionType As JoinManager.JoinType = CInt(View.GetRowCellValue(e.RowHandle, GridView1.Columns(JoinManager.Data.JoinTable.TypeColumn.ColumnName)))
            If JunctionType = JoinManager.JoinType.JoinableWithDataLoss Then
                e.Appearance.BackColor = Color.FromArgb(240, 230, 140) 'Color.Khaki
            ElseIf JunctionType = JoinManager.JoinType.NotJoinable Then
                e.Appearance.BackColor = Color.FromArgb(255, 145, 120) 'Color.Salmon
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell the grid is about to draw or edit, so the editor is chosen row by row.
    ''' </summary>
    Private Sub GridView1_CustomRowCellEdit(sender As Object, e As CustomRowCellEditEventArgs) Handles GridView1.CustomRowCellEdit

        'Get the Row that has been clicked
        Dim RowView As DataRowView = CType(GridView1.GetRow(e.RowHandle), DataRowView)
        If RowView Is Nothing Then Exit Sub
        Dim row As JoinPipesDataSet.JoinTableRow = CType(RowView.Row, JoinPipesDataSet.JoinTableRow)

        If row Is Nothing Then Exit Sub

        'Replace the checkbox with a disabled editor for junctions that cannot be combined
        If row.Type = JoinManager.JoinType.NotJoinable Then
            If e.Column.FieldName = JoinManager.Data.JoinTable.JoinColumn.ColumnName Then
                ' A button editor with its buttons removed and text editing disabled shows an
                ' inert cell, so Join cannot be toggled on rows that cannot be combined.
                Dim editor As New RepositoryItemButtonEdit()
                editor.Buttons.Clear()
                editor.TextEditStyle = TextEditStyles.DisableTextEditor
                e.RepositoryItem = editor
            End If
        End If

    End Sub

#Region "Button Handlers"
    Private Sub BTN_Select_All_Click(sender As Object, e As System.EventArgs) Handles BTN_Select_All.Click

        For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable
            ' Only visible, combinable rows are marked; hidden rows keep their current Join value.
            If Row.Shown AndAlso Row.Type <> JoinManager.JoinType.NotJoinable Then
                Row.Join = True
            End If
        Next
        UpdateLabels()

    End Sub

    Private Sub BTN_Select_None_Click(sender As Object, e As System.EventArgs) Handles BTN_Select_None.Click

        For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable
            ' Unmarks every visible row whatever its type.
            If Row.Shown Then
                Row.Join = False
            End If
        Next
        UpdateLabels()

    End Sub

    Private Sub BTN_Select_Invert_Click(sender As Object, e As System.EventArgs) Handles BTN_Select_Invert.Click

        For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable
            If Row.Shown Then
                ' Example: Join True becomes False; Join False becomes True for Joinable or
                ' JoinableWithDataLoss rows and stays False for NotJoinable ones.
                Row.Join = If(Row.Join, False, Not (Row.Type = JoinManager.JoinType.NotJoinable))
            End If
        Next
        UpdateLabels()

    End Sub

    Private Sub BTN_Select_Workspace_Click(sender As Object, e As System.EventArgs) Handles BTN_Select_Workspace.Click

        For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable
            If Row.Shown AndAlso Row.Type <> JoinManager.JoinType.NotJoinable Then
                ' Copies the workspace selection both ways, so visible combinable rows that are
                ' not selected are unmarked.
                Row.Join = Row.Selected
            End If
        Next
        UpdateLabels()

    End Sub

    Private Sub BTN_Select_Special_Click(sender As Object, e As System.EventArgs) Handles BTN_Select_Special.Click

        Cursor.Current = Cursors.WaitCursor

        'Show junctions from data table that have the Join box checked
        Dim SpecialForm As New SelectSpecial_Form(False)
        SpecialForm.AllowOnlyObjType = 1 'Only show junctions
        For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable
            If Row.Join Then
                ' Pre-checks the list entries for rows already marked, mapping each row's tag to a
                ' junction index and then to a position in the list.
                SpecialForm.LST_ShowJcts.SetItemChecked(SpecialForm.LST_ShowJcts.RENVEVIAListGetIndex(JctIndexFromTag(Row.Tag)), True)
            End If
        Next

        'Show the form and exit if form cancelled
        Cursor.Current = Cursors.Default
        SpecialForm.ShowDialog(Me)
        If FormWasCancelled(SpecialForm) Then Exit Sub

        'Check the results and copy selections to the data table
        For Index As Integer = 0 To SpecialForm.LST_ShowJcts.RENVEVIAList.Count - 1
            For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable
                If JctIndexFromTag(Row.Tag) = SpecialForm.LST_ShowJcts.RENVEVIAList(Index).Value Then

                    'Important test: the junction can be changed only if it is a combinable type
                    If Row.Type <> JoinManager.JoinType.NotJoinable Then
                        Row.Join = SpecialForm.LST_ShowJcts.GetItemChecked(Index)
                        Exit For
                    End If
                End If
            Next
        Next
        UpdateLabels()

    End Sub

    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        'Combine all the pipes in the data table that have Join=True and Shown=True

        Dim ConfirmCombine As Boolean
        Dim CombinesDone As Integer
        Dim NeedInitialSolve As Boolean

        ' If ConfirmCombine is True after this call, the form stays open and no join is done.
        ClearOutputWindows(False, True, True, ConfirmCombine, False)
        If ConfirmCombine Then Exit Sub
        ' Held True for the whole join pass and reset before closing; the early exit above happens
        ' before it is set.
        SuppressClearOutput = True
        CombinesDone = 0

        ' With nothing marked, the dialog still closes with OK but leaves the model unchanged.
        If MarkedToCombine > 0 Then
            LBL_Progress.Visible = True
            ' The form is disabled so that clicks cannot reach it while DoEvents pumps messages
            ' during the loop.
            Enabled = False
            For Each Row As JoinPipesDataSet.JoinTableRow In JoinManager.Data.JoinTable

                Cursor.Current = Cursors.WaitCursor
                ' Repeats the Shown and type checks, so marked rows that are hidden or cannot be
                ' combined are skipped.
                If (Row.Join AndAlso Row.Shown AndAlso Row.Type <> JoinManager.JoinType.NotJoinable) Then
                    JoinManager.ExecuteJoin(Row.Tag)
                    CombinesDone += 1
                    LBL_Progress.Text = $"{CombinesDone} of {MarkedToCombine} junctions done..."
                    ' Lets the progress label repaint between joins.
                    Application.DoEvents()
                End If
            Next
            Cursor.Current = Cursors.Default

            'Determine what else needs to update after the joins
            UndoRedoManager.FinalizeUndoSet(False)
            NeedInitialSolve = True
            AutoConnectAll(NeedInitialSolve, False)
            SetSolverObjConnectionIndexes(objtypesEnum.objtypeBoth, 0)
            ModelChangeEffect(-1, False, False)
            NoItemsSelected(False)
            ' Solver readiness is set from whether every object is defined after the joins.
            FORMMDI(fSolverReady) = AreAllObjDefined()

        End If


        SuppressClearOutput = False
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub BTN_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.JoinPipesForm).OpenHelpFile()

    End Sub
#End Region

End Class
