' Stand-in for the Excel interop (Microsoft.Office.Interop.Excel): Application, Workbooks,
' Workbook, Sheets, Worksheet, Range, Comment and Window, as the program drives them. No Excel
' is started: workbooks are real .xlsx files read and written through ClosedXML.

Imports System.Globalization
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlCSV = 6
        xlOpenXMLWorkbook = 51
        xlWorkbookDefault = 51
        xlWorkbookNormal = -4143
    End Enum

    Public Enum XlSaveAsAccessMode
        xlNoChange = 1
        xlShared = 2
        xlExclusive = 3
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlMinimized = -4140
        xlNormal = -4143
    End Enum

    Friend Module ExcelArgs
        ''' <summary>True when an optional interop argument was really given.</summary>
        Friend Function Given(arg As Object) As Boolean
            Return arg IsNot Nothing AndAlso Not TypeOf arg Is System.Reflection.Missing
        End Function

        Friend Function BadIndex(what As String) As COMException
            Return New COMException("Invalid index: " & what, &H8002000B)
        End Function
    End Module

    ''' <summary>The application window's state.</summary>
    Public Class Window
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        Public Property Caption As String = ""
    End Class

    ''' <summary>The application: holds the open workbooks.</summary>
    Public Class Application
        Private ReadOnly _workbooks As Workbooks
        Private ReadOnly _window As New Window()

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return _window
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return _workbooks.Active
            End Get
        End Property

        ''' <summary>
        ''' DisplayAlerts, Interactive, ScreenUpdating and UserControl are only stored here and
        ''' change nothing, whereas in Excel they govern prompts, user input and redrawing.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        Private _visible As Boolean

        ''' <summary>With no Excel window to show, handing the workbooks to the user (Visible =
        ''' True) saves each one that has a file, so the user can open it.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each wb As Workbook In _workbooks.ToList()
                        If wb.HasFile AndAlso Not wb.ReadOnly Then wb.Save()
                    Next
                End If
            End Set
        End Property
        Public Property Interactive As Boolean = True
        Public Property ScreenUpdating As Boolean = True
        Public Property UserControl As Boolean

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            ' DisplayAlerts is never consulted, so unsaved changes are dropped silently, where
            ' Excel with alerts on asks the user whether to save them.
            For Each wb As Workbook In _workbooks.ToList()
                wb.Close(False)
            Next
        End Sub
    End Class

    ''' <summary>The open workbooks of an Application.</summary>
    Public Class Workbooks
        Implements IEnumerable

        Private ReadOnly _app As Application
        Private ReadOnly _list As New List(Of Workbook)
        Private _nextBook As Integer = 1

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Friend ReadOnly Property Active As Workbook
            Get
                ' The last workbook opened or added counts as active, and Workbook.Activate does
                ' nothing, unlike Excel, where the active workbook follows activation and the
                ' user's focus.
                Return If(_list.Count > 0, _list(_list.Count - 1), Nothing)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        ''' <summary>A workbook by 1-based index or by name.</summary>
        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                If TypeOf index Is String Then
                    For Each wb As Workbook In _list
                        If String.Equals(wb.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return wb
                    Next
                    Throw BadIndex(CStr(index))
                End If
                Dim i As Integer = CInt(index)
                If i < 1 OrElse i > _list.Count Then Throw BadIndex(CStr(i))
                Return _list(i - 1)
            End Get
        End Property

        Friend Function ToList() As List(Of Workbook)
            Return New List(Of Workbook)(_list)
        End Function

        ''' <summary>A new workbook with one sheet, named Book1, Book2...</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored and the new workbook always gets one sheet, while Excel can base
            ' a new workbook on a template file or a sheet type.
            Dim wb As New Workbook(_app, New XLWorkbook(), Nothing, "Book" & _nextBook)
            _nextBook += 1
            wb.Inner.Worksheets.Add("Sheet1")
            _list.Add(wb)
            Return wb
        End Function

        ''' <summary>Opens an .xlsx file.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing,
                             Optional IgnoreReadOnlyRecommended As Object = Nothing, Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing,
                             Optional Editable As Object = Nothing, Optional Notify As Object = Nothing, Optional Converter As Object = Nothing,
                             Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            ' Only Filename and ReadOnly are used; the file is always read as Open XML, so CSV or
            ' older binary workbooks that Excel opens fail here, and Password, Delimiter and the
            ' other options are ignored.
            Dim full As String = IO.Path.GetFullPath(Filename)
            For Each already As Workbook In _list
                If String.Equals(already.FullName, full, StringComparison.OrdinalIgnoreCase) Then Return already
            Next
            Dim inner As XLWorkbook
            Try
                Using fs As New IO.FileStream(full, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    inner = New XLWorkbook(fs)
                End Using
            Catch ex As Exception When Not TypeOf ex Is COMException
                Throw New COMException("'" & full & "' could not be opened: " & ex.Message, ex)
            End Try
            Dim wb As New Workbook(_app, inner, full, IO.Path.GetFileName(full))
            wb.ReadOnly = Given([ReadOnly]) AndAlso CBool([ReadOnly])
            _list.Add(wb)
            Return wb
        End Function

        Friend Sub Remove(wb As Workbook)
            _list.Remove(wb)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>The saving part of a workbook, as the interop names it.</summary>
    Public MustInherit Class _Workbook
        ''' <summary>Saves under a new path (relative paths go to the current folder). ClosedXML
        ''' writes the Open XML format whatever FileFormat asks for.</summary>
        Public MustOverride Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                                       Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                                       Optional CreateBackup As Object = Nothing, Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange,
                                       Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing,
                                       Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
    End Class

    ''' <summary>A workbook held in memory by ClosedXML.</summary>
    Public Class Workbook
        Inherits _Workbook

        Private ReadOnly _app As Application
        Private _path As String
        Private _name As String
        Private ReadOnly _sheets As Sheets
        Private ReadOnly _wrappers As New Dictionary(Of IXLWorksheet, Worksheet)

        Friend Sub New(app As Application, inner As XLWorkbook, path As String, name As String)
            _app = app
            Me.Inner = inner
            _path = path
            _name = name
            _sheets = New Sheets(Me)
        End Sub

        Friend ReadOnly Property Inner As XLWorkbook
        Friend Property [ReadOnly] As Boolean

        Friend ReadOnly Property HasFile As Boolean
            Get
                Return _path IsNot Nothing
            End Get
        End Property

        Friend Function Wrap(ws As IXLWorksheet) As Worksheet
            Dim w As Worksheet = Nothing
            If Not _wrappers.TryGetValue(ws, w) Then
                w = New Worksheet(Me, ws)
                _wrappers(ws) = w
            End If
            Return w
        End Function

        Public ReadOnly Property Application As Application
            Get
                Return _app
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return If(_path, _name)
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return If(_path Is Nothing, "", IO.Path.GetDirectoryName(_path))
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return _sheets.Active
            End Get
        End Property

        ''' <summary>
        ''' Saved only becomes True after a write and is never set back to False by edits, unlike
        ''' Excel, which clears it whenever the workbook changes.
        ''' </summary>
        Public Property Saved As Boolean

        ''' <summary>Saves to the file it came from or was last saved as.</summary>
        Public Sub Save()
            If _path Is Nothing Then
                SaveAs(IO.Path.Combine(Environment.CurrentDirectory, _name & ".xlsx"))
                Return
            End If
            WriteTo(_path)
        End Sub

        Public Overrides Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                                    Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                                    Optional CreateBackup As Object = Nothing, Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange,
                                    Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing,
                                    Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            ' Password, WriteResPassword, AccessMode and the remaining options are ignored, so no
            ' protection or sharing is applied as Excel would apply it.
            If Not Given(Filename) Then
                Save()
                Return
            End If
            Dim full As String = IO.Path.GetFullPath(CStr(Filename))
            WriteTo(full)
            _path = full
            _name = IO.Path.GetFileName(full)
            [ReadOnly] = False
        End Sub

        Private Sub WriteTo(file As String)
            Try
                Inner.SaveAs(file)
            Catch ex As Exception When Not TypeOf ex Is COMException
                Throw New COMException("'" & file & "' could not be saved: " & ex.Message, ex)
            End Try
            Saved = True
        End Sub

        ''' <summary>Closes the workbook; with SaveChanges True it is saved first.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            ' With SaveChanges omitted the changes are dropped without a question, where Excel
            ' prompts for an unsaved workbook while alerts are on.
            If Given(SaveChanges) AndAlso CBool(SaveChanges) Then
                If Given(Filename) Then SaveAs(Filename) Else Save()
            End If
            _app.Workbooks.Remove(Me)
            Inner.Dispose()
        End Sub

        ''' <summary>
        ''' Empty body: activating a workbook changes nothing here, unlike Excel.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    ''' <summary>The sheets of a workbook, 1-based.</summary>
    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly _wb As Workbook
        Private _active As IXLWorksheet

        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub

        Friend Property Active As Worksheet
            Get
                If _active Is Nothing OrElse Not _wb.Inner.Worksheets.Contains(_active.Name) Then
                    If _wb.Inner.Worksheets.Count = 0 Then Return Nothing
                    _active = _wb.Inner.Worksheets.Worksheet(1)
                End If
                Return _wb.Wrap(_active)
            End Get
            Set(value As Worksheet)
                _active = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _wb.Inner.Worksheets.Count
            End Get
        End Property

        ''' <summary>A sheet by 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                Dim ws As IXLWorksheet = Nothing
                If TypeOf index Is String Then
                    If Not _wb.Inner.Worksheets.TryGetWorksheet(CStr(index), ws) Then Throw BadIndex(CStr(index))
                Else
                    Dim i As Integer = CInt(index)
                    If i < 1 OrElse i > Count Then Throw BadIndex(CStr(i))
                    ws = _wb.Inner.Worksheets.Worksheet(i)
                End If
                Return _wb.Wrap(ws)
            End Get
        End Property

        ''' <summary>Adds new sheets before Before, after After, or before the active sheet; the
        ''' last one added becomes active and is returned.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            ' Type is ignored, so only worksheets are made, where Excel can also add chart sheets.
            Dim n As Integer = If(Given(Count), CInt(Count), 1)
            Dim position As Integer
            If Given(Before) Then
                position = DirectCast(Before, Worksheet).Inner.Position
            ElseIf Given(After) Then
                position = DirectCast(After, Worksheet).Inner.Position + 1
            Else
                Dim act As Worksheet = Active
                position = If(act Is Nothing, 1, act.Inner.Position)
            End If
            Dim added As IXLWorksheet = Nothing
            For k As Integer = 1 To n
                added = _wb.Inner.Worksheets.Add(NewSheetName(), position)
            Next
            _active = added
            Return _wb.Wrap(added)
        End Function

        Private Function NewSheetName() As String
            Dim i As Integer = Count + 1
            Do While _wb.Inner.Worksheets.Contains("Sheet" & i)
                i += 1
            Loop
            Return "Sheet" & i
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _wb.Inner.Worksheets.Select(Function(ws) _wb.Wrap(ws)).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>One worksheet of a workbook.</summary>
    Public Class Worksheet
        Private ReadOnly _wb As Workbook

        Friend Sub New(wb As Workbook, inner As IXLWorksheet)
            _wb = wb
            Me.Inner = inner
        End Sub

        Friend ReadOnly Property Inner As IXLWorksheet

        Public ReadOnly Property Parent As Workbook
            Get
                Return _wb
            End Get
        End Property

        Public Property Name As String
            Get
                Return Inner.Name
            End Get
            Set(value As String)
                Inner.Name = value
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Inner.Position
            End Get
        End Property

        ''' <summary>All cells of the sheet; Cells(row, column) is one cell.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property UsedRange As Range
            Get
                Dim used As IXLRange = Inner.RangeUsed()
                If used Is Nothing Then Return New Range(Me, 1, 1, 1, 1)
                Return New Range(Me, used.RangeAddress.FirstAddress.RowNumber, used.RangeAddress.FirstAddress.ColumnNumber,
                                 used.RangeAddress.LastAddress.RowNumber, used.RangeAddress.LastAddress.ColumnNumber)
            End Get
        End Property

        ''' <summary>A range from an A1 reference ("B2", "A1:C4") or between two cells.</summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim a As Range = ToRange(Cell1)
            If Not Given(Cell2) Then Return a
            Dim b As Range = ToRange(Cell2)
            Return New Range(Me, Math.Min(a.Row, b.Row), Math.Min(a.Column, b.Column),
                             Math.Max(a.LastRow, b.LastRow), Math.Max(a.LastColumn, b.LastColumn))
        End Function

        Private Function ToRange(cell As Object) As Range
            Dim r As Range = TryCast(cell, Range)
            If r IsNot Nothing Then Return r
            Dim addr As IXLRangeAddress = Inner.Range(CStr(cell)).RangeAddress
            Return New Range(Me, addr.FirstAddress.RowNumber, addr.FirstAddress.ColumnNumber, addr.LastAddress.RowNumber, addr.LastAddress.ColumnNumber)
        End Function

        Public Sub Delete()
            Inner.Delete()
        End Sub

        ''' <summary>Moves the sheet before Before or after After.</summary>
        Public Sub Move(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            ' With neither Before nor After nothing happens, whereas Excel moves the sheet into a
            ' new workbook.
            If Given(Before) Then
                Dim target As Integer = DirectCast(Before, Worksheet).Inner.Position
                Inner.Position = If(target > Inner.Position, target - 1, target)
            ElseIf Given(After) Then
                Dim target As Integer = DirectCast(After, Worksheet).Inner.Position
                Inner.Position = If(target >= Inner.Position, target, target + 1)
            End If
        End Sub

        Public Sub Activate()
            _wb.Sheets.Active = Me
        End Sub
    End Class

    ''' <summary>A cell comment.</summary>
    Public Class Comment
        Private ReadOnly _cell As IXLCell

        Friend Sub New(cell As IXLCell)
            _cell = cell
        End Sub

        ''' <summary>Returns the comment's text; with Text given, replaces it first.</summary>
        Public Function Text(Optional NewText As Object = Nothing, Optional Start As Object = Nothing, Optional Overwrite As Object = Nothing) As String
            ' Start is ignored, so new text never goes in at a chosen position as it does in
            ' Excel.
            If Given(NewText) Then
                Dim c As IXLComment = _cell.GetComment()
                If Not Given(Overwrite) OrElse CBool(Overwrite) Then
                    _cell.Clear(XLClearOptions.Comments)
                    c = _cell.CreateComment()
                End If
                c.AddText(CStr(NewText))
            End If
            Return If(_cell.HasComment, _cell.GetComment().Text, "")
        End Function

        Public Sub Delete()
            _cell.Clear(XLClearOptions.Comments)
        End Sub
    End Class

    ''' <summary>A rectangle of cells of a worksheet.</summary>
    Public Class Range
        Implements IEnumerable

        Private ReadOnly _ws As Worksheet

        Friend Sub New(ws As Worksheet, row As Integer, column As Integer, lastRow As Integer, lastColumn As Integer)
            _ws = ws
            Me.Row = row
            Me.Column = column
            Me.LastRow = lastRow
            Me.LastColumn = lastColumn
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Friend ReadOnly Property LastRow As Integer
        Friend ReadOnly Property LastColumn As Integer

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return _ws
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return CInt(Math.Min(Integer.MaxValue, CLng(LastRow - Row + 1) * (LastColumn - Column + 1)))
            End Get
        End Property

        Private ReadOnly Property IsSingle As Boolean
            Get
                Return Row = LastRow AndAlso Column = LastColumn
            End Get
        End Property

        Private ReadOnly Property IsWholeSheet As Boolean
            Get
                Return Row = 1 AndAlso Column = 1 AndAlso LastRow = XLHelper.MaxRowNumber AndAlso LastColumn = XLHelper.MaxColumnNumber
            End Get
        End Property

        Private ReadOnly Property FirstCell As IXLCell
            Get
                Return _ws.Inner.Cell(Row, Column)
            End Get
        End Property

        ''' <summary>The cell at a 1-based row and column counted from this range's top-left corner.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim r As Integer = Row + CInt(RowIndex) - 1
                Dim c As Integer = Column + If(Given(ColumnIndex), CInt(ColumnIndex), 1) - 1
                Return New Range(_ws, r, c, r, c)
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Private Function Area() As IXLRange
            Return _ws.Inner.Range(Row, Column, LastRow, LastColumn)
        End Function

        Private Shared Function ToObject(v As XLCellValue) As Object
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case XLDataType.TimeSpan : Return v.GetTimeSpan().TotalDays
                ' Error cells give the number of ClosedXML's error enum rather than the error
                ' codes Excel returns, and times give a day fraction where Excel's Value gives a
                ' Date.
                Case XLDataType.Error : Return CInt(v.GetError())
                Case Else : Return v.GetText()
            End Select
        End Function

        ''' <summary>Stores a value the way Excel takes typed input: text that reads as a
        ''' number or truth value becomes one; text starting with = is a formula.</summary>
        Private Shared Sub Store(cell As IXLCell, value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                cell.Value = Blank.Value
            ElseIf TypeOf value Is String Then
                Dim s As String = CStr(value)
                If s.StartsWith("=") AndAlso s.Length > 1 Then
                    cell.FormulaA1 = s.Substring(1)
                Else
                    Dim d As Double
                    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) AndAlso Not Double.IsNaN(d) AndAlso Not Double.IsInfinity(d) Then
                        cell.Value = d
                    ElseIf String.Equals(s, "TRUE", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(s, "FALSE", StringComparison.OrdinalIgnoreCase) Then
                        cell.Value = String.Equals(s, "TRUE", StringComparison.OrdinalIgnoreCase)
                    Else
                        cell.Value = s
                    End If
                End If
            Else
                cell.Value = XLCellValue.FromObject(value, CultureInfo.CurrentCulture)
            End If
        End Sub

        ''' <summary>One cell's value, or a 1-based 2-D array for several cells.</summary>
        Public Property Value As Object
            Get
                If IsSingle Then Return ToObject(FirstCell.Value)
                Dim rows As Integer = LastRow - Row + 1, cols As Integer = LastColumn - Column + 1
                Dim arr As Object(,) = DirectCast(Array.CreateInstance(GetType(Object), New Integer() {rows, cols}, New Integer() {1, 1}), Object(,))
                For i As Integer = 1 To rows
                    For j As Integer = 1 To cols
                        arr(i, j) = ToObject(_ws.Inner.Cell(Row + i - 1, Column + j - 1).Value)
                    Next
                Next
                Return arr
            End Get
            Set(value As Object)
                Dim arr As Array = TryCast(value, Array)
                If arr IsNot Nothing AndAlso arr.Rank = 2 Then
                    Dim lb0 As Integer = arr.GetLowerBound(0), lb1 As Integer = arr.GetLowerBound(1)
                    ' Cells beyond a smaller 2-D array keep their old content, while Excel fills
                    ' them with #N/A.
                    For i As Integer = 0 To Math.Min(arr.GetLength(0), LastRow - Row + 1) - 1
                        For j As Integer = 0 To Math.Min(arr.GetLength(1), LastColumn - Column + 1) - 1
                            Store(_ws.Inner.Cell(Row + i, Column + j), arr.GetValue(lb0 + i, lb1 + j))
                        Next
                    Next
                ElseIf arr IsNot Nothing AndAlso arr.Rank = 1 Then
                    ' A 1-D array writes only the first row of the range, where Excel repeats it
                    ' down every row.
                    Dim lb As Integer = arr.GetLowerBound(0)
                    For j As Integer = 0 To Math.Min(arr.Length, LastColumn - Column + 1) - 1
                        Store(_ws.Inner.Cell(Row, Column + j), arr.GetValue(lb + j))
                    Next
                ElseIf IsSingle Then
                    Store(FirstCell, value)
                Else
                    For r As Integer = Row To LastRow
                        For c As Integer = Column To LastColumn
                            Store(_ws.Inner.Cell(r, c), value)
                        Next
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Value2 returns exactly what Value does, Date values included, whereas Excel's Value2
        ''' gives dates as serial numbers.
        ''' </summary>
        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = value
            End Set
        End Property

        ''' <summary>The first cell's text as its number format shows it.</summary>
        Public ReadOnly Property Text As Object
            Get
                ' Only the first cell decides here; for several cells Excel returns Null when
                ' their texts differ.
                Return FirstCell.GetFormattedString(CultureInfo.CurrentCulture)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                ' Reads the first cell only, where Excel gives Null for cells with differing
                ' formats.
                Return FirstCell.Style.NumberFormat.Format
            End Get
            Set(value As Object)
                If IsSingle Then FirstCell.Style.NumberFormat.Format = CStr(value) Else Area().Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        ''' <summary>Column width in characters.</summary>
        Public Property ColumnWidth As Object
            Get
                ' Reads the first column only; Excel returns Null when the columns' widths differ.
                Return _ws.Inner.Column(Column).Width
            End Get
            Set(value As Object)
                For c As Integer = Column To Math.Min(LastColumn, Column + 16383)
                    _ws.Inner.Column(c).Width = CDbl(value)
                Next
            End Set
        End Property

        ''' <summary>The first cell's comment, or Nothing.</summary>
        Public ReadOnly Property Comment As Comment
            Get
                If Not FirstCell.HasComment Then Return Nothing
                Return New Comment(FirstCell)
            End Get
        End Property

        Public Function AddComment(Optional Text As Object = Nothing) As Comment
            Dim cell As IXLCell = FirstCell
            If cell.HasComment Then Throw New COMException("The cell already has a comment.")
            Dim c As IXLComment = cell.CreateComment()
            If Given(Text) Then c.AddText(CStr(Text))
            Return New Comment(cell)
        End Function

        Public Sub ClearComments()
            If IsSingle Then FirstCell.Clear(XLClearOptions.Comments) Else Area().Clear(XLClearOptions.Comments)
        End Sub

        Public Sub Clear()
            If IsWholeSheet Then
                _ws.Inner.Clear()
            ElseIf IsSingle Then
                FirstCell.Clear()
            Else
                Area().Clear()
            End If
        End Sub

        Public Sub ClearContents()
            If IsWholeSheet Then
                _ws.Inner.Clear(XLClearOptions.Contents)
            Else
                Area().Clear(XLClearOptions.Contents)
            End If
        End Sub

        Public Function Address() As String
            ' The address is relative, as A1 or A1:C4, while Excel's Address() returns absolute
            ' references such as $A$1 by default.
            Dim a As String = XLHelper.GetColumnLetterFromNumber(Column) & Row
            If IsSingle Then Return a
            Return a & ":" & XLHelper.GetColumnLetterFromNumber(LastColumn) & LastRow
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of Range)
            ' Enumeration is clipped to the sheet's used area, where Excel's For Each visits every
            ' cell of the range, blank ones included.
            Dim used As IXLRange = _ws.Inner.RangeUsed()
            Dim lr As Integer = LastRow, lc As Integer = LastColumn
            If used IsNot Nothing Then
                lr = Math.Min(lr, Math.Max(Row, used.RangeAddress.LastAddress.RowNumber))
                lc = Math.Min(lc, Math.Max(Column, used.RangeAddress.LastAddress.ColumnNumber))
            Else
                lr = Row : lc = Column
            End If
            For r As Integer = Row To lr
                For c As Integer = Column To lc
                    list.Add(New Range(_ws, r, c, r, c))
                Next
            Next
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
