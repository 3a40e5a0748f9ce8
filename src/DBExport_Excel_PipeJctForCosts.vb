' Shows export data in a grid, lets the user pick which category columns to keep, and writes those
' columns to the first worksheet of an Excel workbook through Office interop. The constructor
' fills DisplayOrder with one (category index, visible) pair per category, all of them visible.
' LoadDisplayOrderIntoGrid then mirrors DisplayOrder into grid columns 1 onward and stores each
' category index in its header cell. The right-click menu only hides or shows grid columns, so
' ExportToWorkbook first calls ReadDisplayOrderFromGrid to copy that state back. The Export button
' closes the dialog with OK only when ExportToWorkbook returns True.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Friend Class DBExport_PipeJctForCosts_Form

    Private ExportData As ExcelExportData
    ''' <summary>
    ''' Entry i pairs the category index shown in grid column i+1 with whether that column is
    ''' visible, and its length matches Categories.Length.
    ''' </summary>
    Private DisplayOrder As Tuple(Of Integer, Boolean)()

    Friend Sub New(ExportData As ExcelExportData)

        'This call is required by the designer.
        InitializeComponent()

        'Set fonts
        SetFonts(Me)

        ' The size set in the designer becomes the minimum, so the form can only grow.
        Me.MinimumSize = Me.Size
        Me.ExportData = ExportData

        ' The order starts as the identity with every category visible; for three categories it is
        ' (0,True), (1,True), (2,True).
        ReDim DisplayOrder(ExportData.Categories.Length - 1)
        For i = 0 To DisplayOrder.Length - 1
            DisplayOrder(i) = New Tuple(Of Integer, Boolean)(i, True)
        Next

        GRD_DisplayOrder.VisualStyle = FORMMDI.GridStyle
        GRD_DisplayOrder.AllowSorting = AllowSortingEnum.None
        ' With column dragging off, grid column i+1 stays paired with DisplayOrder(i), which
        ' ReadDisplayOrderFromGrid relies on.
        GRD_DisplayOrder.AllowDragging = AllowDraggingEnum.None
        GRD_DisplayOrder.AllowResizing = AllowResizingEnum.None

        LoadDisplayOrderIntoGrid()

    End Sub

    Private Sub BTN_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_Export_Click(sender As System.Object, e As System.EventArgs) Handles BTN_Export.Click

        Dim SaveFileDialog As SaveFileDialog
        Dim ExcelExportResult As DialogResult
        Dim AllColumnsHidden As Boolean

        ' Column 0 is always hidden, so the scan starts at 1 and stops at the first visible
        ' category column.
        AllColumnsHidden = True
        For Column = 1 To GRD_DisplayOrder.Cols - 1
            If Not GRD_DisplayOrder.ColHidden(Column) Then
                AllColumnsHidden = False
                Exit For
            End If
        Next

        If AllColumnsHidden Then
            ShowMessage("You must select at least one category to be displayed.", , MessageBoxIcon.Warning, Me)
            Exit Sub
        End If

        SaveFileDialog = New SaveFileDialog

        SaveFileDialog.Title = "Export"
        SaveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls"

        ExcelExportResult = SaveFileDialog.ShowDialog()

        If ExcelExportResult = DialogResult.OK Then

            Cursor.Current = Cursors.WaitCursor

            Dim ExportCompleted As Boolean

            ExportCompleted = ExportToWorkbook(SaveFileDialog.FileName)

            ' Forcing a collection and waiting for finalizers lets the interop wrappers left by
            ' the export release their Excel objects.
            GC.Collect()
            GC.WaitForPendingFinalizers()

            Cursor.Current = Cursors.Default

            If ExportCompleted Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' On failure the dialog stays open, so the user can try again or cancel.
                Exit Sub
            End If

        Else

            Exit Sub

        End If


    End Sub

    Private Function ExportToWorkbook(FilePath As String) As Boolean

        Dim NewBookCreated As Boolean
        Dim ReturnValue As Boolean
        Dim objExcel As Microsoft.Office.Interop.Excel.Application
        Dim objWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim ExportFormat As Microsoft.Office.Interop.Excel.XlFileFormat
        Dim objWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim CurrentRow As Integer
        Dim CurrentColumn As Integer

        NewBookCreated = False
        ReturnValue = False

        ' Hidden columns are picked up here, so the workbook matches what the grid currently
        ' shows.
        ReadDisplayOrderFromGrid()

        ' Without Excel the constructor throws, and objExcel is left Nothing for the message below.
        Try
            objExcel = New Microsoft.Office.Interop.Excel.Application()
        Catch ex As System.Runtime.InteropServices.COMException
            objExcel = Nothing
        End Try

        If objExcel Is Nothing Then
            ShowMessage("Excel could not be started.", , MessageBoxIcon.Error, Me)
            Return False
        End If

        ' Turning alerts off suppresses Excel prompts, such as the overwrite question during
        ' SaveAs.
        objExcel.DisplayAlerts = False

        ' The extension is lowercased so ".XLSX" also matches, and any other extension falls back
        ' to the .xlsx format.
        Select Case System.IO.Path.GetExtension(FilePath).ToLower

            Case ".xlsx"
                ExportFormat = Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook

            Case ".xls"
                ExportFormat = Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal

            Case Else
                If Not EXE_Mode Then Debug.Assert(False, "Invalid Excel Export file extension:  """ & System.IO.Path.GetExtension(FilePath).ToLower & """")
                ExportFormat = Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook

        End Select

        Try
            'if file exists and open workbook
            If System.IO.File.Exists(FilePath) Then
                ' An existing file is written over from sheet 1 and saved by Close(True), so
                ' ExportFormat only affects newly created workbooks.
                objWorkbook = objExcel.Workbooks.Open(FilePath)
            Else
                'make new workbook
                objWorkbook = objExcel.Workbooks.Add()
                NewBookCreated = True
            End If
        Catch ex As System.Runtime.InteropServices.COMException
            ShowMessage("The selected spreadsheet is locked. Make sure it is not already open in Excel.", , MessageBoxIcon.Warning, Me)
            If objWorkbook IsNot Nothing Then objWorkbook.Close()
            objExcel.Quit()
            Return False
        End Try

        Try
        objWorksheet = CType(objWorkbook.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

        CurrentRow = 1
        CurrentColumn = 1

        ' Each header array fills one row from column 1, one string per cell; two header rows push
        ' the category row down to row 3.
        If ExportData.Headers.Length > 0 Then
            For i = 0 To ExportData.Headers.Length - 1
                For j = 0 To ExportData.Headers(i).Length - 1
                    With CType(objWorksheet.Cells(CurrentRow, j + 1), Microsoft.Office.Interop.Excel.Range)
                        .Value = ExportData.Headers(i)(j)
                    End With
                Next
                CurrentRow += 1
            Next
        End If

        ' Hidden categories are skipped without advancing CurrentColumn, so the visible ones are
        ' packed to the left in grid order.
        For category = 0 To DisplayOrder.Length - 1
            If Not DisplayOrder(category).Item2 Then
                Continue For
            End If

            With CType(objWorksheet.Cells(CurrentRow, CurrentColumn), Microsoft.Office.Interop.Excel.Range)
                .Value = ExportData.Categories(DisplayOrder(category).Item1)
                Dim width = GRD_DisplayOrder.ColWidth(category + 1)
                ' Converts the grid's pixel width into Excel character units; a width of 96 gives
                ' (96 - 12 + 5) / 7 + 3, about 15.71.
                .ColumnWidth = ((width - 12 + 5) / 7) + 3
            End With

            CurrentColumn += 1
        Next

        CurrentRow += 1
        CurrentColumn = 1

        ' Each item becomes one row, and its values are picked by category index in the same order
        ' as the category row above.
        For Each item In ExportData.Items

            For category = 0 To DisplayOrder.Length - 1
                If Not DisplayOrder(category).Item2 Then
                    Continue For
                End If

                With CType(objWorksheet.Cells(CurrentRow, CurrentColumn), Microsoft.Office.Interop.Excel.Range)
                    .Value = item(DisplayOrder(category).Item1)
                End With

                CurrentColumn += 1
            Next

            CurrentRow += 1
            CurrentColumn = 1
        Next

        ' A new workbook needs SaveAs to get its path and format, and Close(True) then saves the
        ' changes made to an opened one.
        If NewBookCreated Then
            objWorkbook.SaveAs(FilePath, ExportFormat)
        End If

        objWorkbook.Close(True)
        Catch ex As Exception
            ' A failed write or save closes the workbook unsaved and quits Excel before the error
            ' goes on, so no hidden Excel is left holding the file.
            objWorkbook.Close(False)
            objExcel.Quit()
            Throw
        End Try

        ' Excel is only quit here after a successful write, because the failure paths above quit
        ' it themselves.
        objExcel.Quit()

        MsgBox("Cost data has been exported to '" + FilePath + "'", MsgBoxStyle.Information, AFTAppName)
        ReturnValue = True
        Return ReturnValue


    End Function

    Private Sub LoadDisplayOrderIntoGrid()

        ' Row 0 holds the category names and column 0 is hidden, so data sits in rows and columns
        ' from 1 onward.
        GRD_DisplayOrder.Clear()
        GRD_DisplayOrder.Cols = ExportData.Categories.Length + 1
        GRD_DisplayOrder.Rows = ExportData.Items.Count + 1
        GRD_DisplayOrder.ColHidden(0) = True

        For i = 0 To DisplayOrder.Length - 1
            Dim row As Integer = 0
            Dim col As Integer = i + 1
            Dim value As Integer = DisplayOrder(i).Item1
            GRD_DisplayOrder.TextMatrix(row, col) = ExportData.Categories(value)
            ' The category index is kept in the header cell's data, so ReadDisplayOrderFromGrid
            ' can recover it without matching on text.
            GRD_DisplayOrder.Cell(CellPropertySettings.flexcpData, row, col) = value
            GRD_DisplayOrder.ColHidden(col) = Not DisplayOrder(i).Item2
        Next

        For i = 0 To ExportData.Items.Count - 1
            For j = 0 To DisplayOrder.Length - 1
                Dim row As Integer = i + 1
                Dim col As Integer = j + 1
                Dim value As Integer = DisplayOrder(j).Item1
                ' Item values are looked up by the original category index, not by the grid
                ' column.
                GRD_DisplayOrder.TextMatrix(row, col) = CStr(ExportData.Items(i)(value))
            Next
        Next

        Dim graphic As System.Drawing.Graphics = Me.CreateGraphics

        For ColIndex = 1 To (GRD_DisplayOrder.Cols - 1)

            Dim ColumnWidth As Integer = 0

            ' The column width is the widest measured text across all rows in the cell's font plus
            ' 8 pixels, and the export later turns it into the Excel column width.
            For Row As Integer = 0 To GRD_DisplayOrder.Rows - 1
                Dim CellFont As Font = CType(GRD_DisplayOrder.Cell(CellPropertySettings.flexcpFont, Row, ColIndex), Font)
                Dim StringWidth As Integer = CInt(graphic.MeasureString(GRD_DisplayOrder.TextMatrix(Row, ColIndex), CellFont).Width)
                ColumnWidth = Math.Max(StringWidth, ColumnWidth)
            Next

            GRD_DisplayOrder.ColWidth(ColIndex) = ColumnWidth + 8

        Next


    End Sub

    Private Sub ReadDisplayOrderFromGrid()

        For i = 0 To DisplayOrder.Length - 1
            Dim row As Integer = 0
            Dim col As Integer = i + 1
            Dim value As Integer = CInt(GRD_DisplayOrder.Cell(CellPropertySettings.flexcpData, row, col))

            Dim visible = Not GRD_DisplayOrder.ColHidden(col)

            DisplayOrder(i) = New Tuple(Of Integer, Boolean)(value, visible)
        Next

    End Sub

    Private Sub GRD_DisplayOrder_MouseClick(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu is rebuilt on every right-click with one entry per category column; each
            ' entry's Tag holds its grid column and its check shows visibility.
            MNU_GridContextMenu.Items.Clear()
            For col = 1 To GRD_DisplayOrder.Cols - 1
                Dim Item As ToolStripMenuItem = CType(MNU_GridContextMenu.Items.Add(GRD_DisplayOrder.TextMatrix(0, col)), ToolStripMenuItem)
                Item.Tag = col
                Item.Checked = Not GRD_DisplayOrder.ColHidden(col)
                AddHandler Item.Click, AddressOf MNU_GridContextMenu_Item_Click
            Next

            MNU_GridContextMenu.Show(Cursor.Position)
        End If
    End Sub

    Private Sub MNU_GridContextMenu_Item_Click(sender As Object, e As System.EventArgs)
        Dim Item As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        ' Checked still holds the state from when the menu was built, so clicking a visible column
        ' hides it and clicking a hidden one shows it.
        GRD_DisplayOrder.ColHidden(CInt(Item.Tag)) = Item.Checked
    End Sub

    Private Sub GRD_DisplayOrder_SelChange(sender As Object, e As EventArgs) Handles GRD_DisplayOrder.SelChange
        'prevent entire a grid row/column from highlighting, but leave single cells highlighted (for TextMatrix(row, col) = text setting).
        GRD_DisplayOrder.Select(0, 0)
    End Sub

    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Errors while disposing are swallowed, so they cannot stop the form from closing.
            DisposeControls(Me)
        Catch Ex As Exception
            'throw away
        End Try
    End Sub

    Private Sub GRD_DisplayOrder_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_DisplayOrder.MouseWheel
        With GRD_DisplayOrder
            ' Each wheel notch scrolls five rows; it moves up only while TopRow is at least 1 and
            ' down only while BottomRow is below Rows.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

End Class

''' <summary>
''' Holds the header rows, category names and item rows for an export; each item array is indexed
''' the same way as Categories.
''' </summary>
Friend Class ExcelExportData

    Friend ReadOnly Headers As String()()
    Friend ReadOnly Categories() As String
    Friend ReadOnly Items As List(Of Object())

    Friend Sub New(headers As String()(), categories() As String)

        If headers IsNot Nothing Then
            Me.Headers = headers
        Else
            ' Null headers become an empty array, so Headers.Length is 0 and no header rows are
            ' written.
            ReDim Me.Headers(-1)
        End If

        ' The check runs only outside EXE_Mode, so in that mode null or empty categories are
        ' stored unchecked.
        If Not EXE_Mode Then Debug.Assert(categories IsNot Nothing AndAlso categories.Length > 0, "At least one category must be passed to ExcelExportData")

        Me.Categories = categories
        Me.Items = New List(Of Object())

    End Sub

    Friend Sub AddItem(itemData() As Object)
        ' The lengths must match because the grid and the export index every item by category
        ' index.
        If Not EXE_Mode Then Debug.Assert(itemData.Length = Categories.Length, "Item category count must match ExportData category count" & vbCrLf &
                     "ExportData Categories: " & Categories.Length & vbCrLf &
                     "Item Categories: " & itemData.Length)
        Me.Items.Add(itemData)
    End Sub

End Class
