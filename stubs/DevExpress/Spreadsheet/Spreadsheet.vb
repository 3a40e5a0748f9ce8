' Stand-in for DevExpress.Spreadsheet (workbook, worksheets, cells and ranges) and
' DevExpress.XtraSpreadsheet.SpreadsheetControl (a control that shows a workbook's active sheet
' as a grid with sheet tabs). The workbook is a ClosedXML workbook, so it loads and saves real
' .xlsx files.

Imports System.ComponentModel
Imports ClosedXML.Excel

Namespace DevExpress.Spreadsheet

    ''' <summary>A rectangle of cells.</summary>
    Public Class CellRange
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Inner As IXLRange

        Friend Sub New(sheet As Worksheet, inner As IXLRange)
            Me.Sheet = sheet
            Me.Inner = inner
        End Sub

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sheet
            End Get
        End Property

        Public ReadOnly Property TopRowIndex As Integer
            Get
                Return Inner.RangeAddress.FirstAddress.RowNumber - 1
            End Get
        End Property

        Public ReadOnly Property LeftColumnIndex As Integer
            Get
                Return Inner.RangeAddress.FirstAddress.ColumnNumber - 1
            End Get
        End Property

        Public ReadOnly Property BottomRowIndex As Integer
            Get
                Return Inner.RangeAddress.LastAddress.RowNumber - 1
            End Get
        End Property

        Public ReadOnly Property RightColumnIndex As Integer
            Get
                Return Inner.RangeAddress.LastAddress.ColumnNumber - 1
            End Get
        End Property

        ''' <summary>The A1 reference, e.g. "B2:C4".</summary>
        Public Function GetReferenceA1() As String
            Return Inner.RangeAddress.ToStringRelative()
        End Function

        ''' <summary>The fill colour of the range's cells (the first cell's when read).</summary>
        Public Property FillColor As Color
            Get
                Dim c As XLColor = Inner.FirstCell().Style.Fill.BackgroundColor
                If c Is Nothing OrElse Not c.HasValue OrElse c.ColorType <> XLColorType.Color Then Return Color.Empty
                Return c.Color
            End Get
            Set(value As Color)
                If value.IsEmpty Then
                    Inner.Style.Fill.SetBackgroundColor(XLColor.NoColor)
                Else
                    Inner.Style.Fill.SetBackgroundColor(XLColor.FromColor(value))
                End If
                Sheet.Changed()
            End Set
        End Property

        ''' <summary>The first cell's value as an object (Nothing when empty).</summary>
        Public Property Value As Object
            Get
                ' Returns a plain Object, with Nothing for a blank cell, unlike DevExpress, whose
                ' Value is a CellValue that reports a blank cell through IsEmpty rather than being
                ' null.
                Dim v As XLCellValue = Inner.FirstCell().Value
                Select Case v.Type
                    Case XLDataType.Blank : Return Nothing
                    Case XLDataType.Boolean : Return v.GetBoolean()
                    Case XLDataType.Number : Return v.GetNumber()
                    Case XLDataType.DateTime : Return v.GetDateTime()
                    Case Else : Return v.ToString()
                End Select
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    Inner.Value = Blank.Value
                Else
                    Inner.Value = XLCellValue.FromObject(value, Globalization.CultureInfo.CurrentCulture)
                End If
                Sheet.Changed()
            End Set
        End Property

        Public ReadOnly Property DisplayText As String
            Get
                Return Inner.FirstCell().GetFormattedString()
            End Get
        End Property
    End Class

    ''' <summary>One cell.</summary>
    Public Class Cell
        Inherits CellRange

        Friend Sub New(sheet As Worksheet, cell As IXLCell)
            MyBase.New(sheet, cell.AsRange())
        End Sub

        Public ReadOnly Property RowIndex As Integer
            Get
                Return TopRowIndex
            End Get
        End Property

        Public ReadOnly Property ColumnIndex As Integer
            Get
                Return LeftColumnIndex
            End Get
        End Property
    End Class

    ''' <summary>The cells of a worksheet: by A1 reference or by 0-based row and column.</summary>
    Public Class CellCollection
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        Default Public ReadOnly Property Item(reference As String) As Cell
            Get
                Return New Cell(_sheet, _sheet.Inner.Cell(reference))
            End Get
        End Property

        Default Public ReadOnly Property Item(rowIndex As Integer, columnIndex As Integer) As Cell
            Get
                Return New Cell(_sheet, _sheet.Inner.Cell(rowIndex + 1, columnIndex + 1))
            End Get
        End Property
    End Class

    ''' <summary>How a worksheet is shown.</summary>
    Public Class SheetView
        Private ReadOnly _sheet As Worksheet
        Private _zoom As Integer = 100

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        ''' <summary>Zoom in percent (10 to 400).</summary>
        Public Property Zoom As Integer
            Get
                Return _zoom
            End Get
            Set(value As Integer)
                _zoom = Math.Max(10, Math.Min(400, value))
                _sheet.Inner.SheetView.ZoomScale = _zoom
                _sheet.Changed()
            End Set
        End Property
    End Class

    ''' <summary>One worksheet.</summary>
    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly Inner As IXLWorksheet
        Private ReadOnly _view As SheetView
        Private _defaultColumnWidthInPixels As Integer = 64

        Friend Sub New(book As Workbook, inner As IXLWorksheet)
            Me.Book = book
            Me.Inner = inner
            _view = New SheetView(Me)
        End Sub

        Friend Sub Changed()
            Book.OnChanged()
        End Sub

        Public Property Name As String
            Get
                Return Inner.Name
            End Get
            Set(value As String)
                Inner.Name = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Inner.Position - 1
            End Get
        End Property

        Public ReadOnly Property Cells As New CellCollection(Me)

        Public ReadOnly Property ActiveView As SheetView
            Get
                Return _view
            End Get
        End Property

        Public Property DefaultColumnWidthInPixels As Integer
            Get
                Return _defaultColumnWidthInPixels
            End Get
            Set(value As Integer)
                _defaultColumnWidthInPixels = value
                ' Excel column widths are in characters of about 7 pixels plus 5 pixels of padding.
                Inner.ColumnWidth = Math.Max(0, (value - 5) / 7.0)
                Changed()
            End Set
        End Property

        ''' <summary>Default row height in points.</summary>
        Public Property DefaultRowHeight As Double
            Get
                Return Inner.RowHeight
            End Get
            Set(value As Double)
                Inner.RowHeight = value
                Changed()
            End Set
        End Property

        Public Function Range(reference As String) As CellRange
            Return New CellRange(Me, Inner.Range(reference))
        End Function

        ''' <summary>The range from A1 to the last used cell.</summary>
        Public Function GetUsedRange() As CellRange
            Dim used As IXLRange = Inner.RangeUsed(XLCellsUsedOptions.All)
            If used Is Nothing Then Return New CellRange(Me, Inner.Range(1, 1, 1, 1))
            Return New CellRange(Me, Inner.Range(1, 1, used.RangeAddress.LastAddress.RowNumber, used.RangeAddress.LastAddress.ColumnNumber))
        End Function

        ''' <summary>Clears the values and formats of a range.</summary>
        Public Sub Clear(range As CellRange)
            If range Is Nothing Then Return
            range.Inner.Clear(XLClearOptions.All)
            Changed()
        End Sub

        Public Sub ClearContents(range As CellRange)
            If range Is Nothing Then Return
            range.Inner.Clear(XLClearOptions.Contents)
            Changed()
        End Sub
    End Class

    ''' <summary>The worksheets of a workbook, 0-based.</summary>
    Public Class WorksheetCollection
        Implements IEnumerable(Of Worksheet)

        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _book.Inner.Worksheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Worksheet
            Get
                If index < 0 OrElse index >= Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return _book.Wrap(_book.Inner.Worksheets.Worksheet(index + 1))
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Worksheet
            Get
                Dim ws As IXLWorksheet = Nothing
                If Not _book.Inner.Worksheets.TryGetWorksheet(name, ws) Then Throw New ArgumentException("No worksheet named '" & name & "'.", NameOf(name))
                Return _book.Wrap(ws)
            End Get
        End Property

        Public Function Contains(name As String) As Boolean
            Return _book.Inner.Worksheets.Contains(name)
        End Function

        Public Function Add() As Worksheet
            Dim i As Integer = Count + 1
            Do While Contains("Sheet" & i)
                i += 1
            Loop
            Return Add("Sheet" & i)
        End Function

        Public Function Add(name As String) As Worksheet
            Dim ws As Worksheet = _book.Wrap(_book.Inner.Worksheets.Add(name))
            _book.OnChanged()
            Return ws
        End Function

        Public Sub RemoveAt(index As Integer)
            If Count <= 1 Then Throw New InvalidOperationException("A workbook must keep at least one worksheet.")
            Dim ws As Worksheet = Item(index)
            _book.Unwrap(ws)
            ws.Inner.Delete()
            _book.OnChanged()
        End Sub

        Public Sub Remove(sheet As Worksheet)
            If sheet IsNot Nothing Then RemoveAt(sheet.Index)
        End Sub

        Public Property ActiveWorksheet As Worksheet
            Get
                Return _book.ActiveWorksheet
            End Get
            Set(value As Worksheet)
                _book.ActiveWorksheet = value
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Worksheet) Implements IEnumerable(Of Worksheet).GetEnumerator
            Return _book.Inner.Worksheets.Select(Function(ws) _book.Wrap(ws)).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A workbook (the IWorkbook of a spreadsheet control).</summary>
    Public Interface IWorkbook
        ReadOnly Property Worksheets As WorksheetCollection
        Sub LoadDocument(fileName As String)
        Sub SaveDocument(fileName As String)
        Sub BeginUpdate()
        Sub EndUpdate()
    End Interface

    Public Class Workbook
        Implements IWorkbook, IDisposable

        Friend Event Changed As EventHandler

        Private _inner As XLWorkbook
        Private ReadOnly _wrappers As New Dictionary(Of IXLWorksheet, Worksheet)
        Private ReadOnly _sheets As WorksheetCollection
        Private _active As Worksheet
        Private _updateLevel As Integer
        Private _pending As Boolean

        Public Sub New()
            _inner = New XLWorkbook()
            _inner.Worksheets.Add("Sheet1")
            _sheets = New WorksheetCollection(Me)
        End Sub

        Friend ReadOnly Property Inner As XLWorkbook
            Get
                Return _inner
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

        Friend Sub Unwrap(ws As Worksheet)
            _wrappers.Remove(ws.Inner)
            If _active Is ws Then _active = Nothing
        End Sub

        Friend Property ActiveWorksheet As Worksheet
            Get
                If _active Is Nothing OrElse Not _wrappers.ContainsValue(_active) Then
                    _active = If(_sheets.Count > 0, _sheets(0), Nothing)
                End If
                Return _active
            End Get
            Set(value As Worksheet)
                _active = value
                OnChanged()
            End Set
        End Property

        Friend Sub OnChanged()
            If _updateLevel > 0 Then
                _pending = True
            Else
                RaiseEvent Changed(Me, EventArgs.Empty)
            End If
        End Sub

        Public ReadOnly Property Worksheets As WorksheetCollection Implements IWorkbook.Worksheets
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>
        ''' Reads only the Open XML workbook formats that ClosedXML opens, whereas the DevExpress
        ''' workbook also loads formats such as .xls and .csv.
        ''' </summary>
        Public Sub LoadDocument(fileName As String) Implements IWorkbook.LoadDocument
            Dim loaded As XLWorkbook
            Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                loaded = New XLWorkbook(fs)
            End Using
            _inner.Dispose()
            _inner = loaded
            _wrappers.Clear()
            _active = Nothing
            OnChanged()
        End Sub

        Public Sub SaveDocument(fileName As String) Implements IWorkbook.SaveDocument
            _inner.SaveAs(fileName)
        End Sub

        Public Sub BeginUpdate() Implements IWorkbook.BeginUpdate
            _updateLevel += 1
        End Sub

        Public Sub EndUpdate() Implements IWorkbook.EndUpdate
            If _updateLevel > 0 Then _updateLevel -= 1
            If _updateLevel = 0 AndAlso _pending Then
                _pending = False
                RaiseEvent Changed(Me, EventArgs.Empty)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _inner.Dispose()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraSpreadsheet

    Public Enum DocumentCapability
        [Default] = 0
        Disabled = 1
        Enabled = 2
        Hidden = 3
    End Enum

    ''' <summary>
    ''' None of these options is read anywhere in this stub, so they change nothing about popup
    ''' menus, drag-and-drop or zooming, unlike the DevExpress control, which honours them.
    ''' </summary>
    Public Class SpreadsheetBehaviorOptions
        Public Property ShowPopupMenu As DocumentCapability
        Public Property Drag As DocumentCapability
        Public Property Drop As DocumentCapability
        Public Property Zoom As DocumentCapability
    End Class

    Public Class SpreadsheetControlOptions
        Public ReadOnly Property Behavior As New SpreadsheetBehaviorOptions()
    End Class

    ''' <summary>Shows the active sheet of a workbook as a grid, with a tab per sheet.</summary>
    Public Class SpreadsheetControl
        Inherits Control
        Implements ISupportInitialize

        Private Const TabHeight As Integer = 22
        Private Const HeaderWidth As Integer = 40
        Private Const HeaderHeight As Integer = 20
        Private ReadOnly _document As New DevExpress.Spreadsheet.Workbook()
        Private _updateLevel As Integer
        Private ReadOnly _tabs As New List(Of KeyValuePair(Of Rectangle, DevExpress.Spreadsheet.Worksheet))

        Public Sub New()
            DoubleBuffered = True
            BackColor = SystemColors.Window
            AddHandler _document.Changed, Sub(s, e) If _updateLevel = 0 Then Invalidate()
        End Sub

        Public ReadOnly Property Document As DevExpress.Spreadsheet.IWorkbook
            Get
                Return _document
            End Get
        End Property

        Public ReadOnly Property Options As New SpreadsheetControlOptions()
        ''' <summary>
        ''' Only stored here, since this control has no cell editing for it to block, while the
        ''' DevExpress control uses it to stop users from changing the document.
        ''' </summary>
        Public Property [ReadOnly] As Boolean

        Public Sub BeginUpdate()
            _updateLevel += 1
            _document.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            If _updateLevel > 0 Then _updateLevel -= 1
            _document.EndUpdate()
            If _updateLevel = 0 Then Invalidate()
        End Sub

        Public Sub LoadDocument(fileName As String)
            _document.LoadDocument(fileName)
        End Sub

        Public Sub SaveDocument(fileName As String)
            _document.SaveDocument(fileName)
        End Sub

        ''' <summary>
        ''' Always draws from A1 with every column and row at the sheet's default size and no scroll
        ''' bars, so per-column widths, per-row heights, cell fonts, borders and merged cells are
        ''' not shown, whereas the DevExpress control renders them and scrolls.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim sheet As DevExpress.Spreadsheet.Worksheet = _document.ActiveWorksheet
            If sheet Is Nothing Then Return
            Dim g As Graphics = e.Graphics
            Dim zoom As Single = sheet.ActiveView.Zoom / 100.0F
            Dim colW As Integer = Math.Max(4, CInt(sheet.DefaultColumnWidthInPixels * zoom))
            Dim rowH As Integer = Math.Max(4, CInt(sheet.DefaultRowHeight * 96 / 72 * zoom))
            Dim gridBottom As Integer = Height - TabHeight
            Using gridPen As New Pen(Color.LightGray), headBrush As New SolidBrush(SystemColors.Control), textBrush As New SolidBrush(ForeColor)
                Dim sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.FillRectangle(headBrush, 0, 0, Width, HeaderHeight)
                g.FillRectangle(headBrush, 0, 0, HeaderWidth, gridBottom)
                Dim col As Integer = 1
                For x As Integer = HeaderWidth To Width Step colW
                    g.DrawString(XLHelper.GetColumnLetterFromNumber(col), Font, textBrush, New RectangleF(x, 0, colW, HeaderHeight), sf)
                    Dim row As Integer = 1
                    For y As Integer = HeaderHeight To gridBottom Step rowH
                        Dim cell As IXLCell = sheet.Inner.Cell(row, col)
                        Dim r As New Rectangle(x, y, colW, rowH)
                        Dim fill As XLColor = cell.Style.Fill.BackgroundColor
                        If fill IsNot Nothing AndAlso fill.HasValue AndAlso fill.ColorType = XLColorType.Color AndAlso fill.Color.A > 0 Then
                            Using b As New SolidBrush(fill.Color)
                                g.FillRectangle(b, r)
                            End Using
                        End If
                        If Not cell.Value.IsBlank Then g.DrawString(cell.GetFormattedString(), Font, textBrush, r, sf)
                        g.DrawRectangle(gridPen, r)
                        If col = 1 Then g.DrawString(row.ToString(), Font, textBrush, New RectangleF(0, y, HeaderWidth, rowH), sf)
                        row += 1
                    Next
                    col += 1
                Next
                ' Sheet tabs along the bottom.
                g.FillRectangle(headBrush, 0, gridBottom, Width, TabHeight)
                _tabs.Clear()
                Dim tx As Integer = 4
                For Each ws As DevExpress.Spreadsheet.Worksheet In _document.Worksheets
                    Dim w As Integer = TextRenderer.MeasureText(ws.Name, Font).Width + 12
                    Dim tr As New Rectangle(tx, gridBottom + 1, w, TabHeight - 3)
                    If ws Is sheet Then g.FillRectangle(Brushes.White, tr)
                    g.DrawRectangle(Pens.Gray, tr)
                    g.DrawString(ws.Name, Font, textBrush, tr, sf)
                    _tabs.Add(New KeyValuePair(Of Rectangle, DevExpress.Spreadsheet.Worksheet)(tr, ws))
                    tx += w + 2
                Next
            End Using
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            For Each t In _tabs
                If t.Key.Contains(e.Location) Then
                    _document.ActiveWorksheet = t.Value
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _document.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
