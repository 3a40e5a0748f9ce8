' Shows one or more numeric tables of a RawDataSet in a C1 FlexGrid dialog and, in the multi-table
' mode, charts them on a DevExpress chart. Each public Show method picks a FormUsage mode, builds
' that mode's header, then fills the data rows. The mode is kept in FormUsage, and the header
' layout is kept in FirstDataRowOffset and ColUnitFamily. Editing, the right-click menu, clearing
' and reading the grid back all depend on these fields, so a Show method must run before the form
' is displayed or read. In the multi-table mode, extra grids are laid out left to right in
' PNL_Grid, and only data sets whose units match the basis set are charted.
Imports System.Windows.Forms
Imports System.Drawing
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils.Controls
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Friend Class General_Table_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, ValidateEdit rejects any parsed value that is zero or negative.
    ''' </summary>
    Private AllowOnlyPositiveValues As Boolean
    Private FirstDataRowOffset As Integer
    ''' <summary>
    ''' Unit family for each grid column, passed to ParameterData.PreferredUnits and
    ''' GetGridComboUnitString. A value of -1 means the column has no unit choice, so its units cell
    ''' cannot be edited. Index 0 is the row-number column and is never read.
    ''' </summary>
    Private ColUnitFamily() As Integer
    Private FormUsage As FormUsageEnum
    ''' <summary>
    ''' The last grid placed in PNL_Grid. AddGrid positions the next grid to its right, and the form
    ''' width is derived from its right edge.
    ''' </summary>
    Private RightmostGrid As C1FlexGridClassic
    ''' <summary>
    ''' Labels of data sets left off the chart because their units differ from the basis set. A
    ''' non-empty list enables the uncharted warning label.
    ''' </summary>
    Private UnchartedGraphTitles As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Form size saved when the chart tab is opened, restored when leaving it. A width of 0 means
    ''' no size has been saved yet.
    ''' </summary>
    Private PreviousSize As Size = New Size(0, 0)

    ''' <summary>
    ''' Selects header layout, edit rules and menu behaviour. Generic mode is read-only, and
    ''' MultiGrid mode also has no right-click menu.
    ''' </summary>
    Private Enum FormUsageEnum
        formUsageGVarable
        formusagePAmbientTable
        formusageGeneric
        formusageMultiGrid
    End Enum

