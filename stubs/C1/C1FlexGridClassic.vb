' Stand-in for ComponentOne's C1.Win.C1FlexGrid.Classic.C1FlexGridClassic: the grid with the
' older, index-based interface (Rows and Cols as counts, TextMatrix, Cell(setting, ...), RowData,
' ColWidth, outline levels and so on), working on the cells kept by C1FlexGridBase.

Imports System.ComponentModel
Imports C1.Win.C1FlexGrid

Namespace C1.Win.C1FlexGrid.Classic

    Public Class C1FlexGridClassic
        Inherits C1FlexGrid

        Private _autoSizeMode As AutoSizeSettings = AutoSizeSettings.flexAutoSizeColWidth
        Private _columnInfo As String = ""
        Private _styleInfo As String = ""
        Private _textStyle As TextStyleSettings = TextStyleSettings.flexTextFlat

        Public Sub New()
            ' The Classic grid starts read-only (Editable = flexEDNone).
            Editing = False
        End Sub

#Region "Size and cursor"

        ''' <summary>The number of rows, fixed rows included.</summary>
        <Browsable(False)>
        Public Shadows Property Rows As Integer
            Get
                Return RowList.Count
            End Get
            Set(value As Integer)
                SetRowCount(value)
            End Set
        End Property

        ''' <summary>The number of columns, fixed columns included.</summary>
        <Browsable(False)>
        Public Shadows Property Cols As Integer
            Get
                Return ColList.Count
            End Get
            Set(value As Integer)
                SetColCount(value)
            End Set
        End Property

        ''' <summary>The column objects (width, caption, editor, ...).</summary>
        <Browsable(False)>
        Public ReadOnly Property ColumnCollection As ColumnCollection
            Get
                Return MyBase.Cols
            End Get
        End Property

        Public Property FixedRows As Integer
            Get
                Return FixedRowCount
            End Get
            Set(value As Integer)
                FixedRowCount = value
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return FixedColCount
            End Get
            Set(value As Integer)
                FixedColCount = value
            End Set
        End Property

        ''' <summary>Rows under the fixed rows that stay in place when the grid scrolls.</summary>
        Public Property FrozenRows As Integer
            Get
                Return FrozenRowCount
            End Get
            Set(value As Integer)
                FrozenRowCount = value
            End Set
        End Property

        ''' <summary>The cursor row; setting it also collapses the selection to the cursor.</summary>
        <Browsable(False)>
        Public Property Row As Integer
            Get
                Return CurRow
            End Get
            Set(value As Integer)
                CheckRow(value, True)
                SetCursor(value, CurCol, value, CurCol, False)
            End Set
        End Property

        <Browsable(False)>
        Public Property Col As Integer
            Get
                Return CurCol
            End Get
            Set(value As Integer)
                CheckCol(value, True)
                SetCursor(CurRow, value, CurRow, value, False)
            End Set
        End Property

        ''' <summary>The row at the far end of the selection from the cursor.</summary>
        <Browsable(False)>
        Public Property RowSel As Integer
            Get
                Return SelRow
            End Get
            Set(value As Integer)
                CheckRow(value, True)
                SetCursor(CurRow, CurCol, value, SelCol, False)
            End Set
        End Property

        <Browsable(False)>
        Public Property ColSel As Integer
            Get
                Return SelCol
            End Get
            Set(value As Integer)
                CheckCol(value, True)
                SetCursor(CurRow, CurCol, SelRow, value, False)
            End Set
        End Property

        ''' <summary>The first scrolling row in view; setting it scrolls.</summary>
        <Browsable(False)>
        Public Property TopRow As Integer
            Get
                Return TopRowIndex
            End Get
            Set(value As Integer)
                ScrollRowToTop(value)
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property BottomRow As Integer
            Get
                Return BottomRowIndex
            End Get
        End Property

        <Browsable(False)>
        Public Property LeftCol As Integer
            Get
                Return LeftColIndex
            End Get
            Set(value As Integer)
                ScrollColToLeft(value)
            End Set
        End Property

        Private Sub CheckRow(value As Integer, allowNone As Boolean)
            If (value < 0 AndAlso Not (allowNone AndAlso value = -1)) OrElse value >= RowList.Count Then
                Throw New ArgumentOutOfRangeException("Row", "Row " & value & " is outside the grid.")
            End If
        End Sub

        Private Sub CheckCol(value As Integer, allowNone As Boolean)
            If (value < 0 AndAlso Not (allowNone AndAlso value = -1)) OrElse value >= ColList.Count Then
                Throw New ArgumentOutOfRangeException("Col", "Column " & value & " is outside the grid.")
            End If
        End Sub

#End Region

#Region "Cells"

        ''' <summary>The text of a cell.</summary>
        Public Property TextMatrix(row As Integer, col As Integer) As String
            Get
                Return GetDataText(row, col)
            End Get
            Set(value As String)
                SetCellValue(row, col, value)
            End Set
        End Property

        ''' <summary>The number a cell's text reads as (0 when it is not a number).</summary>
        Public ReadOnly Property ValueMatrix(row As Integer, col As Integer) As Double
            Get
                Return ValueOf(GetDataText(row, col))
            End Get
        End Property

        Private Shared Function ValueOf(text As String) As Double
            Dim d As Double
            If Double.TryParse(text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Return Conversion.Val(text)
        End Function

        ''' <summary>The text of the cursor cell.</summary>
        <Browsable(False)>
        Public Overrides Property Text As String
            Get
                If RowList Is Nothing Then Return ""
                If CurRow < 0 OrElse CurCol < 0 OrElse CurRow >= RowList.Count OrElse CurCol >= ColList.Count Then Return ""
                Return GetDataText(CurRow, CurCol)
            End Get
            Set(value As String)
                If RowList Is Nothing Then Return
                If CurRow < 0 OrElse CurCol < 0 OrElse CurRow >= RowList.Count OrElse CurCol >= ColList.Count Then Return
                SetCellValue(CurRow, CurCol, value)
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' One setting of a block of cells. The row and column default to the cursor cell, the far
        ''' corner to the first; reading gives the value of the first cell, writing sets every cell.
        ''' </summary>
        Public Property Cell(setting As CellPropertySettings, Optional row1 As Integer = -1, Optional col1 As Integer = -1, Optional row2 As Integer = -1, Optional col2 As Integer = -1) As Object
            Get
                If row1 = -1 Then row1 = CurRow
                If col1 = -1 Then col1 = CurCol
                Return GetCellSetting(setting, row1, col1)
            End Get
            Set(value As Object)
                If row1 = -1 Then row1 = CurRow
                If col1 = -1 Then col1 = CurCol
                If row2 = -1 Then row2 = row1
                If col2 = -1 Then col2 = col1
                For r = Math.Min(row1, row2) To Math.Max(row1, row2)
                    For c = Math.Min(col1, col2) To Math.Max(col1, col2)
                        SetCellSetting(setting, r, c, value)
                    Next
                Next
            End Set
        End Property

        Private Function GetCellSetting(setting As CellPropertySettings, row As Integer, col As Integer) As Object
            If row < 0 OrElse row >= RowList.Count OrElse col < 0 OrElse col >= ColList.Count Then
                Throw New ArgumentOutOfRangeException("row/col", "Cell (" & row & ", " & col & ") is outside the grid.")
            End If
            Dim cd = CellAt(row, col, False)
            Select Case setting
                Case CellPropertySettings.flexcpText
                    Return GetDataText(row, col)
                Case CellPropertySettings.flexcpValue
                    Return ValueOf(GetDataText(row, col))
                Case CellPropertySettings.flexcpData
                    Return If(cd Is Nothing, Nothing, cd.UserData)
                Case CellPropertySettings.flexcpChecked
                    Return CType(If(cd Is Nothing, CheckEnum.None, cd.Checked), CellCheckedSettings)
                Case CellPropertySettings.flexcpBackColor
                    If cd IsNot Nothing AndAlso Not cd.BackColor.IsEmpty Then Return cd.BackColor
                    Return If(row < FixedRowCount OrElse col < FixedColCount, ColorFixed, BackColor)
                Case CellPropertySettings.flexcpForeColor
                    If cd IsNot Nothing AndAlso Not cd.ForeColor.IsEmpty Then Return cd.ForeColor
                    Return ForeColor
                Case CellPropertySettings.flexcpFont
                    Return CellFont(cd)
                Case CellPropertySettings.flexcpFontBold
                    Return CellFont(cd).Bold
                Case CellPropertySettings.flexcpFontItalic
                    Return CellFont(cd).Italic
                Case CellPropertySettings.flexcpAlignment
                    If cd IsNot Nothing AndAlso cd.Align >= 0 Then Return CType(cd.Align, AlignmentSettings)
                    Dim a = If(row < FixedRowCount AndAlso ColList(col).FixedAlignValue >= 0, ColList(col).FixedAlignValue, ColList(col).AlignValue)
                    Return CType(If(a < 0, AlignmentSettings.flexAlignGeneral, a), AlignmentSettings)
                Case CellPropertySettings.flexcpPicture
                    Return If(cd Is Nothing, Nothing, cd.Image)
                Case CellPropertySettings.flexcpPictureAlignment
                    Return CType(If(cd Is Nothing OrElse cd.ImageAlign < 0, 0, cd.ImageAlign), PictureAlignmentSettings)
                Case CellPropertySettings.flexcpLeft
                    Return CellBounds(row, col).Left
                Case CellPropertySettings.flexcpTop
                    Return CellBounds(row, col).Top
                Case CellPropertySettings.flexcpWidth
                    Return CellBounds(row, col).Width
                Case CellPropertySettings.flexcpHeight
                    Return CellBounds(row, col).Height
            End Select
            ' Any setting not handled above gives Nothing in this stub, while the library returns
            ' that setting's value for the cell.
            Return Nothing
        End Function

        Private Function CellFont(cd As CellData) As Font
            If cd IsNot Nothing AndAlso cd.Font IsNot Nothing Then Return cd.Font
            If cd IsNot Nothing AndAlso cd.Style IsNot Nothing AndAlso cd.Style.Font IsNot Nothing Then Return cd.Style.Font
            Return Font
        End Function

        Private Sub SetCellSetting(setting As CellPropertySettings, row As Integer, col As Integer, value As Object)
            Select Case setting
                Case CellPropertySettings.flexcpText
                    SetCellValue(row, col, If(value Is Nothing, "", Convert.ToString(value)))
                    Return
                Case CellPropertySettings.flexcpValue
                    SetCellValue(row, col, value)
                    Return
                Case CellPropertySettings.flexcpLeft, CellPropertySettings.flexcpTop, CellPropertySettings.flexcpWidth, CellPropertySettings.flexcpHeight
                    Return
            End Select
            Dim cd = CellAt(row, col, True)
            Select Case setting
                Case CellPropertySettings.flexcpData
                    cd.UserData = value
                    Return
                Case CellPropertySettings.flexcpChecked
                    cd.Checked = CType(CInt(value), CheckEnum)
                Case CellPropertySettings.flexcpBackColor
                    cd.BackColor = ToColor(value)
                Case CellPropertySettings.flexcpForeColor
                    cd.ForeColor = ToColor(value)
                Case CellPropertySettings.flexcpFont
                    cd.Font = TryCast(value, Font)
                Case CellPropertySettings.flexcpFontBold
                    cd.Font = WithStyle(CellFont(cd), FontStyle.Bold, CBool(value))
                Case CellPropertySettings.flexcpFontItalic
                    cd.Font = WithStyle(CellFont(cd), FontStyle.Italic, CBool(value))
                Case CellPropertySettings.flexcpAlignment
                    cd.Align = CInt(value)
                Case CellPropertySettings.flexcpPicture
                    cd.Image = TryCast(value, Image)
                Case CellPropertySettings.flexcpPictureAlignment
                    cd.ImageAlign = CInt(value)
            End Select
            InvalidateCell(row, col)
        End Sub

        Private Shared Function ToColor(value As Object) As Color
            If value Is Nothing Then Return Color.Empty
            If TypeOf value Is Color Then Return DirectCast(value, Color)
            ' A number is an OLE colour (&HBBGGRR).
            Return ColorTranslator.FromOle(CInt(value))
        End Function

        Private Shared Function WithStyle(f As Font, style As FontStyle, onOff As Boolean) As Font
            Dim s = If(onOff, f.Style Or style, f.Style And Not style)
            If s = f.Style Then Return f
            Return New Font(f, s)
        End Function

        ''' <summary>The data kept with a row (not shown).</summary>
        Public Property RowData(row As Integer) As Object
            Get
                Return RowList(row).UserDataValue
            End Get
            Set(value As Object)
                RowList(row).UserDataValue = value
            End Set
        End Property

        ''' <summary>The data kept with a column (not shown).</summary>
        Public Property ColData(col As Integer) As Object
            Get
                Return ColList(col).UserDataValue
            End Get
            Set(value As Object)
                ColList(col).UserDataValue = value
            End Set
        End Property

        ''' <summary>The type values of the column are stored as; Nothing keeps them as given.</summary>
        Public Property ColDataType(col As Integer) As Type
            Get
                Return ColList(col).DataTypeValue
            End Get
            Set(value As Type)
                ColList(col).DataTypeValue = value
            End Set
        End Property

        Public Property CellBackColor As Color
            Get
                Return CType(GetCellSetting(CellPropertySettings.flexcpBackColor, CurRow, CurCol), Color)
            End Get
            Set(value As Color)
                SetCellSetting(CellPropertySettings.flexcpBackColor, CurRow, CurCol, value)
            End Set
        End Property

        Public Property CellChecked As CellCheckedSettings
            Get
                Return CType(GetCellSetting(CellPropertySettings.flexcpChecked, CurRow, CurCol), CellCheckedSettings)
            End Get
            Set(value As CellCheckedSettings)
                SetCellSetting(CellPropertySettings.flexcpChecked, CurRow, CurCol, value)
            End Set
        End Property

        Public Property CellPictureAlignment As PictureAlignmentSettings
            Get
                Return CType(GetCellSetting(CellPropertySettings.flexcpPictureAlignment, CurRow, CurCol), PictureAlignmentSettings)
            End Get
            Set(value As PictureAlignmentSettings)
                SetCellSetting(CellPropertySettings.flexcpPictureAlignment, CurRow, CurCol, value)
            End Set
        End Property

        ''' <summary>The selected cells as text: columns split by tabs, rows by carriage returns. Setting pastes from the selection's top-left cell.</summary>
        <Browsable(False)>
        Public Property Clip As String
            Get
                Dim sel = Selection
                Dim sb As New Text.StringBuilder
                For r = sel.TopRow To sel.BottomRow
                    If r < 0 Then Continue For
                    If r > sel.TopRow Then sb.Append(vbCr)
                    For c = sel.LeftCol To sel.RightCol
                        If c < 0 Then Continue For
                        If c > sel.LeftCol Then sb.Append(vbTab)
                        sb.Append(GetDataText(r, c))
                    Next
                Next
                Return sb.ToString()
            End Get
            Set(value As String)
                Dim sel = Selection
                Dim lines = If(value, "").Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(CChar(vbCr))
                Dim r = sel.TopRow
                For Each line In lines
                    If r >= RowList.Count Then Exit For
                    If line = "" AndAlso r > sel.BottomRow Then Exit For
                    Dim c = sel.LeftCol
                    For Each part In line.Split(CChar(vbTab))
                        If c >= ColList.Count Then Exit For
                        SetCellValue(r, c, part)
                        c += 1
                    Next
                    r += 1
                Next
            End Set
        End Property

        Public Function FindRow(item As String, rowStart As Integer, col As Integer, caseSensitive As Boolean, fullMatch As Boolean) As Integer
            Dim cmp = If(caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            For r = Math.Max(0, rowStart) To RowList.Count - 1
                Dim t = GetDataText(r, col)
                If If(fullMatch, String.Equals(t, item, cmp), t.StartsWith(item, cmp)) Then Return r
            Next
            Return -1
        End Function

        ''' <summary>Adds a row whose cells take the tab-separated parts of item (index -1 adds it at the end) and returns it.</summary>
        Public Function AddItem(item As String, Optional index As Integer = -1) As Row
            Dim r = If(index < 0 OrElse index > RowList.Count, RowList.Count, index)
            InsertRow(r)
            Dim parts = If(item, "").Split(CChar(vbTab))
            For c = 0 To Math.Min(parts.Length, ColList.Count) - 1
                If parts(c) <> "" Then CellAt(r, c, True).Value = parts(c)
            Next
            Return RowList(r)
        End Function

        ''' <summary>Removes a row; -1 removes the cursor row.</summary>
        Public Sub RemoveItem(Optional row As Integer = -1)
            RemoveRowAt(If(row = -1, CurRow, row))
        End Sub

        Public Overloads Sub Clear(where As ClearWhereSettings, what As ClearWhatSettings)
            Dim flags As ClearFlags
            Select Case what
                Case ClearWhatSettings.flexClearText : flags = ClearFlags.Content
                Case ClearWhatSettings.flexClearFormatting : flags = ClearFlags.Style
                Case ClearWhatSettings.flexClearData : flags = ClearFlags.UserData
                Case Else : flags = ClearFlags.All
            End Select
            Select Case where
                Case ClearWhereSettings.flexClearScrollable
                    ClearRange(flags, FixedRowCount, FixedColCount, RowList.Count - 1, ColList.Count - 1)
                Case ClearWhereSettings.flexClearSelection
                    Dim s = Selection
                    ClearRange(flags, s.TopRow, s.LeftCol, s.BottomRow, s.RightCol)
                Case Else
                    ClearRange(flags, 0, 0, RowList.Count - 1, ColList.Count - 1)
            End Select
        End Sub

        ''' <summary>Sorts the scrolling rows by the columns from Col to ColSel.</summary>
        <Browsable(False)>
        Public WriteOnly Property Sort As SortSettings
            Set(value As SortSettings)
                If value = SortSettings.flexSortNone OrElse CurCol < 0 Then Return
                SortRows(CurCol, If(SelCol < 0, CurCol, SelCol), False, value = SortSettings.flexSortStringNoCaseAscending)
            End Set
        End Property

#End Region

#Region "Rows and columns"

        Public Property ColWidth(col As Integer) As Integer
            Get
                Return ColumnWidthOf(ColList(col))
            End Get
            Set(value As Integer)
                ColList(col).Size = value
                LayoutChanged()
            End Set
        End Property

        Public Property RowHeight(row As Integer) As Integer
            Get
                Return RowHeightOf(RowList(row))
            End Get
            Set(value As Integer)
                RowList(row).Size = value
                LayoutChanged()
            End Set
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return RowHeightMinValue
            End Get
            Set(value As Integer)
                RowHeightMinValue = value
                LayoutChanged()
            End Set
        End Property

        Public Property RowHeightMax As Integer
            Get
                Return RowHeightMaxValue
            End Get
            Set(value As Integer)
                RowHeightMaxValue = value
                LayoutChanged()
            End Set
        End Property

        Public Property ColHidden(col As Integer) As Boolean
            Get
                Return ColList(col).Hidden
            End Get
            Set(value As Boolean)
                ColList(col).Hidden = value
                LayoutChanged()
            End Set
        End Property

        Public Property RowHidden(row As Integer) As Boolean
            Get
                Return RowList(row).Hidden
            End Get
            Set(value As Boolean)
                RowList(row).Hidden = value
                LayoutChanged()
            End Set
        End Property

        Public Property ColAlignment(col As Integer) As AlignmentSettings
            Get
                Dim a = ColList(col).AlignValue
                Return CType(If(a < 0, AlignmentSettings.flexAlignGeneral, a), AlignmentSettings)
            End Get
            Set(value As AlignmentSettings)
                ColList(col).AlignValue = CInt(value)
                Invalidate()
            End Set
        End Property

        ''' <summary>The alignment of the column's cells in the fixed rows.</summary>
        Public Property FixedAlignment(col As Integer) As AlignmentSettings
            Get
                Dim a = ColList(col).FixedAlignValue
                If a < 0 Then a = ColList(col).AlignValue
                Return CType(If(a < 0, AlignmentSettings.flexAlignGeneral, a), AlignmentSettings)
            End Get
            Set(value As AlignmentSettings)
                ColList(col).FixedAlignValue = CInt(value)
                Invalidate()
            End Set
        End Property

        Public Property ColComboList(col As Integer) As String
            Get
                Return ColList(col).ComboListValue
            End Get
            Set(value As String)
                ColList(col).ComboListValue = If(value, "")
                Invalidate()
            End Set
        End Property

        ''' <summary>The column's left edge in the window.</summary>
        Public ReadOnly Property ColPos(col As Integer) As Integer
            Get
                Return CellBounds(0, col).Left
            End Get
        End Property

        ''' <summary>The row's top edge in the window.</summary>
        Public ReadOnly Property RowPos(row As Integer) As Integer
            Get
                Return CellBounds(row, 0).Top
            End Get
        End Property

        ''' <summary>Moves a column to the given position.</summary>
        Public WriteOnly Property ColPosition(col As Integer) As Integer
            Set(value As Integer)
                MoveColumn(col, value)
            End Set
        End Property

        ''' <summary>Moves a row to the given position.</summary>
        Public WriteOnly Property RowPosition(row As Integer) As Integer
            Set(value As Integer)
                MoveRow(row, value)
            End Set
        End Property

        Public Property MergeRow(row As Integer) As Boolean
            Get
                Return RowList(row).Merge
            End Get
            Set(value As Boolean)
                RowList(row).Merge = value
                Invalidate()
            End Set
        End Property

        Public Property MergeCol(col As Integer) As Boolean
            Get
                Return ColList(col).Merge
            End Get
            Set(value As Boolean)
                ColList(col).Merge = value
                Invalidate()
            End Set
        End Property

        Public Property MergeCells As MergeSettings
            Get
                Return CType(MergeMode, MergeSettings)
            End Get
            Set(value As MergeSettings)
                MergeMode = CInt(value)
                Invalidate()
            End Set
        End Property

        ''' <summary>True when the row is shown (not hidden and not inside a collapsed node).</summary>
        Public Function RowIsVisible(row As Integer) As Boolean
            Return IsRowShown(row)
        End Function

        Public Overridable Sub AutoSizeCol(col As Integer)
            AutoSizeCol(col, 0)
        End Sub

        Public Overridable Sub AutoSizeCol(col As Integer, extraWidth As Integer)
            AutoSizeCols(0, col, RowList.Count - 1, col, extraWidth + 4, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeRow(row As Integer)
            AutoSizeRows(row, 0, row, ColList.Count - 1, 0, AutoSizeFlags.None)
        End Sub

        ''' <summary>Fits the widths of columns col1..col2, or the row heights when AutoSizeMode says so.</summary>
        Public Shadows Sub AutoSize(col1 As Integer, Optional col2 As Integer = -1, Optional equal As Boolean = False, Optional extraSpace As Integer = 0)
            If col2 < 0 Then col2 = col1
            col2 = Math.Min(col2, ColList.Count - 1)
            If _autoSizeMode = AutoSizeSettings.flexAutoSizeRowHeight Then
                AutoSizeRows(0, col1, RowList.Count - 1, col2, extraSpace)
                Return
            End If
            AutoSizeCols(0, col1, RowList.Count - 1, col2, extraSpace + 4, AutoSizeFlags.None)
            If equal Then
                Dim w = 0
                For c = col1 To col2
                    w = Math.Max(w, ColWidth(c))
                Next
                For c = col1 To col2
                    ColList(c).Size = w
                Next
                LayoutChanged()
            End If
        End Sub

        Public Property AutoSizeMode As AutoSizeSettings
            Get
                Return _autoSizeMode
            End Get
            Set(value As AutoSizeSettings)
                _autoSizeMode = value
            End Set
        End Property

        ''' <summary>The layout string "cols,fixedCols,...,Columns:..." the designer writes; it sets the column counts.</summary>
        Public Property ColumnInfo As String
            Get
                Return _columnInfo
            End Get
            Set(value As String)
                ' Only the first two comma-separated fields are used here: the column count and
                ' the fixed-column count. The rest of the string is kept but never applied. The
                ' library applies the whole layout, including widths, captions and formats, and
                ' its getter describes the current columns; this getter returns the stored string
                ' even after the columns change.
                _columnInfo = If(value, "")
                Dim parts = _columnInfo.Split(","c)
                Dim n As Integer
                If parts.Length >= 2 AndAlso Integer.TryParse(parts(0), n) Then
                    SetColCount(n)
                    If Integer.TryParse(parts(1), n) Then FixedColCount = n
                End If
            End Set
        End Property

        ''' <summary>The style string the designer writes, kept as given.</summary>
        Public Property StyleInfo As String
            Get
                Return _styleInfo
            End Get
            Set(value As String)
                ' The string is only stored in this stub. The library parses it and rebuilds the
                ' grid's styles from it.
                _styleInfo = If(value, "")
            End Set
        End Property

#End Region

#Region "Outline"

        Public Property IsSubtotal(row As Integer) As Boolean
            Get
                Return RowList(row).IsNode
            End Get
            Set(value As Boolean)
                RowList(row).IsNode = value
                LayoutChanged()
            End Set
        End Property

        Public Property RowOutlineLevel(row As Integer) As Integer
            Get
                Return RowList(row).Level
            End Get
            Set(value As Integer)
                RowList(row).Level = value
                LayoutChanged()
            End Set
        End Property

        Public Property IsCollapsed(row As Integer) As Boolean
            Get
                Return RowList(row).Collapsed
            End Get
            Set(value As Boolean)
                SetCollapsed(row, value)
            End Set
        End Property

        ''' <summary>The column that shows the outline tree (-1 for none).</summary>
        Public Property OutlineCol As Integer
            Get
                Return Tree.Column
            End Get
            Set(value As Integer)
                Tree.Column = value
            End Set
        End Property

        Public Property OutlineBar As OutlineBarSettings
            Get
                Return CType(OutlineBarMode, OutlineBarSettings)
            End Get
            Set(value As OutlineBarSettings)
                OutlineBarMode = CInt(value)
                Invalidate()
            End Set
        End Property

        ''' <summary>Collapses the nodes at the given level and deeper and expands the ones above.</summary>
        Public Sub Outline(level As Integer)
            OutlineTo(level)
        End Sub

        ''' <summary>The node of a subtotal row, or Nothing for other rows.</summary>
        Public Function GetNode(row As Integer) As Node
            If row < 0 OrElse row >= RowList.Count OrElse Not RowList(row).IsNode Then Return Nothing
            Return New Node(RowList(row))
        End Function

        <Browsable(False)>
        Public ReadOnly Property Nodes As Node()
            Get
                Return RowList.Where(Function(r) r.IsNode).Select(Function(r) New Node(r)).ToArray()
            End Get
        End Property

        Public WriteOnly Property NodeOpenPicture As Image
            Set(value As Image)
                NodeImageOpen = value
                Invalidate()
            End Set
        End Property

        Public WriteOnly Property NodeClosedPicture As Image
            Set(value As Image)
                NodeImageClosed = value
                Invalidate()
            End Set
        End Property

        Public Property TreeColor As Color
            Get
                Return ColorTree
            End Get
            Set(value As Color)
                ColorTree = value
                Invalidate()
            End Set
        End Property

#End Region

#Region "Selection"

        ''' <summary>Whether clicking a header selects its whole row or column.</summary>
        Public Property AllowBigSelection As Boolean
            Get
                Return BigSelection
            End Get
            Set(value As Boolean)
                BigSelection = value
            End Set
        End Property

        ''' <summary>Whether the user may select blocks of cells with the mouse.</summary>
        Public Property AllowSelection As Boolean
            Get
                Return RangeSelection
            End Get
            Set(value As Boolean)
                RangeSelection = value
            End Set
        End Property

        ''' <summary>
        ''' The setter honours only by-row and list-box modes. Any other mode, flexSelectionByColumn
        ''' included, turns both flags off and reads back as flexSelectionFree. The library selects
        ''' whole columns in by-column mode.
        ''' </summary>
        Public Property SelectionMode As SelModeSettings
            Get
                If ListBoxSelection Then Return SelModeSettings.flexSelectionListBox
                If RowSelection Then Return SelModeSettings.flexSelectionByRow
                Return SelModeSettings.flexSelectionFree
            End Get
            Set(value As SelModeSettings)
                RowSelection = value = SelModeSettings.flexSelectionByRow OrElse value = SelModeSettings.flexSelectionListBox
                ListBoxSelection = value = SelModeSettings.flexSelectionListBox
                Invalidate()
            End Set
        End Property

        ''' <summary>Whether a row is selected (in list-box mode each row keeps its own state).</summary>
        Public Property IsSelected(row As Integer) As Boolean
            Get
                If ListBoxSelection Then Return RowList(row).Selected
                Return Selection.ContainsRow(row)
            End Get
            Set(value As Boolean)
                RowList(row).Selected = value
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property SelectedRows As Integer
            Get
                If ListBoxSelection Then Return RowList.Where(Function(r) r.Selected).Count()
                If CurRow < 0 Then Return 0
                Return Selection.BottomRow - Selection.TopRow + 1
            End Get
        End Property

        ''' <summary>The row number of the index-th selected row.</summary>
        Public ReadOnly Property SelectedRow(index As Integer) As Integer
            Get
                If ListBoxSelection Then
                    Dim n = 0
                    For r = 0 To RowList.Count - 1
                        If RowList(r).Selected Then
                            If n = index Then Return r
                            n += 1
                        End If
                    Next
                    Return -1
                End If
                Dim row = Selection.TopRow + index
                Return If(row <= Selection.BottomRow, row, -1)
            End Get
        End Property

#End Region

#Region "Editing"

        ''' <summary>
        ''' The getter gives only flexEDNone or flexEDKbdMouse, so a grid set to flexEDKbd reads
        ''' back as flexEDKbdMouse. The library keeps keyboard-only editing apart from
        ''' keyboard-and-mouse editing.
        ''' </summary>
        Public Property Editable As EditableSettings
            Get
                Return If(Editing, EditableSettings.flexEDKbdMouse, EditableSettings.flexEDNone)
            End Get
            Set(value As EditableSettings)
                Editing = value <> EditableSettings.flexEDNone
            End Set
        End Property

        ''' <summary>The text in the cell editor while a cell is edited.</summary>
        <Browsable(False)>
        Public Property EditText As String
            Get
                Return EditorText
            End Get
            Set(value As String)
                EditorText = value
            End Set
        End Property

        ''' <summary>Opens the editor on the cursor cell.</summary>
        Public Sub EditCell()
            StartEditing(CurRow, CurCol)
        End Sub

        ''' <summary>The item chosen in the open drop-down list (-1 for none).</summary>
        <Browsable(False)>
        Public Property ComboIndex As Integer
            Get
                If IsEditing AndAlso Editor Is ComboEditor Then Return ComboEditor.SelectedIndex
                Dim items = CurrentComboItems()
                Return Array.IndexOf(items, Text)
            End Get
            Set(value As Integer)
                If IsEditing AndAlso Editor Is ComboEditor Then
                    ComboEditor.SelectedIndex = value
                Else
                    Dim items = CurrentComboItems()
                    If value >= 0 AndAlso value < items.Length Then Text = items(value)
                End If
            End Set
        End Property

        ''' <summary>One item of the cursor cell's drop-down list.</summary>
        Public Function ComboItem(index As Integer) As String
            If IsEditing AndAlso Editor Is ComboEditor Then Return CStr(ComboEditor.Items(index))
            Return CurrentComboItems()(index)
        End Function

        Private Function CurrentComboItems() As String()
            Dim list = ComboListFor(CurRow, CurCol)
            Return list.Split("|"c).Where(Function(s) s <> "").Select(Function(s) s.TrimStart("#"c)).ToArray()
        End Function

        Public WriteOnly Property CellButtonPicture As Image
            Set(value As Image)
                ButtonImage = value
                Invalidate()
            End Set
        End Property

        Public Property TabBehavior As TabBehaviorSettings
            Get
                Return If(TabMovesCells, TabBehaviorSettings.flexTabCells, TabBehaviorSettings.flexTabControls)
            End Get
            Set(value As TabBehaviorSettings)
                TabMovesCells = value = TabBehaviorSettings.flexTabCells
            End Set
        End Property

        Public Property AllowUserResizing As AllowUserResizeSettings
            Get
                Return CType(If(UserResizeColumns, 1, 0) Or If(UserResizeRows, 2, 0), AllowUserResizeSettings)
            End Get
            Set(value As AllowUserResizeSettings)
                UserResizeColumns = (value And AllowUserResizeSettings.flexResizeColumns) <> 0
                UserResizeRows = (value And AllowUserResizeSettings.flexResizeRows) <> 0
            End Set
        End Property

        ''' <summary>Clicking a column header sorts by it when the sort flag is on.</summary>
        Public Property ExplorerBar As ExplorerBarSettings
            Get
                Return If(SortOnHeaderClick, ExplorerBarSettings.flexExSortShow, ExplorerBarSettings.flexExNone)
            End Get
            Set(value As ExplorerBarSettings)
                ' Only the flexExSort bit is kept, and the getter gives only flexExNone or
                ' flexExSortShow. Other explorer-bar settings are dropped, so they read back
                ' changed and their behaviour, such as moving columns, is lost. The library stores
                ' and honours the value as set.
                SortOnHeaderClick = (value And ExplorerBarSettings.flexExSort) <> 0
            End Set
        End Property

#End Region

#Region "Appearance"

        Public Property BackColorFixed As Color
            Get
                Return ColorFixed
            End Get
            Set(value As Color)
                ColorFixed = value
                Invalidate()
            End Set
        End Property

        Public Property BackColorSel As Color
            Get
                Return ColorSel
            End Get
            Set(value As Color)
                ColorSel = value
                Invalidate()
            End Set
        End Property

        Public Property ForeColorSel As Color
            Get
                Return ColorForeSel
            End Get
            Set(value As Color)
                ColorForeSel = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The colour of the area below and right of the cells.</summary>
        Public Property BackColorBkg As Color
            Get
                Return ColorBkg
            End Get
            Set(value As Color)
                ColorBkg = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The background of every other scrolling row.</summary>
        Public Property BackColorAlternate As Color
            Get
                Return ColorAlternate
            End Get
            Set(value As Color)
                ColorAlternate = value
                Invalidate()
            End Set
        End Property

        Public Property GridColorFixed As Color
            Get
                Return ColorGridFixed
            End Get
            Set(value As Color)
                ColorGridFixed = value
                Invalidate()
            End Set
        End Property

        Public Property SheetBorder As Color
            Get
                Return ColorSheetBorder
            End Get
            Set(value As Color)
                ColorSheetBorder = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only three styles survive a round trip here: none, flat and flat-horizontal. Inset,
        ''' raised and the other line styles are drawn and read back as flexGridFlat, while the
        ''' library draws and returns each style it is given.
        ''' </summary>
        Public Property GridLines As GridStyleSettings
            Get
                If NoGridLines Then Return GridStyleSettings.flexGridNone
                Return If(HorzLinesOnly, GridStyleSettings.flexGridFlatHorz, GridStyleSettings.flexGridFlat)
            End Get
            Set(value As GridStyleSettings)
                NoGridLines = value = GridStyleSettings.flexGridNone
                HorzLinesOnly = value = GridStyleSettings.flexGridFlatHorz
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Any style other than flexGridNone reads back as flexGridFlat in this stub, unlike the
        ''' library, which keeps and draws the given style for the fixed cells.
        ''' </summary>
        Public Property GridLinesFixed As GridStyleSettings
            Get
                Return If(NoFixedGridLines, GridStyleSettings.flexGridNone, GridStyleSettings.flexGridFlat)
            End Get
            Set(value As GridStyleSettings)
                NoFixedGridLines = value = GridStyleSettings.flexGridNone
                Invalidate()
            End Set
        End Property

        Public Property TextStyle As TextStyleSettings
            Get
                Return _textStyle
            End Get
            Set(value As TextStyleSettings)
                ' The value is only stored and the grid repainted. Nothing in this stub reads
                ' _textStyle, so raised or inset text is drawn flat, whereas the library draws
                ' text with the chosen 3D effect.
                _textStyle = value
                Invalidate()
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return WrapText
            End Get
            Set(value As Boolean)
                WrapText = value
                Invalidate()
            End Set
        End Property

        ''' <summary>flexRDNone stops painting until it is set back.</summary>
        <Browsable(False)>
        Public Property Redraw As RedrawSettings
            Get
                Return If(PaintSuspended, RedrawSettings.flexRDNone, RedrawSettings.flexRDDirect)
            End Get
            Set(value As RedrawSettings)
                ' Only flexRDNone is told apart. flexRDBuffered reads back as flexRDDirect, while
                ' the library keeps buffered drawing as its own setting.
                PaintSuspended = value = RedrawSettings.flexRDNone
            End Set
        End Property

#End Region

    End Class

End Namespace