#Region "Event Procedures"

    ''' <summary>
    ''' Sets DialogResult before closing so the caller's ShowDialog returns Cancel.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Sets DialogResult before closing so the caller's ShowDialog returns OK, which signals that
    ''' the grid contents may be read back.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub GeneralTableForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call SetFonts(Me)

        ' In EXE_Mode, errors from the styling calls below are skipped instead of raised. SetFonts
        ' runs before this line and is not covered.
        If EXE_Mode Then On Error Resume Next
        Call AddOrRemoveControlBox(Me, True)
        Call SetFormStyles(Me, 0)
    End Sub

    Private Sub BTN_EditTransGrid_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditTransGrid.Click
        ' Opens the edit menu just below the button by using the button height as the Y offset.
        mEditGrid.Show(Sender, 0, CType(Sender, Button).Height)
    End Sub

#End Region

    ''' <summary>
    ''' Variable G mode has no units row. Rows hold time and g values, and after loading, the
    ''' caller's data set is marked with X units "seconds".
    ''' </summary>
    Friend Sub ShowVariableG(ByRef LocalRawData As RawDataSet)

        FormUsage = FormUsageEnum.formUsageGVarable
        Call LoadGVariableHeader()
        Call LoadGridData(LocalRawData, GRD_Data)
        LocalRawData.XUnits = "seconds"

        Me.Text = "Variable G Table"

    End Sub

    ''' <summary>
    ''' Builds a three-column layout: row number, time, g's. The time unit is shown in the header
    ''' text instead of a units row, which is why FirstDataRowOffset is 0 and both unit families are
    ''' -1.
    ''' </summary>
    Private Sub LoadGVariableHeader()

        Dim I As Integer

        With GRD_Data
            .Cols = 3
            FirstDataRowOffset = 0

            ReDim ColUnitFamily(2)
            ColUnitFamily(1) = -1
            ColUnitFamily(2) = -1

            ' Resizes the grid's row count. The numbering loop below then labels every row after
            ' the header, using the row count as it now stands.
            Call SetGridMaxRows(GRD_Data, FirstDataRowOffset + 1)

            .set_TextMatrix(0, 0, "Data" & vbCrLf & "Point")
            .set_TextMatrix(0, 1, "Time" & vbCrLf & "(" & ParameterData.PreferredUnits(TIME_UNITS) & ")")
            .set_TextMatrix(0, 2, "g's")

            For I = FirstDataRowOffset + 1 To .Rows - 1
                .set_TextMatrix(I, 0, ToSTR(I - FirstDataRowOffset))
            Next I

            .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            .set_ColAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
            .set_ColAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)

            .set_FixedAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            .set_FixedAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            .set_FixedAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

            ' Sizes the header row and columns 0..2 to fit the two-line captions before the
            ' general sizing below.
            .AutoSize(0, 2)
            ' Starts the cursor on the first data cell in the time column and scrolls it to the
            ' top.
            .Row = .FrozenRows + 1
            .Col = 1
            .TopRow = .FrozenRows + 1

        End With

        Call SizeGridGeneric(GRD_Data, 10, 0, False, False)
        GRD_Data.AutoSizeCol(2, 40)

    End Sub

    ''' <summary>
    ''' Refills the units row with each column's preferred units after a clear. It does nothing when
    ''' there is no units row (offset 0). Columns with family -1 keep an empty units cell.
    ''' </summary>
    Private Sub LoadDefaultUnits()

        If FirstDataRowOffset > 0 Then
            With GRD_Data
                .set_TextMatrix(1, 0, "Units")
                For I As Integer = 1 To .Cols - 1
                    If ColUnitFamily(I) <> -1 Then
                        .set_TextMatrix(FirstDataRowOffset, I, ParameterData.PreferredUnits(ColUnitFamily(I)))
                    End If
                Next I
            End With
        End If

    End Sub

    ''' <summary>
    ''' Copies X and the first Y series into columns 1 and 2. Rows are added when there are more
    ''' points than data rows. Example: offset 1 and 11 rows gives 9 data rows (2..10). For 12
    ''' points, Rows becomes 12 + 1 + 1 = 14.
    ''' </summary>
    Private Sub LoadGridData(ByRef LocalRawData As RawDataSet, ByVal GRD As C1FlexGridClassic)

        With GRD
            If LocalRawData.NumDataPoints > .Rows - FirstDataRowOffset - 1 Then .Rows = LocalRawData.NumDataPoints + FirstDataRowOffset + 1

            ' Units row: the data set's own unit string is used if UnitsExist accepts it,
            ' otherwise the column family's preferred unit. Columns with family -1 are left alone.
            If FirstDataRowOffset > 0 Then
                .set_TextMatrix(1, 0, "Units")
                If ColUnitFamily(1) <> -1 Then
                    If UnitsExist(LocalRawData.XUnits) Then
                        .set_TextMatrix(FirstDataRowOffset, 1, LocalRawData.XUnits)
                    Else
                        .set_TextMatrix(FirstDataRowOffset, 1, ParameterData.PreferredUnits(ColUnitFamily(1)))
                    End If
                End If
                If ColUnitFamily(2) <> -1 Then
                    If UnitsExist(LocalRawData.YUnits(1)) Then
                        .set_TextMatrix(FirstDataRowOffset, 2, LocalRawData.YUnits(1))
                    Else
                        .set_TextMatrix(FirstDataRowOffset, 2, ParameterData.PreferredUnits(ColUnitFamily(2)))
                    End If
                End If
            End If

            For I As Integer = 1 To LocalRawData.NumDataPoints
                .set_TextMatrix(I + FirstDataRowOffset, 1, LocalRawData.XValue(I))
                .set_TextMatrix(I + FirstDataRowOffset, 2, LocalRawData.YValue(I, 1))
            Next I

            .Row = FirstDataRowOffset + 1
            .Col = 1
            .TopRow = FirstDataRowOffset + 1
        End With

    End Sub

    ''' <summary>
    ''' Ambient pressure mode: a two-value table with a units row whose cells can be picked from a
    ''' unit combo.
    ''' </summary>
    Friend Sub ShowPAmbientTable(ByRef LocalRawData As RawDataSet)

        FormUsage = FormUsageEnum.formusagePAmbientTable

        Call LoadPAmbientTableHeader()
        Call LoadGridData(LocalRawData, GRD_Data)
        Me.Text = "Ambient Pressure Table"

    End Sub

    ''' <summary>
    ''' Builds row number, elevation and pressure columns with one frozen units row, so
    ''' FirstDataRowOffset is 1. The unit family indices 0 and 12 later drive the units combo and
    ''' the default units.
    ''' </summary>
    Private Sub LoadPAmbientTableHeader()

        Dim i As Integer

        With GRD_Data
            .Cols = 3
            GRD_Data.FrozenRows = 1
            FirstDataRowOffset = GRD_Data.FrozenRows

            ReDim ColUnitFamily(2)
            ColUnitFamily(1) = 0
            ColUnitFamily(2) = 12

            Call SetGridMaxRows(GRD_Data, FirstDataRowOffset + 1)

            ' Row 0 column 0 is blanked; row 1 column 0 gets "Units" when the data or defaults are
            ' loaded.
            .set_TextMatrix(0, 0, " ")
            .set_TextMatrix(0, 1, "Elevation")
            .set_TextMatrix(0, 2, "Ambient" & vbCrLf & "Pressure")

            For i = FirstDataRowOffset + 1 To .Rows - 1
                .set_TextMatrix(i, 0, ToSTR(i - FirstDataRowOffset))
            Next i

            .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            .set_ColAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
            .set_ColAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)

            .set_FixedAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            .set_FixedAlignment(1, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            .set_FixedAlignment(2, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

            .Row = .FrozenRows + 1
            .Col = 1
            .TopRow = .FrozenRows + 1

        End With

        Call SizeGridGeneric(GRD_Data, 10, 0, False, False)
        GRD_Data.AutoSizeCol(1, 40)
        GRD_Data.AutoSizeCol(2, 40)
    End Sub

    ''' <summary>
    ''' Hands the grid back to RawDataSet.TransferDataFromGrid starting at column 1. It passes the
    ''' current FirstDataRowOffset, which depends on which Show method built the header, so a Show
    ''' call must come first.
    ''' </summary>
    Friend Sub XferGridRawData(ByRef LocalRawData As RawDataSet, ByVal NumYCols As Integer, ByRef SortDirection As Integer)

        LocalRawData.TransferDataFromGrid(GRD_Data, 1, NumYCols, SortDirection, FirstDataRowOffset)

    End Sub

    ''' <summary>
    ''' Decides per cell whether editing may start. Generic mode blocks everything, and column 0
    ''' (row numbers) is never editable. Data rows below the frozen rows edit as free text. The
    ''' units row (Row = FrozenRows) edits only through a combo of its column's unit family.
    ''' </summary>
    Private Sub GRD_TransientData_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.BeforeEdit

        With GRD_Data
            If FormUsage = FormUsageEnum.formusageGeneric Then
                .ComboList = ""
                eventArgs.Cancel = True
            Else
                eventArgs.Cancel = False

                'if used for plotting then update the combo list to show the correct units
                .ComboList = ""
                If eventArgs.Col < 1 Then
                    eventArgs.Cancel = True
                ElseIf eventArgs.Row > .FrozenRows Then
                Else
                    'at units row so update combo list
                    If eventArgs.Row = .FrozenRows Then
                        ' A column with family -1 has no unit list, so editing its units cell is
                        ' refused.
                        If ColUnitFamily(eventArgs.Col) = -1 Then
                            eventArgs.Cancel = True
                            Exit Sub
                        Else
                            .ComboList = GetGridComboUnitString(ColUnitFamily(eventArgs.Col), False)
                        End If
                    End If

                End If
            End If
        End With

    End Sub


    Private Sub GRD_Data_BeforeMouseDown(ByVal sender As Object, ByVal e As BeforeMouseDownEventArgs) Handles GRD_Data.BeforeMouseDown

        If FormUsage = FormUsageEnum.formusageMultiGrid Then Exit Sub

        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        End If

    End Sub

    Private Sub GRD_Data_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_Data.MouseEnter

        sender.focus()

    End Sub

    Private Sub GRD_Data_SetupEditor(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_Data.SetupEditor

        GRD_Data.Editor.ContextMenuStrip = mEditGrid

    End Sub

    ''' <summary>
    ''' Empty text and the units row pass unchecked. Other text must parse as a Single. When
    ''' AllowOnlyPositiveValues is set, it must also be above zero. For example, "-3" is rejected
    ''' only in that case, while "abc" is always rejected.
    ''' </summary>
    Private Sub GRD_TransientData_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_Data.ValidateEdit

        Dim MsgText As String
        Dim ParsedValue As Single

        With GRD_Data
            If Not (String.IsNullOrEmpty(.EditText) Or eventArgs.Row = .FrozenRows) Then
                If Not Single.TryParse(.EditText, ParsedValue) Then
                    MsgText = "Only real numbers are allowed. Please enter a new value."
                    Call ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    ' Cancel keeps the editor open with the bad text so the user can retype it.
                    eventArgs.Cancel = True
                    Exit Sub
                ElseIf AllowOnlyPositiveValues And CSingle(.EditText, False, False) <= 0 Then
                    MsgText = "Only positive values are allowed. Please enter a new value."
                    Call ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If
            eventArgs.Cancel = False
        End With

    End Sub

    ''' <summary>
    ''' Runs the chosen edit-menu action on GRD_Data, then moves the selection back to the first
    ''' data cell in column 1. The wait cursor covers the action.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Me.Cursor = Cursors.WaitCursor

        mEditGrid.Hide()

        Select Case e.ClickedItem.Name
            Case mPaste.Name
                'Paste data from clipboard into grid.
                Call SpecWindowPasteMultipliers(GRD_Data, False)

            Case mClear.Name
                Call ClearRawData()

            Case mImport.Name
                ' The pointer is reset to normal before the import starts, so it is not left as
                ' the wait cursor while the import runs.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Call SpecWindowImportMultipliers(GRD_Data, 0, False)

            Case mCopy.Name
                Call CopyGridToClipboard(GRD_Data)

            Case mChangeMaxDataPoints.Name
                Call ChangeMaxAllowedDataPoints(GRD_Data, Me)

        End Select

        GRD_Data.Select(FirstDataRowOffset + 1, 1)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' After confirmation, wipes the grid and rebuilds the header for the current mode, then
    ''' restores default units. Generic and MultiGrid modes get no header rebuild here. Answering No
    ''' leaves the grid untouched.
    ''' </summary>
    Private Sub ClearRawData()

        If EXE_Mode Then On Error Resume Next
        Dim msgAnswer As DialogResult, msgText As String

        msgText = "Clear all data in table?"
        msgAnswer = ShowMessage(msgText, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
        If msgAnswer = DialogResult.Yes Then
            ' The header is reloaded only when the user confirmed the clear.
            GRD_Data.Clear()
        Else
            Exit Sub
        End If

        Select Case FormUsage
            Case FormUsageEnum.formUsageGVarable
                Call LoadGVariableHeader()
            Case FormUsageEnum.formusagePAmbientTable
                Call LoadPAmbientTableHeader()
        End Select

        ' Runs after the header rebuild because the rebuild resets ColUnitFamily and the row count
        ' that LoadDefaultUnits reads.
        Call LoadDefaultUnits()

    End Sub

    ''' <summary>
    ''' Read-only display of every Y group. The edit button and Cancel are hidden, and BeforeEdit
    ''' refuses all edits in this mode.
    ''' </summary>
    Friend Sub ShowGenericTable(ByRef LocalRawData As RawDataSet, Optional ByVal TableName As String = "General Table")

        FormUsage = FormUsageEnum.formusageGeneric

        Call LoadGenericTableHeader(LocalRawData, GRD_Data)

        Call LoadGenericGridData(LocalRawData, GRD_Data)

        BTN_EditTransGrid.Visible = False
        BTN_Cancel.Visible = False

        Me.Text = TableName

    End Sub

    ''' <summary>
    ''' Lays out one column per X and Y group plus the row-number column. For example, NumYGroups =
    ''' 3 gives 5 columns. HeaderColumnNames fills row 0 from column 0, so name 1 labels X and name
    ''' 1 + k labels Y group k.
    ''' </summary>
    Private Sub LoadGenericTableHeader(ByVal RawDataSet As RawDataSet, ByVal GRD As C1FlexGridClassic)

        Dim CIndex As Integer
        Dim RowIndex As Integer
        Dim HeaderText As String
        Dim ColIndex As Integer

        With GRD
            .Cols = 2 + RawDataSet.NumYGroups
            GRD.FrozenRows = 1
            FirstDataRowOffset = GRD.FrozenRows

            ' Row count is set before numbering, so the numbering loop covers every data row that
            ' exists at this point.
            SetGridMaxRows(GRD, FirstDataRowOffset + 1)

            'show row and column headings for each column in the array
            For CIndex = 0 To RawDataSet.HeaderColumnNames.Count - 1
                HeaderText = RawDataSet.HeaderColumnNames(CIndex)
                .set_TextMatrix(0, CIndex, HeaderText)
            Next

            For RowIndex = FirstDataRowOffset + 1 To .Rows - 1
                .set_TextMatrix(RowIndex, 0, ToSTR(RowIndex - FirstDataRowOffset))
            Next RowIndex

            .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)

            For ColIndex = 1 To GRD.Cols - 1
                .set_ColAlignment(ColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom)
            Next ColIndex

            For ColIndex = 0 To GRD.Cols - 1
                .set_FixedAlignment(ColIndex, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom)
            Next ColIndex

            .Row = .FrozenRows + 1
            .Col = 1
            .TopRow = .FrozenRows + 1
        End With

        Call SizeGridGeneric(GRD, 10, 0, False, False)

        ' Column 0 is skipped here and keeps the width set by SizeGridGeneric.
        For CIndex = 1 To GRD.Cols - 1
            GRD.AutoSizeCol(CIndex, 40)
        Next CIndex

    End Sub

    ''' <summary>
    ''' Fills the units row with each group's units, or "None" if UnitsExist rejects them. It then
    ''' writes X and every Y group. Y values not above GetSpecialOutputFlags(0, True) are left
    ''' blank. The grid width is then set to fit all columns.
    ''' </summary>
    Private Sub LoadGenericGridData(ByRef LocalRawData As RawDataSet, ByVal GRD As C1FlexGridClassic)

        Dim ColIndex As Integer
        Dim PointIndex As Integer
        Dim GroupIndex As Integer

        With GRD
            ' Same growth rule as LoadGridData: rows are added only when points exceed the current
            ' data rows.
            If LocalRawData.NumDataPoints > .Rows - FirstDataRowOffset - 1 Then .Rows = LocalRawData.NumDataPoints + FirstDataRowOffset + 1

            If FirstDataRowOffset > 0 Then
                .set_TextMatrix(1, 0, "Units")                  ' need to empty units column
                If UnitsExist(LocalRawData.XUnits) Then
                    .set_TextMatrix(FirstDataRowOffset, 1, LocalRawData.XUnits)
                Else
                    .set_TextMatrix(FirstDataRowOffset, 1, "None")
                End If
                For ColIndex = 1 To LocalRawData.NumYGroups
                    If UnitsExist(LocalRawData.YUnits(ColIndex)) Then
                        .set_TextMatrix(FirstDataRowOffset, ColIndex + 1, LocalRawData.YUnits(ColIndex))
                    Else
                        .set_TextMatrix(FirstDataRowOffset, ColIndex + 1, "None")
                    End If
                Next ColIndex
            End If

            For PointIndex = 1 To LocalRawData.NumDataPoints
                .set_TextMatrix(PointIndex + FirstDataRowOffset, 1, LocalRawData.XValue(PointIndex))
            Next PointIndex

            For GroupIndex = 1 To LocalRawData.NumYGroups
                For PointIndex = 1 To LocalRawData.NumDataPoints
                    If LocalRawData.YValue(PointIndex, GroupIndex) > GetSpecialOutputFlags(0, True) Then
                        .set_TextMatrix(PointIndex + FirstDataRowOffset, GroupIndex + 1, LocalRawData.YValue(PointIndex, GroupIndex))
                    End If
                Next PointIndex
            Next GroupIndex

            .Row = FirstDataRowOffset + 1
            .Col = 1
            .TopRow = FirstDataRowOffset + 1
        End With

        ' Sums every column width, including column 0, so the grid shows all columns. The extra 21
        ' is added on top. ShowMultiTable and AddGrid use the resulting width for labels and
        ' placement.
        Dim ColWidthSum As Integer = 0

        For I As Integer = 0 To GRD.Cols - 1
            ColWidthSum += GRD.get_ColWidth(I)
        Next


        GRD.Width = ColWidthSum + 21

    End Sub

    ''' <summary>
    ''' Shows every data set side by side, read-only. RawDataSets(BasisDataSetOrder) fills GRD_Data
    ''' and sets the chart axes. Other sets go into new grids to its right. TableLabels and
    ''' Constants are indexed like RawDataSets. A non-empty Constants entry must hold at least five
    ''' parsable values, which are drawn as a fitted curve. An empty entry plots the raw YDataCol
    ''' series.
    ''' </summary>
    Friend Sub ShowMultiTable(RawDataSets As List(Of RawDataSet), TableLabels As List(Of String), Constants As List(Of String()), BasisDataSetOrder As Integer,
                              Optional MultiTableTitle As String = "Multiple Table View", Optional YDataCol As Integer = 1)

        FormUsage = FormUsageEnum.formusageMultiGrid

        'Temporary code/values
        Me.FormBorderStyle = FormBorderStyle.Sizable
        BTN_EditTransGrid.Visible = False
        BTN_Cancel.Visible = False
        GRD_Data.Editable = EditableSettings.flexEDNone

        Dim TableLabel As Label
        Dim ClientFont As Font

        'Add scenario label
        GRD_Data.Top += 15
        GRD_Data.Height += 15

        ' GRD_Data starts the chain, and each AddGrid call then moves RightmostGrid to the new
        ' grid.
        RightmostGrid = GRD_Data

        LoadGenericTableHeader(RawDataSets(BasisDataSetOrder), GRD_Data)
        LoadGenericGridData(RawDataSets(BasisDataSetOrder), GRD_Data)

        TableLabel = New Label()
        PNL_Grid.Controls.Add(TableLabel)
        TableLabel.AutoSize = False
        TableLabel.ForeColor = Color.Blue
        TableLabel.Width = GRD_Data.Width
        TableLabel.Location = New Point(GRD_Data.Left, GRD_Data.Top - 15)
        TableLabel.Text = TableLabels(BasisDataSetOrder)

        ToolTip1.SetToolTip(TableLabel, TableLabels(BasisDataSetOrder))

        If Constants(BasisDataSetOrder).Length > 0 Then
            ' Dim (4) gives five elements, 0..4, so exactly the first five constants are used. The
            ' curve is drawn between the set's min and max X.
            Dim Constants_Str(4) As Single
            For I As Integer = 0 To 4
                Constants_Str(I) = CSingle(Constants(BasisDataSetOrder)(I), False, False)
            Next
            Call DrawCurveOnGraph(GRA_Curve, curvefittypeEnums.curvefit, Constants_Str.Length, Constants_Str, CSng(RawDataSets(BasisDataSetOrder).GetMaxXValue()), CSng(RawDataSets(BasisDataSetOrder).GetMinXValue()), ParameterData.MaxDataPointsInTablesThisModel + 1, False, 0, TableLabels(BasisDataSetOrder))
        Else
            Call DrawXYDataOnGraph(GRA_Curve, RawDataSets(BasisDataSetOrder), YDataCol, False, 1, 1, TableLabels(BasisDataSetOrder))
        End If


        'Set X Axis parameters using basis curve
        GRA_Curve.AxisX.Title.Text = RawDataSets(BasisDataSetOrder).HeaderColumnNames(1) & " (" & RawDataSets(BasisDataSetOrder).XUnits & ")"
        ' The unit strings are kept in the axis Tags. Other data sets are charted only when their
        ' X and Y units equal these, and GetMin/MaxYValue apply the same test.
        GRA_Curve.AxisX.Tag = RawDataSets(BasisDataSetOrder).XUnits
        ClientFont = GRA_Curve.AxisX.Title.Font
        GRA_Curve.AxisX.Title.Font = New Font(ClientFont.Name, 8)
        GRA_Curve.AxisX.Title.Visibility = DefaultBoolean.True
        GRA_Curve.AxisX.Visibility = DefaultBoolean.True

        'Set Y Axis parameters using basis curve
        GRA_Curve.AxisY.Title.Text = RawDataSets(BasisDataSetOrder).HeaderColumnNames(1 + YDataCol) & " (" & RawDataSets(BasisDataSetOrder).YUnits(YDataCol) & ")"
        GRA_Curve.AxisY.Tag = RawDataSets(BasisDataSetOrder).YUnits(YDataCol)
        ClientFont = GRA_Curve.AxisY.Title.Font
        GRA_Curve.AxisY.Title.Font = New Font(ClientFont.Name, 8)
        GRA_Curve.AxisY.Title.Visibility = DefaultBoolean.True
        GRA_Curve.AxisY.Visibility = DefaultBoolean.True

        GRA_Curve.Legend.MarkerSize = New Size(30, 20)
        GRA_Curve.Legend.Visibility = DefaultBoolean.True
        GRA_Curve.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
        GRA_Curve.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom

        'Temporary code/values
        If RawDataSets.Count = 1 Then Me.Width = RightmostGrid.Left + RightmostGrid.Width + 150

        For i = 0 To RawDataSets.Count - 1
            If i <> BasisDataSetOrder Then
                AddGrid(RawDataSets(i), TableLabels(i))

                ' True only for the first non-basis index, so the width is fitted once, after the
                ' second grid. Example: with basis 2 of 4, this fires at i = 0; with basis 0, it
                ' fires at i = 1.
                If (BasisDataSetOrder = 0 And i = 1) Or (BasisDataSetOrder <> 0 And i = 0) Then
                    Me.Width = RightmostGrid.Left + RightmostGrid.Width + 150
                End If


                ' The comparison is against the basis units stored in the axis Tags. A unit
                ' mismatch skips charting but still shows the grid, and the label is remembered
                ' for the warning.
                If RawDataSets(i).XUnits = GRA_Curve.AxisX.Tag And RawDataSets(i).YUnits(YDataCol) = GRA_Curve.AxisY.Tag Then
                    If Constants(i).Length > 0 Then
                        Dim Constants_Str(4) As Single
                        For J As Integer = 0 To 4
                            Constants_Str(J) = CSingle(Constants(i)(J), False, False)
                        Next
                        Call DrawCurveOnGraph(GRA_Curve, curvefittypeEnums.curvefit, Constants_Str.Length, Constants_Str, CSng(RawDataSets(i).GetMaxXValue()), CSng(RawDataSets(i).GetMinXValue()), ParameterData.MaxDataPointsInTablesThisModel + 1, False, 0, TableLabels(i))
                    Else
                        Call DrawXYDataOnGraph(GRA_Curve, RawDataSets(i), YDataCol, False, 1, 1, TableLabels(i))
                    End If
                Else
                    UnchartedGraphTitles.Add(TableLabels(i))
                End If
            End If
        Next


        Me.Text = MultiTableTitle
        ' The Y range spans only the charted sets, including the basis, because the helpers apply
        ' the same units test.
        GRA_Curve.AxisY.WholeRange.MaxValue = GetMaxYValue(RawDataSets, YDataCol)
        GRA_Curve.AxisY.WholeRange.MinValue = GetMinYValue(RawDataSets, YDataCol)

        'Show legend by default
        TAB_Chart.TabVisible = True

        ' Selecting the chart tab first triggers TAB_Specs_SelectedIndexChanged. The direct legend
        ' call then places the legend at bottom centre and highlights that button.
        TAB_Specs.SelectedIndex = 0
        BTN_Legend_Click(BTN_Legend_BottomMid, Nothing)
        PNL_Legend.Visible = True

    End Sub

    ''' <summary>
    ''' Builds one more read-only grid for a data set, places it 15 pixels right of RightmostGrid at
    ''' the same top, and gives it a blue label 15 pixels above. Its height matches GRD_Data. Only
    ''' MouseEnter is wired, so the wheel and menu handlers stay with GRD_Data.
    ''' </summary>
    Private Sub AddGrid(RawData As RawDataSet, LabelText As String)

        Dim NewGrid = New C1FlexGridClassic()
        AddHandler NewGrid.MouseEnter, AddressOf GRD_Data_MouseEnter

        PNL_Grid.Controls.Add(NewGrid)

        LoadGenericTableHeader(RawData, NewGrid)
        LoadGenericGridData(RawData, NewGrid)

        ' The position must be read before RightmostGrid is updated at the end of this method.
        NewGrid.Location = New Point(RightmostGrid.Left + RightmostGrid.Width + 15, RightmostGrid.Top)
        NewGrid.Anchor = AnchorStyles.Left + AnchorStyles.Top + AnchorStyles.Bottom
        NewGrid.Height = GRD_Data.Height

        Dim TableLabel = New Label()
        PNL_Grid.Controls.Add(TableLabel)
        TableLabel.AutoSize = False
        TableLabel.ForeColor = Color.Blue
        TableLabel.Width = NewGrid.Width
        TableLabel.Location = New Point(NewGrid.Left, NewGrid.Top - 15)
        TableLabel.Text = LabelText

        ToolTip1.SetToolTip(TableLabel, LabelText)

        RightmostGrid = NewGrid

    End Sub

    ''' <summary>
    ''' Smallest Y in column YDataCol across data sets whose units match the chart axes. Set minima
    ''' not above GetSpecialOutputFlags(0, False) are ignored. If nothing qualifies, the
    ''' Single.MaxValue start value is replaced by 0.
    ''' </summary>
    Private Function GetMinYValue(RawDataSets As List(Of RawDataSet), YDataCol As Integer) As Single

        Dim MinValue = Single.MaxValue

        For i As Integer = 0 To RawDataSets.Count - 1
            If RawDataSets(i).XUnits = GRA_Curve.AxisX.Tag And RawDataSets(i).YUnits(YDataCol) = GRA_Curve.AxisY.Tag Then
                If RawDataSets(i).GetMinYValue(YDataCol) > GetSpecialOutputFlags(0, False) Then
                    If MinValue > RawDataSets(i).GetMinYValue(YDataCol) Then
                        MinValue = RawDataSets(i).GetMinYValue(YDataCol)
                    End If
                End If
            End If
        Next

        If MinValue = Single.MaxValue Then MinValue = 0
        Return MinValue
    End Function

    ''' <summary>
    ''' Mirror of GetMinYValue for the largest Y. If nothing qualifies, it returns 0 instead of
    ''' Single.MinValue.
    ''' </summary>
    Private Function GetMaxYValue(RawDataSets As List(Of RawDataSet), YDataCol As Integer) As Single

        Dim MaxValue = Single.MinValue

        For i As Integer = 0 To RawDataSets.Count - 1
            If RawDataSets(i).XUnits = GRA_Curve.AxisX.Tag And RawDataSets(i).YUnits(YDataCol) = GRA_Curve.AxisY.Tag Then
                If RawDataSets(i).GetMaxYValue(YDataCol) > GetSpecialOutputFlags(0, False) Then
                    If MaxValue < RawDataSets(i).GetMaxYValue(YDataCol) Then
                        MaxValue = RawDataSets(i).GetMaxYValue(YDataCol)
                    End If
                End If
            End If
        Next

        If MaxValue = Single.MinValue Then MaxValue = 0
        Return MaxValue
    End Function

    ''' <summary>
    ''' On the grid tab (index 1), narrows the form when the grids leave spare room. Example: the
    ''' rightmost grid ends at 500 and the tab is wider than 525, so the form width becomes 650.
    ''' </summary>
    Private Sub GeneralTableForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If TAB_Specs.SelectedIndex = 1 Then
            If RightmostGrid IsNot Nothing Then
                If RightmostGrid.Left + RightmostGrid.Width + 25 < TAB_Specs.Width Then
                    Me.Width = RightmostGrid.Left + RightmostGrid.Width + 150
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the chart page. Entering it saves the current size and switches to a fixed 1020
    ''' by 560 layout with the legend panel. The uncharted warning shows if any set was skipped.
    ''' Leaving it restores the saved size, if one exists, and hides the chart-only controls.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TAB_Specs.SelectedPageChanged
        If TAB_Specs.SelectedIndex = 0 Then
            PreviousSize = Me.Size
            Me.Size = New Point(1020, 560)
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
            PNL_Legend.Visible = True

            If UnchartedGraphTitles.Count > 0 Then
                Me.LBL_UnchartedWarning.Visible = True
            End If
        Else
            If PreviousSize.Width <> 0 Then Me.Size = PreviousSize
            Me.LBL_UnchartedWarning.Visible = False
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
            PNL_Legend.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lists every skipped table label, one per line, with the basis rule that decided which units
    ''' were charted.
    ''' </summary>
    Private Sub LBL_UnchartedWarning_Click(sender As Object, e As EventArgs) Handles LBL_UnchartedWarning.Click
        Dim TitleText As String = ""
        For I As Integer = 0 To UnchartedGraphTitles.Count - 1
            TitleText = TitleText & vbCrLf & UnchartedGraphTitles(I)
        Next
        Dim MessageText = "The following data tables could not be charted due to unit differences: " & vbCrLf &
            TitleText & vbCrLf & vbCrLf &
            "The current scenario is used as the basis for charting. If the current scenario is not included in the comparison or does not have an associated table, then the left-most scenario in the comparison grid will be used as the basis."
        Call ShowMessage(MessageText, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Clears all nine legend position buttons, then highlights the chosen one, so exactly one
    ''' appears selected.
    ''' </summary>
    Private Sub SetAlignmentGridColors(HighlightButton As Button)
        BTN_Legend_TopLeft.BackColor = SystemColors.Control
        BTN_Legend_TopMid.BackColor = SystemColors.Control
        BTN_Legend_TopRight.BackColor = SystemColors.Control
        BTN_Legend_MidLeft.BackColor = SystemColors.Control
        BTN_Legend_MidMid.BackColor = SystemColors.Control
        BTN_Legend_MidRight.BackColor = SystemColors.Control
        BTN_Legend_BottomLeft.BackColor = SystemColors.Control
        BTN_Legend_BottomMid.BackColor = SystemColors.Control
        BTN_Legend_BottomRight.BackColor = SystemColors.Control

        HighlightButton.BackColor = SystemColors.Highlight
    End Sub

    Private Sub BTN_Legend_Click(sender As Object, e As EventArgs) Handles BTN_Legend_TopLeft.Click, BTN_Legend_TopMid.Click,
            BTN_Legend_TopRight.Click, BTN_Legend_MidLeft.Click, BTN_Legend_MidMid.Click, BTN_Legend_MidRight.Click,
            BTN_Legend_BottomLeft.Click, BTN_Legend_BottomMid.Click, BTN_Legend_BottomRight.Click
        ' Each button's Tag holds two comma-separated parts: the vertical alignment first, then
        ' the horizontal. Each is converted to the chart legend alignment enums.
        Dim TagSplit As String() = sender.tag.split(",")
        GRA_Curve.Legend.AlignmentVertical = CType(TagSplit(0), LegendAlignmentVertical)
        GRA_Curve.Legend.AlignmentHorizontal = CType(TagSplit(1), LegendAlignmentHorizontal)
        SetAlignmentGridColors(sender)
    End Sub

    ''' <summary>
    ''' Ctrl+V inside the cell editor first moves focus to the edit button, taking it away from the
    ''' editor, then pastes clipboard data into GRD_Data.
    ''' </summary>
    Private Sub GRD_Data_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles GRD_Data.KeyDownEdit
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid.Focus()
            SpecWindowPasteMultipliers(GRD_Data, False)
        End If
    End Sub

    ''' <summary>
    ''' Scrolls five rows per wheel event. Scrolling up is allowed while TopRow is at least 1, and
    ''' scrolling down while the last visible row is before the row count.
    ''' </summary>
    Private Sub GRD_Data_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_Data.MouseWheel
        With GRD_Data
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub

End Class
