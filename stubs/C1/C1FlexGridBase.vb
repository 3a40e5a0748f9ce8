' Stand-in for ComponentOne's C1.Win.C1FlexGrid.C1FlexGridBase: the grid engine. It keeps rows,
' columns and cells, lays them out and scrolls them, draws them (or lets the owner draw them),
' selects and edits cells, and raises the grid events the program handles.

Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Class C1FlexGridBase
        Inherits Util.BaseControls.ScrollableControl
        Implements ISupportInitialize

        Friend ReadOnly RowList As New List(Of Row)
        Friend ReadOnly ColList As New List(Of Column)
        Private _fixedRows As Integer = 1
        Private _fixedCols As Integer = 1
        Private _frozenRows As Integer
        Friend CurRow As Integer = 1
        Friend CurCol As Integer = 1
        Friend SelRow As Integer = 1
        Friend SelCol As Integer = 1
        Private _styles As CellStyleCollection
        Private _tree As GridTree
        Private _layoutDirty As Boolean = True
        Private _rowPos As Integer() = {0}
        Private _colPos As Integer() = {0}
        Private _updateLevel As Integer
        Private _initializing As Boolean
        Private _mouseRow As Integer = -1
        Private _mouseCol As Integer = -1

        ' Editing state.
        Private ReadOnly _textEditor As New TextBox
        Private ReadOnly _comboEditor As New ComboBox
        Private _activeEditor As Control
        Private _editRow As Integer = -1
        Private _editCol As Integer = -1
        Private _finishing As Boolean
        Private ReadOnly _hookedEditors As New HashSet(Of Control)

        ' Mouse gestures.
        Private _resizeCol As Integer = -1
        Private _resizeRow As Integer = -1
        Private _resizeStart As Integer
        Private _resizeOrig As Integer
        Private _dragCol As Integer = -1
        Private _dragRow As Integer = -1
        Private _dragStart As Point
        Private _dragging As Boolean
        Private _selecting As Boolean

        Public Sub New()
            _styles = New CellStyleCollection(Me)
            _tree = New GridTree(Me)
            MyBase.BackColor = SystemColors.Window
            _textEditor.BorderStyle = System.Windows.Forms.BorderStyle.None
            _textEditor.Visible = False
            _comboEditor.Visible = False
            _comboEditor.DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler _textEditor.KeyDown, AddressOf Editor_KeyDown
            AddHandler _comboEditor.KeyDown, AddressOf Editor_KeyDown
            AddHandler _textEditor.TextChanged, AddressOf Editor_TextChanged
            AddHandler _comboEditor.TextChanged, AddressOf Editor_TextChanged
            AddHandler _textEditor.Leave, AddressOf Editor_Leave
            AddHandler _comboEditor.Leave, AddressOf Editor_Leave
            AddHandler _comboEditor.DropDownClosed, AddressOf Combo_DropDownClosed
            SetRowCount(50)
            SetColCount(10)
        End Sub

#Region "Events"

        Public Event BeforeEdit As RowColEventHandler
        Public Event StartEdit As RowColEventHandler
        Public Event SetupEditor As RowColEventHandler
        Public Event ValidateEdit As ValidateEditEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event ChangeEdit As EventHandler
        Public Event KeyDownEdit As KeyEditEventHandler
        Public Event ComboCloseUp As RowColEventHandler
        Public Event CellButtonClick As RowColEventHandler
        Public Event BeforeMouseDown As BeforeMouseDownEventHandler
        Public Event MouseEnterCell As RowColEventHandler
        Public Event MouseLeaveCell As RowColEventHandler
        Public Event OwnerDrawCell As OwnerDrawCellEventHandler
        Public Event RowColChange As EventHandler
        Public Event SelChange As EventHandler
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event AfterRowColChange As RangeEventHandler
        Public Event AfterScroll As RangeEventHandler
        Public Event BeforeCollapse As RowColEventHandler
        Public Event AfterCollapse As RowColEventHandler
        Public Event BeforeDragColumn As DragRowColEventHandler
        Public Event AfterDragColumn As DragRowColEventHandler
        Public Event BeforeDragRow As DragRowColEventHandler
        Public Event AfterDragRow As DragRowColEventHandler
        Public Event AfterResizeColumn As RowColEventHandler
        Public Event GetCellErrorInfo As GetErrorInfoEventHandler
        Public Event DataBindingComplete As EventHandler
        Public Event PrintPage As Printing.PrintPageEventHandler

        Protected Overridable Sub OnBeforeEdit(e As RowColEventArgs)
            RaiseEvent BeforeEdit(Me, e)
        End Sub

        Protected Overridable Sub OnStartEdit(e As RowColEventArgs)
            RaiseEvent StartEdit(Me, e)
        End Sub

        Protected Overridable Sub OnSetupEditor(e As RowColEventArgs)
            RaiseEvent SetupEditor(Me, e)
        End Sub

        Protected Overridable Sub OnValidateEdit(e As ValidateEditEventArgs)
            RaiseEvent ValidateEdit(Me, e)
        End Sub

        Protected Overridable Sub OnAfterEdit(e As RowColEventArgs)
            RaiseEvent AfterEdit(Me, e)
        End Sub

        Protected Overridable Sub OnMouseEnterCell(e As RowColEventArgs)
            RaiseEvent MouseEnterCell(Me, e)
        End Sub

        Protected Overridable Sub OnMouseLeaveCell(e As RowColEventArgs)
            RaiseEvent MouseLeaveCell(Me, e)
        End Sub

        Protected Overridable Sub OnOwnerDrawCell(e As OwnerDrawCellEventArgs)
            RaiseEvent OwnerDrawCell(Me, e)
        End Sub

        Protected Overridable Sub OnDataBindingComplete(e As EventArgs)
            RaiseEvent DataBindingComplete(Me, e)
        End Sub

        ''' <summary>Called when the grid has scrolled; sb tells which direction moved.</summary>
        Protected Overridable Overloads Sub OnScroll(sb As ScrollBars)
        End Sub

        Protected Overridable Sub OnBeforeCollapse(e As RowColEventArgs)
            RaiseEvent BeforeCollapse(Me, e)
        End Sub

        Protected Overridable Sub OnAfterCollapse(e As RowColEventArgs)
            RaiseEvent AfterCollapse(Me, e)
        End Sub

        Friend Overrides Sub OnScrollChanged(changed As ScrollBars)
            PositionEditor()
            OnScroll(changed)
            Dim r As New CellRange(Me, TopRowIndex, LeftColIndex, BottomRowIndex, RightColIndex)
            RaiseEvent AfterScroll(Me, New RangeEventArgs(r, r))
        End Sub

#End Region

#Region "ISupportInitialize"

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            LayoutChanged()
        End Sub

#End Region

#Region "Settings"

        Public Property AllowEditing As Boolean = True
        ''' <summary>
        ''' Stored but never read, so the Delete key never removes rows. C1FlexGrid deletes the
        ''' selected rows of a grid bound to a data source when this is set.
        ''' </summary>
        Public Property AllowDelete As Boolean
        ''' <summary>
        ''' Stored but never read. A header click sorts only when the SortOnHeaderClick field is
        ''' set. In C1FlexGrid this property decides whether clicking a column header sorts.
        ''' </summary>
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.Free
        Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        ''' <summary>
        ''' Stored but never read. MergedRange follows the MergeMode field and the Merge flags of
        ''' rows and columns instead. C1FlexGrid merges cells according to this property.
        ''' </summary>
        Public Property AllowMerging As AllowMergingEnum = AllowMergingEnum.None
        Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns
        Public Property DragMode As DragModeEnum = DragModeEnum.Manual
        Public Property AutoGenerateColumns As Boolean = True
        ''' <summary>
        ''' Only makes SetCellValue re-lay out the whole grid instead of repainting one cell. It
        ''' never sizes a column. When it is set, C1FlexGrid sizes columns to their contents as
        ''' bound data is loaded.
        ''' </summary>
        Public Property AutoResize As Boolean
        Public Property EditOptions As EditFlags = EditFlags.AutoSearch Or EditFlags.CycleOnDoubleClick Or EditFlags.MultiCheck
        ''' <summary>
        ''' ShowSortPosition, ShowThemedHeaders, ShowCellLabels, IgnoreDiacritics and VisualStyle
        ''' are kept but never read, so none of them changes drawing or behaviour. In C1FlexGrid
        ''' they control the sort glyph in the header, themed header drawing, the label over clipped
        ''' cell text, diacritic-insensitive searching and the colour scheme.
        ''' </summary>
        Public Property ShowSortPosition As ShowSortPositionEnum = ShowSortPositionEnum.None
        Public Property ShowThemedHeaders As ShowThemedHeadersEnum = ShowThemedHeadersEnum.Both
        Public Property ShowCellLabels As Boolean
        Public Property IgnoreDiacritics As Boolean
        Public Property VisualStyle As VisualStyle = VisualStyle.Custom

        Private _drawMode As DrawModeEnum = DrawModeEnum.Normal
        Public Property DrawMode As DrawModeEnum
            Get
                Return _drawMode
            End Get
            Set(value As DrawModeEnum)
                _drawMode = value
                Invalidate()
            End Set
        End Property

        Private _highLight As HighLightEnum = HighLightEnum.Always
        Public Property HighLight As HighLightEnum
            Get
                Return _highLight
            End Get
            Set(value As HighLightEnum)
                _highLight = value
                Invalidate()
            End Set
        End Property

        Private _focusRect As FocusRectEnum = FocusRectEnum.Light
        Public Property FocusRect As FocusRectEnum
            Get
                Return _focusRect
            End Get
            Set(value As FocusRectEnum)
                _focusRect = value
                Invalidate()
            End Set
        End Property

        Private _showButtons As ShowButtonsEnum = ShowButtonsEnum.WhenEditing
        Public Property ShowButtons As ShowButtonsEnum
            Get
                Return _showButtons
            End Get
            Set(value As ShowButtonsEnum)
                _showButtons = value
                Invalidate()
            End Set
        End Property

        Private _showErrors As Boolean
        Public Property ShowErrors As Boolean
            Get
                Return _showErrors
            End Get
            Set(value As Boolean)
                _showErrors = value
                Invalidate()
            End Set
        End Property

        Private _scrollOptions As ScrollFlags = ScrollFlags.None
        Public Property ScrollOptions As ScrollFlags
            Get
                Return _scrollOptions
            End Get
            Set(value As ScrollFlags)
                _scrollOptions = value
                AlwaysShowBars = (value And ScrollFlags.AlwaysVisible) <> 0
                UpdateScrollBars()
            End Set
        End Property

        Private _borderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
            Get
                Return _borderStyle
            End Get
            Set(value As Util.BaseControls.BorderStyleEnum)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Private _extendLastCol As Boolean
        Public Property ExtendLastCol As Boolean
            Get
                Return _extendLastCol
            End Get
            Set(value As Boolean)
                _extendLastCol = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The choices shown by the editor of the next edit, separated by "|" ("..." shows a button).</summary>
        Public Property ComboList As String = ""

        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property

        Public ReadOnly Property Tree As GridTree
            Get
                Return _tree
            End Get
        End Property

        ' Colours, kept here so that the Classic grid's colour properties share them.
        Friend ColorFixed As Color = SystemColors.Control
        Friend ColorSel As Color = SystemColors.Highlight
        Friend ColorForeSel As Color = SystemColors.HighlightText
        Friend ColorBkg As Color = SystemColors.AppWorkspace
        Friend ColorAlternate As Color = Color.Empty
        Friend ColorGrid As Color = SystemColors.ControlDark
        Friend ColorGridFixed As Color = SystemColors.ControlDark
        Friend ColorSheetBorder As Color = Color.Empty
        Friend ColorTree As Color = Color.DarkGray
        Friend HorzLinesOnly As Boolean
        Friend NoGridLines As Boolean
        Friend NoFixedGridLines As Boolean
        Friend WrapText As Boolean
        Friend MergeMode As Integer
        Friend OutlineColumn As Integer = -1
        Friend OutlineBarMode As Integer
        Friend RowSelection As Boolean
        Friend ListBoxSelection As Boolean
        Friend TabMovesCells As Boolean
        Friend SortOnHeaderClick As Boolean
        Friend ButtonImage As Image
        Friend NodeImageOpen As Image
        Friend NodeImageClosed As Image
        Friend RowHeightMinValue As Integer
        Friend RowHeightMaxValue As Integer
        Friend UserResizeColumns As Boolean = True
        Friend UserResizeRows As Boolean
        Friend Editing As Boolean = True
        Friend BigSelection As Boolean = True
        Friend RangeSelection As Boolean = True

#End Region

#Region "Rows, columns and cells"

        Friend Property FixedRowCount As Integer
            Get
                Return _fixedRows
            End Get
            Set(value As Integer)
                _fixedRows = Math.Max(0, value)
                If RowList.Count < _fixedRows Then SetRowCount(_fixedRows)
                ClampCursor()
                LayoutChanged()
            End Set
        End Property

        Friend Property FixedColCount As Integer
            Get
                Return _fixedCols
            End Get
            Set(value As Integer)
                _fixedCols = Math.Max(0, value)
                If ColList.Count < _fixedCols Then SetColCount(_fixedCols)
                ClampCursor()
                LayoutChanged()
            End Set
        End Property

        Friend Property FrozenRowCount As Integer
            Get
                Return _frozenRows
            End Get
            Set(value As Integer)
                _frozenRows = Math.Max(0, value)
                LayoutChanged()
            End Set
        End Property

        Friend Sub SetRowCount(n As Integer)
            n = Math.Max(0, n)
            If n <> RowList.Count AndAlso _editRow >= n Then FinishEditing(True)
            While RowList.Count < n
                RowList.Add(New Row(Me))
            End While
            If RowList.Count > n Then
                For i = n To RowList.Count - 1
                    RowList(i).Grid = Nothing
                Next
                RowList.RemoveRange(n, RowList.Count - n)
            End If
            ClampCursor()
            LayoutChanged()
        End Sub

        Friend Sub SetColCount(n As Integer)
            n = Math.Max(0, n)
            If n <> ColList.Count AndAlso _editCol >= n Then FinishEditing(True)
            While ColList.Count < n
                ColList.Add(New Column(Me))
            End While
            If ColList.Count > n Then RemoveColumns(n, ColList.Count - n)
            ClampCursor()
            LayoutChanged()
        End Sub

        Friend Sub InsertRow(index As Integer)
            If _editRow >= 0 Then FinishEditing(True)
            RowList.Insert(Math.Max(0, Math.Min(index, RowList.Count)), New Row(Me))
            LayoutChanged()
        End Sub

        Friend Sub RemoveRowAt(index As Integer)
            If index < 0 OrElse index >= RowList.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            If _editRow >= 0 Then FinishEditing(True)
            RowList(index).Grid = Nothing
            RowList.RemoveAt(index)
            ClampCursor()
            LayoutChanged()
        End Sub

        Friend Sub RemoveColumns(index As Integer, count As Integer)
            If _editCol >= 0 Then FinishEditing(True)
            For i = index To index + count - 1
                Dim c = ColList(i)
                For Each r In RowList
                    r.Cells.Remove(c)
                Next
                c.Grid = Nothing
            Next
            ColList.RemoveRange(index, count)
            ClampCursor()
            LayoutChanged()
        End Sub

        Friend Sub MoveRow(fromIndex As Integer, toIndex As Integer)
            Dim r = RowList(fromIndex)
            RowList.RemoveAt(fromIndex)
            RowList.Insert(Math.Max(0, Math.Min(toIndex, RowList.Count)), r)
            LayoutChanged()
        End Sub

        Friend Sub MoveColumn(fromIndex As Integer, toIndex As Integer)
            Dim c = ColList(fromIndex)
            ColList.RemoveAt(fromIndex)
            ColList.Insert(Math.Max(0, Math.Min(toIndex, ColList.Count)), c)
            LayoutChanged()
        End Sub

        Private Sub ClampCursor()
            Dim maxR = RowList.Count - 1
            Dim maxC = ColList.Count - 1
            CurRow = Math.Min(CurRow, maxR)
            CurCol = Math.Min(CurCol, maxC)
            SelRow = Math.Min(SelRow, maxR)
            SelCol = Math.Min(SelCol, maxC)
        End Sub

        Friend Function CellAt(row As Integer, col As Integer, create As Boolean) As CellData
            If row < 0 OrElse row >= RowList.Count OrElse col < 0 OrElse col >= ColList.Count Then
                If create Then Throw New ArgumentOutOfRangeException("row/col", "Cell (" & row & ", " & col & ") is outside the grid.")
                Return Nothing
            End If
            Return RowList(row).GetCell(ColList(col), create)
        End Function

        Friend Function GetCellValue(row As Integer, col As Integer) As Object
            If row < 0 OrElse row >= RowList.Count OrElse col < 0 OrElse col >= ColList.Count Then
                Throw New ArgumentOutOfRangeException("row/col", "Cell (" & row & ", " & col & ") is outside the grid.")
            End If
            Dim cd = CellAt(row, col, False)
            Return If(cd Is Nothing, Nothing, cd.Value)
        End Function

        ''' <summary>Stores a value, converted to the column's data type when one is set.</summary>
        Friend Sub SetCellValue(row As Integer, col As Integer, value As Object)
            Dim cd = CellAt(row, col, True)
            Dim t = ColList(col).DataTypeValue
            If t IsNot Nothing AndAlso value IsNot Nothing AndAlso row >= _fixedRows AndAlso Not t.IsInstanceOfType(value) Then
                Try
                    If TypeOf value Is String AndAlso CStr(value) = "" Then
                        value = Nothing
                    Else
                        value = Convert.ChangeType(value, t, Globalization.CultureInfo.CurrentCulture)
                    End If
                Catch ex As Exception
                End Try
            End If
            cd.Value = value
            If AutoResize AndAlso Not _initializing Then LayoutChanged() Else InvalidateCell(row, col)
        End Sub

        ''' <summary>The value as text, the way the cell shows it.</summary>
        Friend Function GetDataText(row As Integer, col As Integer) As String
            Dim v = GetCellValue(row, col)
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Return Convert.ToString(v, Globalization.CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Gets the value stored in a cell.</summary>
        Public Function GetData(row As Integer, col As Integer) As Object
            Return GetCellValue(row, col)
        End Function

        ''' <summary>Stores a value in a cell.</summary>
        Public Function SetData(row As Integer, col As Integer, data As Object) As Boolean
            SetCellValue(row, col, data)
            ' Always returns True, even when the conversion in SetCellValue failed and the
            ' unconverted value was stored. C1FlexGrid's SetData returns False when the value
            ' could not be assigned.
            Return True
        End Function

        ''' <summary>Gets the cell's value as the text that is shown.</summary>
        Public Function GetDataDisplay(row As Integer, col As Integer) As String
            ' No format string or data map is applied. The text is the raw value converted with
            ' the current culture, whereas C1FlexGrid formats it with the cell style's Format.
            Return GetDataText(row, col)
        End Function

        Public Function GetCellRange(row As Integer, col As Integer) As CellRange
            Return New CellRange(Me, row, col, row, col)
        End Function

        Public Function GetCellRange(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer) As CellRange
            Return New CellRange(Me, row1, col1, row2, col2)
        End Function

        Public Function GetCellCheck(row As Integer, col As Integer) As CheckEnum
            Dim cd = CellAt(row, col, False)
            Return If(cd Is Nothing, CheckEnum.None, cd.Checked)
        End Function

        Public Sub SetCellCheck(row As Integer, col As Integer, check As CheckEnum)
            CellAt(row, col, True).Checked = check
            InvalidateCell(row, col)
        End Sub

        Public Function GetCellImage(row As Integer, col As Integer) As Image
            Dim cd = CellAt(row, col, False)
            Return If(cd Is Nothing, Nothing, cd.Image)
        End Function

        Public Sub SetCellImage(row As Integer, col As Integer, newImage As Image)
            CellAt(row, col, True).Image = newImage
            InvalidateCell(row, col)
        End Sub

        Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
            Dim cd = CellAt(row, col, False)
            Return If(cd Is Nothing, Nothing, cd.Style)
        End Function

        Public Sub SetCellStyle(row As Integer, col As Integer, newStyle As CellStyle)
            CellAt(row, col, True).Style = newStyle
            InvalidateCell(row, col)
        End Sub

        Public Sub SetCellStyle(row As Integer, col As Integer, styleName As String)
            SetCellStyle(row, col, _styles(styleName))
        End Sub

        Public Sub Clear()
            Clear(ClearFlags.All)
        End Sub

        ''' <summary>Empties every cell of what the flags name; rows and columns stay.</summary>
        Public Sub Clear(flags As ClearFlags)
            ClearRange(flags, 0, 0, RowList.Count - 1, ColList.Count - 1)
        End Sub

        Friend Sub ClearRange(flags As ClearFlags, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            If _editRow >= 0 Then FinishEditing(True)
            For r = Math.Max(0, r1) To Math.Min(r2, RowList.Count - 1)
                For c = Math.Max(0, c1) To Math.Min(c2, ColList.Count - 1)
                    Dim cd = CellAt(r, c, False)
                    If cd Is Nothing Then Continue For
                    If (flags And ClearFlags.Content) <> 0 Then cd.Value = Nothing
                    If (flags And ClearFlags.UserData) <> 0 Then cd.UserData = Nothing
                    If (flags And ClearFlags.Style) <> 0 Then
                        cd.Style = Nothing
                        cd.BackColor = Color.Empty
                        cd.ForeColor = Color.Empty
                        cd.Font = Nothing
                        cd.Align = -1
                        cd.Image = Nothing
                        cd.ImageAlign = -1
                        cd.Checked = CheckEnum.None
                    End If
                Next
            Next
            LayoutChanged()
        End Sub

#End Region

#Region "Outline"

        ''' <summary>True when the row is neither hidden nor inside a collapsed node.</summary>
        Friend Function IsRowShown(index As Integer) As Boolean
            EnsureLayout()
            Return _rowShown(index)
        End Function

        Friend Function NodeHasChildren(index As Integer) As Boolean
            If index + 1 >= RowList.Count Then Return False
            Dim n = RowList(index + 1)
            Return Not n.IsNode OrElse n.Level > RowList(index).Level
        End Function

        Friend Sub SetCollapsed(index As Integer, collapsed As Boolean)
            Dim r = RowList(index)
            If r.Collapsed = collapsed Then Return
            r.Collapsed = collapsed
            LayoutChanged()
        End Sub

        ''' <summary>Collapses or expands a node row as the user does, with the collapse events.</summary>
        Friend Sub ToggleNode(index As Integer)
            Dim e As New RowColEventArgs(index, -1)
            OnBeforeCollapse(e)
            If e.Cancel Then Return
            SetCollapsed(index, Not RowList(index).Collapsed)
            OnAfterCollapse(New RowColEventArgs(index, -1))
        End Sub

        ''' <summary>Shows nodes up to the given level and collapses those at that level.</summary>
        Friend Sub OutlineTo(level As Integer)
            For Each r In RowList
                If r.IsNode Then r.Collapsed = level >= 0 AndAlso r.Level >= level
            Next
            LayoutChanged()
        End Sub

#End Region

#Region "Layout"

        ''' <summary>Marks the layout as changed; scroll bars follow at the next paint or scroll.</summary>
        Friend Sub LayoutChanged()
            _layoutDirty = True
            If _initializing OrElse RowList Is Nothing Then Return
            _scrollPending = True
            If _activeEditor IsNot Nothing Then PositionEditor()
            Invalidate()
        End Sub

        Friend ReadOnly Property DefaultRowHeight As Integer
            Get
                Dim h = Font.Height + 4
                If RowHeightMinValue > 0 Then h = Math.Max(h, RowHeightMinValue)
                If RowHeightMaxValue > 0 Then h = Math.Min(h, RowHeightMaxValue)
                Return h
            End Get
        End Property

        Friend ReadOnly Property DefaultColWidth As Integer
            Get
                Return 75
            End Get
        End Property

        Friend Function RowHeightOf(r As Row) As Integer
            If r.Size >= 0 Then Return r.Size
            Return DefaultRowHeight
        End Function

        Friend Function ColumnWidthOf(c As Column) As Integer
            If c.Size >= 0 Then Return c.Size
            Return DefaultColWidth
        End Function

        Private _rowShown As Boolean() = {}
        Private _scrollPending As Boolean

        ''' <summary>
        ''' Works out which rows show and where rows and columns start. A row is inside a collapsed
        ''' node when a node above it that contains it (a node of lower level, or any node for a
        ''' data row) is collapsed; the open nodes above are kept on a stack in one pass.
        ''' </summary>
        Private Sub EnsureLayout()
            If Not _layoutDirty AndAlso _rowPos.Length = RowList.Count + 1 AndAlso _colPos.Length = ColList.Count + 1 Then Return
            ReDim _rowPos(RowList.Count)
            ReDim _rowShown(Math.Max(0, RowList.Count - 1))
            Dim levels As New List(Of Integer)
            Dim collapsedFlags As New List(Of Boolean)
            Dim collapsedCount = 0
            Dim y = 0
            For i = 0 To RowList.Count - 1
                _rowPos(i) = y
                Dim r = RowList(i)
                Dim inside = False
                If i >= _fixedRows Then
                    If r.IsNode Then
                        While levels.Count > 0 AndAlso levels(levels.Count - 1) >= r.Level
                            If collapsedFlags(collapsedFlags.Count - 1) Then collapsedCount -= 1
                            levels.RemoveAt(levels.Count - 1)
                            collapsedFlags.RemoveAt(collapsedFlags.Count - 1)
                        End While
                        inside = collapsedCount > 0
                        levels.Add(r.Level)
                        collapsedFlags.Add(r.Collapsed)
                        If r.Collapsed Then collapsedCount += 1
                    Else
                        inside = collapsedCount > 0
                    End If
                End If
                _rowShown(i) = Not r.Hidden AndAlso Not inside
                If _rowShown(i) Then y += RowHeightOf(r)
            Next
            _rowPos(RowList.Count) = y
            ReDim _colPos(ColList.Count)
            Dim x = 0
            For i = 0 To ColList.Count - 1
                _colPos(i) = x
                If Not ColList(i).Hidden Then x += ColumnWidthOf(ColList(i))
            Next
            _colPos(ColList.Count) = x
            _layoutDirty = False
        End Sub

        ''' <summary>Brings the scroll bars up to date now if a layout change is waiting for them.</summary>
        Friend Sub FlushScrollBars()
            If Not _scrollPending Then Return
            _scrollPending = False
            UpdateScrollBars()
        End Sub

        Friend Function RowTopOf(index As Integer) As Integer
            EnsureLayout()
            Return _rowPos(Math.Max(0, Math.Min(index, RowList.Count)))
        End Function

        Friend Function ColumnLeftOf(index As Integer) As Integer
            EnsureLayout()
            Return _colPos(Math.Max(0, Math.Min(index, ColList.Count)))
        End Function

        Friend Function ShownRowHeight(index As Integer) As Integer
            Return RowTopOf(index + 1) - RowTopOf(index)
        End Function

        Friend Function ShownColWidth(index As Integer) As Integer
            Return ColumnLeftOf(index + 1) - ColumnLeftOf(index)
        End Function

        Private ReadOnly Property ScrollRowStart As Integer
            Get
                Return Math.Min(RowList.Count, _fixedRows + _frozenRows)
            End Get
        End Property

        Protected Overrides Function GetContentSize() As Size
            Return New Size(ColumnLeftOf(ColList.Count), RowTopOf(RowList.Count))
        End Function

        Protected Overrides Function GetFixedSize() As Size
            Return New Size(ColumnLeftOf(_fixedCols), RowTopOf(ScrollRowStart))
        End Function

        ''' <summary>The cell's rectangle in client coordinates, scrolling taken into account.</summary>
        Friend Function CellBounds(row As Integer, col As Integer) As Rectangle
            Dim x = ColumnLeftOf(col)
            Dim y = RowTopOf(row)
            If col >= _fixedCols Then x -= Offset.X
            If row >= ScrollRowStart Then y -= Offset.Y
            Dim w = ShownColWidth(col)
            If _extendLastCol AndAlso col = LastShownCol() Then w = Math.Max(w, ViewSize.Width - x)
            Return New Rectangle(x, y, w, ShownRowHeight(row))
        End Function

        Private Function LastShownCol() As Integer
            For c = ColList.Count - 1 To 0 Step -1
                If Not ColList(c).Hidden Then Return c
            Next
            Return -1
        End Function

        Friend ReadOnly Property TopRowIndex As Integer
            Get
                Dim y = RowTopOf(ScrollRowStart) + Offset.Y
                For r = ScrollRowStart To RowList.Count - 1
                    If RowTopOf(r + 1) > y AndAlso ShownRowHeight(r) > 0 Then Return r
                Next
                Return Math.Min(ScrollRowStart, RowList.Count - 1)
            End Get
        End Property

        Friend ReadOnly Property BottomRowIndex As Integer
            Get
                Dim bottom = ViewSize.Height + Offset.Y
                Dim last = TopRowIndex
                For r = TopRowIndex To RowList.Count - 1
                    If RowTopOf(r) >= bottom Then Exit For
                    If ShownRowHeight(r) > 0 Then last = r
                Next
                Return last
            End Get
        End Property

        Friend ReadOnly Property LeftColIndex As Integer
            Get
                Dim x = ColumnLeftOf(_fixedCols) + Offset.X
                For c = _fixedCols To ColList.Count - 1
                    If ColumnLeftOf(c + 1) > x AndAlso ShownColWidth(c) > 0 Then Return c
                Next
                Return Math.Min(_fixedCols, ColList.Count - 1)
            End Get
        End Property

        Friend ReadOnly Property RightColIndex As Integer
            Get
                Dim right = ViewSize.Width + Offset.X
                Dim last = LeftColIndex
                For c = LeftColIndex To ColList.Count - 1
                    If ColumnLeftOf(c) >= right Then Exit For
                    If ShownColWidth(c) > 0 Then last = c
                Next
                Return last
            End Get
        End Property

        Public Overrides Property ScrollPosition As Point
            Get
                Return MyBase.ScrollPosition
            End Get
            Set(value As Point)
                FlushScrollBars()
                MyBase.ScrollPosition = value
            End Set
        End Property

        Friend Sub ScrollRowToTop(row As Integer)
            FlushScrollBars()
            row = Math.Max(ScrollRowStart, Math.Min(row, RowList.Count - 1))
            SetOffset(New Point(Offset.X, RowTopOf(row) - RowTopOf(ScrollRowStart)))
        End Sub

        Friend Sub ScrollColToLeft(col As Integer)
            FlushScrollBars()
            col = Math.Max(_fixedCols, Math.Min(col, ColList.Count - 1))
            SetOffset(New Point(ColumnLeftOf(col) - ColumnLeftOf(_fixedCols), Offset.Y))
        End Sub

        ''' <summary>Scrolls so that the cell is in view.</summary>
        Public Sub ShowCell(row As Integer, col As Integer)
            If row < 0 OrElse row >= RowList.Count Then Return
            FlushScrollBars()
            Dim p = Offset
            Dim view = ViewSize
            If row >= ScrollRowStart Then
                Dim fixedH = RowTopOf(ScrollRowStart)
                Dim top = RowTopOf(row) - fixedH
                Dim bottom = RowTopOf(row + 1) - fixedH
                Dim avail = view.Height - fixedH
                If top < p.Y Then
                    p.Y = top
                ElseIf bottom > p.Y + avail Then
                    p.Y = Math.Min(top, bottom - avail)
                End If
            End If
            If col >= _fixedCols AndAlso col < ColList.Count Then
                Dim fixedW = ColumnLeftOf(_fixedCols)
                Dim left = ColumnLeftOf(col) - fixedW
                Dim right = ColumnLeftOf(col + 1) - fixedW
                Dim avail = view.Width - fixedW
                If left < p.X Then
                    p.X = left
                ElseIf right > p.X + avail Then
                    p.X = Math.Min(left, right - avail)
                End If
            End If
            SetOffset(p)
        End Sub

        Public Function GetCellRect(row As Integer, col As Integer) As Rectangle
            Return GetCellRect(row, col, False)
        End Function

        ''' <summary>The cell's rectangle in client coordinates; show scrolls it into view first.</summary>
        Public Function GetCellRect(row As Integer, col As Integer, show As Boolean) As Rectangle
            If show Then ShowCell(row, col)
            Return CellBounds(row, col)
        End Function

        Public Function HitTest(pt As Point) As HitTestInfo
            Return HitTest(pt.X, pt.Y)
        End Function

        Public Function HitTest(x As Integer, y As Integer) As HitTestInfo
            Dim row = RowAtY(y)
            Dim col = ColAtX(x)
            Dim type As HitTestTypeEnum = HitTestTypeEnum.None
            If row >= 0 AndAlso col >= 0 Then
                If row < _fixedRows AndAlso col < _fixedCols Then
                    type = HitTestTypeEnum.TopLeftCell
                ElseIf row < _fixedRows Then
                    type = HitTestTypeEnum.ColumnHeader
                ElseIf col < _fixedCols Then
                    type = HitTestTypeEnum.RowHeader
                Else
                    type = HitTestTypeEnum.Cell
                End If
            Else
                row = -1
                col = -1
            End If
            Return New HitTestInfo(row, col, type)
        End Function

        Friend Function RowAtY(y As Integer) As Integer
            Dim view = ViewSize
            If y < 0 OrElse y >= view.Height Then Return -1
            Dim fixedH = RowTopOf(ScrollRowStart)
            Dim vy = If(y < fixedH, y, y + Offset.Y)
            Dim first = If(y < fixedH, 0, ScrollRowStart)
            Dim last = If(y < fixedH, ScrollRowStart - 1, RowList.Count - 1)
            For r = first To last
                If ShownRowHeight(r) > 0 AndAlso vy >= RowTopOf(r) AndAlso vy < RowTopOf(r + 1) Then Return r
            Next
            Return -1
        End Function

        Friend Function ColAtX(x As Integer) As Integer
            Dim view = ViewSize
            If x < 0 OrElse x >= view.Width Then Return -1
            Dim fixedW = ColumnLeftOf(_fixedCols)
            For c = 0 To ColList.Count - 1
                Dim b = CellBounds(0, c)
                If c >= _fixedCols AndAlso b.Right <= fixedW Then Continue For
                If b.Width > 0 AndAlso x >= b.Left AndAlso x < b.Right Then Return c
            Next
            Return -1
        End Function

        Public Sub BeginUpdate()
            _updateLevel += 1
        End Sub

        Public Sub EndUpdate()
            _updateLevel = Math.Max(0, _updateLevel - 1)
            If _updateLevel = 0 Then LayoutChanged()
        End Sub

        Friend Property PaintSuspended As Boolean
            Get
                Return _updateLevel > 0
            End Get
            Set(value As Boolean)
                _updateLevel = If(value, 1, 0)
                If Not value Then LayoutChanged()
            End Set
        End Property

        Friend Sub InvalidateCell(row As Integer, col As Integer)
            If _layoutDirty Then
                Invalidate()
            Else
                Invalidate(CellBounds(row, col))
            End If
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            If _textEditor Is Nothing Then Return
            _textEditor.Font = Font
            _comboEditor.Font = Font
            LayoutChanged()
        End Sub

        ''' <summary>Measures the widest text in each column of the range and sets the width.</summary>
        Public Sub AutoSizeCols()
            AutoSizeCols(0, 0, RowList.Count - 1, ColList.Count - 1, 0, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeCols(extraSpace As Integer)
            AutoSizeCols(0, 0, RowList.Count - 1, ColList.Count - 1, extraSpace, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeCols(col1 As Integer, col2 As Integer)
            AutoSizeCols(0, col1, RowList.Count - 1, col2, 0, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeCols(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, extraSpace As Integer)
            AutoSizeCols(row1, col1, row2, col2, extraSpace, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeCols(col1 As Integer, col2 As Integer, extraSpace As Integer)
            AutoSizeCols(0, col1, RowList.Count - 1, col2, extraSpace, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeCols(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, extraSpace As Integer, flags As AutoSizeFlags)
            Using g = CreateGraphics()
                For c = Math.Max(0, col1) To Math.Min(col2, ColList.Count - 1)
                    Dim w = 0
                    For r = Math.Max(0, row1) To Math.Min(row2, RowList.Count - 1)
                        If (flags And AutoSizeFlags.IgnoreHidden) <> 0 AndAlso Not IsRowShown(r) Then Continue For
                        w = Math.Max(w, MeasureCell(g, r, c).Width)
                    Next
                    ColList(c).Size = w + extraSpace
                Next
            End Using
            LayoutChanged()
        End Sub

        Public Sub AutoSizeRows()
            AutoSizeRows(0, 0, RowList.Count - 1, ColList.Count - 1, 0, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeRows(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, extraSpace As Integer)
            AutoSizeRows(row1, col1, row2, col2, extraSpace, AutoSizeFlags.None)
        End Sub

        Public Sub AutoSizeRows(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, extraSpace As Integer, flags As AutoSizeFlags)
            Using g = CreateGraphics()
                For r = Math.Max(0, row1) To Math.Min(row2, RowList.Count - 1)
                    Dim h = 0
                    For c = Math.Max(0, col1) To Math.Min(col2, ColList.Count - 1)
                        h = Math.Max(h, MeasureCell(g, r, c, ColumnWidthOf(ColList(c))).Height)
                    Next
                    RowList(r).Size = Math.Max(h, Font.Height) + extraSpace
                Next
            End Using
            LayoutChanged()
        End Sub

        ''' <summary>The size a cell's content needs: text (wrapped to maxWidth when given), image, check box and indent.</summary>
        Friend Function MeasureCell(g As Graphics, row As Integer, col As Integer, Optional maxWidth As Integer = 0) As Size
            Dim st = EffectiveStyle(row, col)
            Dim text = GetDataText(row, col)
            Dim sz As Size
            If maxWidth > 0 AndAlso (WrapText OrElse text.Contains(vbLf) OrElse text.Contains(vbCr)) Then
                sz = TextRenderer.MeasureText(g, text, st.Font, New Size(maxWidth - 4, Integer.MaxValue), TextFormatFlags.WordBreak)
            Else
                sz = TextRenderer.MeasureText(g, text, st.Font)
            End If
            Dim w = sz.Width + 4
            Dim cd = CellAt(row, col, False)
            If cd IsNot Nothing Then
                If cd.Image IsNot Nothing Then w += cd.Image.Width + 2
                If cd.Checked <> CheckEnum.None Then w += 16
            End If
            If col = _tree.Column AndAlso row >= _fixedRows Then w += TreeIndent(row)
            Return New Size(w, sz.Height + 4)
        End Function

#End Region

#Region "Selection and cursor"

        Friend Function SelectionRange() As CellRange
            Return New CellRange(Me, CurRow, CurCol, SelRow, SelCol)
        End Function

        Public ReadOnly Property Selection As CellRange
            Get
                Dim r = SelectionRange()
                If RowSelection Then
                    r.c1 = _fixedCols
                    r.c2 = ColList.Count - 1
                End If
                Return r
            End Get
        End Property

        ''' <summary>Moves the cursor to (row, col) and extends the selection to (rowSel, colSel), raising the change events.</summary>
        Friend Sub SetCursor(row As Integer, col As Integer, rowSel As Integer, colSel As Integer, show As Boolean)
            row = Math.Min(row, RowList.Count - 1)
            col = Math.Min(col, ColList.Count - 1)
            rowSel = Math.Min(rowSel, RowList.Count - 1)
            colSel = Math.Min(colSel, ColList.Count - 1)
            Dim cellChanged = row <> CurRow OrElse col <> CurCol
            Dim selChanged = cellChanged OrElse rowSel <> SelRow OrElse colSel <> SelCol
            If Not selChanged Then
                If show Then ShowCell(row, col)
                Return
            End If
            If cellChanged AndAlso _editRow >= 0 Then
                If Not FinishEditing(False) Then Return
            End If
            Dim oldRange = SelectionRange()
            If cellChanged Then RaiseEvent LeaveCell(Me, EventArgs.Empty)
            CurRow = row
            CurCol = col
            SelRow = rowSel
            SelCol = colSel
            If show AndAlso row >= 0 AndAlso col >= 0 Then ShowCell(row, col)
            Invalidate()
            If cellChanged Then
                RaiseEvent RowColChange(Me, EventArgs.Empty)
                RaiseEvent EnterCell(Me, EventArgs.Empty)
            End If
            RaiseEvent SelChange(Me, EventArgs.Empty)
            RaiseEvent AfterRowColChange(Me, New RangeEventArgs(oldRange, SelectionRange()))
        End Sub

        Public Overloads Sub [Select](row As Integer, col As Integer)
            [Select](row, col, True)
        End Sub

        Public Overloads Sub [Select](row As Integer, col As Integer, show As Boolean)
            SetCursor(row, col, row, col, show)
        End Sub

        Public Overloads Sub [Select](row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            [Select](row1, col1, row2, col2, True)
        End Sub

        Public Overloads Sub [Select](row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, show As Boolean)
            SetCursor(row1, col1, row2, col2, show)
        End Sub

        Friend Function IsCellSelected(row As Integer, col As Integer) As Boolean
            If ListBoxSelection Then Return RowList(row).Selected
            Dim r = Selection
            Return r.Contains(row, col)
        End Function

#End Region

#Region "Painting"

        ''' <summary>The look of one cell, from the grid, its row and column, its style and its own settings.</summary>
        Friend Function EffectiveStyle(row As Integer, col As Integer) As CellStyle
            Dim st = _styles.Normal.Clone()
            Dim isFixed = row < _fixedRows OrElse col < _fixedCols
            st.Font = If(_styles.Normal.Font, Font)
            st.ForeColor = If(_styles.Normal.ForeColor.IsEmpty, ForeColor, _styles.Normal.ForeColor)
            If isFixed Then
                st.BackColor = ColorFixed
            ElseIf Not ColorAlternate.IsEmpty AndAlso ((row - _fixedRows) Mod 2) = 1 Then
                st.BackColor = ColorAlternate
            Else
                st.BackColor = If(_styles.Normal.BackColor.IsEmpty, BackColor, _styles.Normal.BackColor)
            End If
            Dim c = ColList(col)
            Dim align = If(row < _fixedRows, If(c.FixedAlignValue >= 0, c.FixedAlignValue, c.AlignValue), c.AlignValue)
            If align < 0 OrElse align > 8 Then
                align = If(IsNumericValue(row, col), TextAlignEnum.RightCenter, TextAlignEnum.LeftCenter)
            End If
            st.TextAlign = CType(align, TextAlignEnum)
            Dim cd = CellAt(row, col, False)
            If cd IsNot Nothing Then
                If cd.Style IsNot Nothing Then
                    If cd.Style.Font IsNot Nothing Then st.Font = cd.Style.Font
                    If Not cd.Style.ForeColor.IsEmpty Then st.ForeColor = cd.Style.ForeColor
                    If Not cd.Style.BackColor.IsEmpty Then st.BackColor = cd.Style.BackColor
                End If
                If cd.Font IsNot Nothing Then st.Font = cd.Font
                If Not cd.ForeColor.IsEmpty Then st.ForeColor = cd.ForeColor
                If Not cd.BackColor.IsEmpty Then st.BackColor = cd.BackColor
                If cd.Align >= 0 AndAlso cd.Align <= 8 Then st.TextAlign = CType(cd.Align, TextAlignEnum)
                If cd.ImageAlign >= 0 Then st.ImageAlign = CType(cd.ImageAlign, ImageAlignEnum)
            End If
            If Not isFixed AndAlso IsHighlighted(row, col) Then
                st.BackColor = ColorSel
                st.ForeColor = ColorForeSel
            End If
            Return st
        End Function

        Private Function IsNumericValue(row As Integer, col As Integer) As Boolean
            If row < _fixedRows Then Return False
            Dim v = GetCellValue(row, col)
            Return TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer OrElse TypeOf v Is Decimal OrElse TypeOf v Is Long OrElse TypeOf v Is Short
        End Function

        Private Function IsHighlighted(row As Integer, col As Integer) As Boolean
            Select Case _highLight
                Case HighLightEnum.Never
                    Return False
                Case HighLightEnum.WithFocus
                    If Not ContainsFocus Then Return False
            End Select
            If Not IsCellSelected(row, col) Then Return False
            ' The cursor cell itself keeps its colours unless a block or rows are selected.
            If Not ListBoxSelection AndAlso Not RowSelection AndAlso row = CurRow AndAlso col = CurCol Then Return False
            Return True
        End Function

        Private Function TreeIndent(row As Integer) As Integer
            Dim r = RowList(row)
            Dim level = If(r.IsNode, r.Level, LevelOfDataRow(row))
            Return Math.Max(0, level) * _tree.Indent + If(OutlineBarMode <> 0, 12, 0)
        End Function

        Private Function LevelOfDataRow(row As Integer) As Integer
            For i = row - 1 To _fixedRows Step -1
                If RowList(i).IsNode Then Return RowList(i).Level + 1
            Next
            Return 0
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _updateLevel > 0 Then Return
            FlushScrollBars()
            Dim g = e.Graphics
            Dim view = ViewSize
            Using bkg As New SolidBrush(ColorBkg)
                g.FillRectangle(bkg, ClientRectangle)
            End Using
            If RowList.Count > 0 AndAlso ColList.Count > 0 Then
                Dim fixedH = RowTopOf(ScrollRowStart)
                Dim fixedW = ColumnLeftOf(_fixedCols)
                Dim top = TopRowIndex
                Dim bottom = BottomRowIndex
                Dim left = LeftColIndex
                Dim right = RightColIndex
                ' Scrolling cells first, then the frozen and fixed bands over them.
                PaintBlock(g, e.ClipRectangle, top, bottom, left, right, New Rectangle(fixedW, fixedH, view.Width - fixedW, view.Height - fixedH))
                PaintBlock(g, e.ClipRectangle, 0, ScrollRowStart - 1, left, right, New Rectangle(fixedW, 0, view.Width - fixedW, fixedH))
                PaintBlock(g, e.ClipRectangle, top, bottom, 0, _fixedCols - 1, New Rectangle(0, fixedH, fixedW, view.Height - fixedH))
                PaintBlock(g, e.ClipRectangle, 0, ScrollRowStart - 1, 0, _fixedCols - 1, New Rectangle(0, 0, fixedW, fixedH))
                If Not ColorSheetBorder.IsEmpty AndAlso ColorSheetBorder.A > 0 Then
                    Dim content = GetContentSize()
                    Using p As New Pen(ColorSheetBorder)
                        g.DrawRectangle(p, 0, 0, Math.Min(view.Width, content.Width - Offset.X) - 1, Math.Min(view.Height, content.Height - Offset.Y) - 1)
                    End Using
                End If
            End If
            If HBar.Visible AndAlso VBar.Visible Then
                g.FillRectangle(SystemBrushes.Control, view.Width, view.Height, ClientSize.Width - view.Width, ClientSize.Height - view.Height)
            End If
            Select Case _borderStyle
                Case Util.BaseControls.BorderStyleEnum.FixedSingle
                    ControlPaint.DrawBorder(g, ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
                Case Util.BaseControls.BorderStyleEnum.Fixed3D
                    ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
                Case Util.BaseControls.BorderStyleEnum.Light3D, Util.BaseControls.BorderStyleEnum.Light
                    ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End Select
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintBlock(g As Graphics, clip As Rectangle, r1 As Integer, r2 As Integer, c1 As Integer, c2 As Integer, area As Rectangle)
            If r2 < r1 OrElse c2 < c1 OrElse area.Width <= 0 OrElse area.Height <= 0 Then Return
            If Not area.IntersectsWith(clip) Then Return
            Dim state = g.Save()
            g.SetClip(area)
            Dim done As New HashSet(Of Long)
            For r = r1 To r2
                If ShownRowHeight(r) = 0 Then Continue For
                For c = c1 To c2
                    If ShownColWidth(c) = 0 AndAlso Not (_extendLastCol AndAlso c = LastShownCol()) Then Continue For
                    Dim m = MergedRange(r, c)
                    Dim key = CLng(m.TopRow) * 100000L + m.LeftCol
                    If done.Contains(key) Then Continue For
                    done.Add(key)
                    Dim b = Rectangle.Union(CellBounds(m.TopRow, m.LeftCol), CellBounds(m.BottomRow, m.RightCol))
                    If b.IntersectsWith(clip) Then PaintCell(g, m.TopRow, m.LeftCol, b)
                Next
            Next
            g.Restore(state)
        End Sub

        Private Sub PaintCell(g As Graphics, row As Integer, col As Integer, bounds As Rectangle)
            Dim st = EffectiveStyle(row, col)
            Dim text = GetDataText(row, col)
            Dim cd = CellAt(row, col, False)
            Dim img = If(cd Is Nothing, Nothing, cd.Image)
            If _drawMode = DrawModeEnum.OwnerDraw Then
                Dim e As New OwnerDrawCellEventArgs(Me, g, row, col, bounds, st, text, img, False)
                OnOwnerDrawCell(e)
                If e.Handled Then Return
                PaintCellParts(g, row, col, bounds, e.Style, e.Text, e.Image, DrawCellFlags.All)
            Else
                PaintCellParts(g, row, col, bounds, st, text, img, DrawCellFlags.All)
            End If
        End Sub

        ''' <summary>Paints the asked parts of a cell: background, border lines and content.</summary>
        Friend Sub PaintCellParts(g As Graphics, row As Integer, col As Integer, bounds As Rectangle, st As CellStyle, text As String, img As Image, flags As DrawCellFlags)
            If st Is Nothing Then st = EffectiveStyle(row, col)
            Dim isFixed = row < _fixedRows OrElse col < _fixedCols
            If (flags And DrawCellFlags.Background) <> 0 Then
                Using b As New SolidBrush(If(st.BackColor.IsEmpty, BackColor, st.BackColor))
                    g.FillRectangle(b, bounds)
                End Using
            End If
            If (flags And DrawCellFlags.Content) <> 0 Then PaintContent(g, row, col, bounds, st, text, img)
            If (flags And DrawCellFlags.Border) <> 0 Then
                Dim noLines = If(isFixed, NoFixedGridLines, NoGridLines)
                If Not noLines Then
                    Using p As New Pen(If(isFixed, ColorGridFixed, ColorGrid))
                        g.DrawLine(p, bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1)
                        If isFixed OrElse Not HorzLinesOnly Then g.DrawLine(p, bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1)
                    End Using
                End If
                If row = CurRow AndAlso col = CurCol AndAlso Not isFixed AndAlso _focusRect <> FocusRectEnum.None AndAlso Focused AndAlso _editRow < 0 Then
                    ControlPaint.DrawFocusRectangle(g, New Rectangle(bounds.X + 1, bounds.Y + 1, bounds.Width - 3, bounds.Height - 3))
                End If
            End If
        End Sub

        Private Sub PaintContent(g As Graphics, row As Integer, col As Integer, bounds As Rectangle, st As CellStyle, text As String, img As Image)
            Dim inner = Rectangle.Inflate(bounds, -2, -1)
            Dim cd = CellAt(row, col, False)
            ' Outline tree: indent, and the +/- box on node rows.
            If col = _tree.Column AndAlso row >= _fixedRows Then
                Dim indent = TreeIndent(row)
                Dim r = RowList(row)
                If r.IsNode AndAlso OutlineBarMode <> 0 AndAlso NodeHasChildren(row) Then
                    Dim box = New Rectangle(inner.Left + indent - 12, inner.Top + (inner.Height - 9) \ 2, 9, 9)
                    Dim pic = If(r.Collapsed, NodeImageClosed, NodeImageOpen)
                    If pic IsNot Nothing Then
                        g.DrawImage(pic, box.Left, box.Top)
                    Else
                        Using p As New Pen(ColorTree)
                            g.DrawRectangle(p, box)
                            g.DrawLine(p, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                            If r.Collapsed Then g.DrawLine(p, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
                        End Using
                    End If
                End If
                inner = New Rectangle(inner.Left + indent, inner.Top, Math.Max(0, inner.Width - indent), inner.Height)
            End If
            ' Check box.
            If cd IsNot Nothing AndAlso cd.Checked <> CheckEnum.None Then
                Dim state As ButtonState
                Select Case cd.Checked
                    Case CheckEnum.Checked, CheckEnum.TSChecked
                        state = ButtonState.Checked
                    Case CheckEnum.Grayed, CheckEnum.TSGrayed
                        state = ButtonState.Checked Or ButtonState.Inactive
                    Case Else
                        state = ButtonState.Normal
                End Select
                Dim box As Rectangle
                If text = "" Then
                    box = New Rectangle(inner.Left + (inner.Width - 13) \ 2, inner.Top + (inner.Height - 13) \ 2, 13, 13)
                Else
                    box = New Rectangle(inner.Left, inner.Top + (inner.Height - 13) \ 2, 13, 13)
                    inner = New Rectangle(inner.Left + 16, inner.Top, Math.Max(0, inner.Width - 16), inner.Height)
                End If
                ControlPaint.DrawCheckBox(g, box, state Or ButtonState.Flat)
            End If
            ' Picture.
            If img IsNot Nothing Then
                Dim ia = st.ImageAlign
                Dim x As Integer
                Dim y As Integer
                Select Case CInt(ia) \ 3
                    Case 0 : x = inner.Left
                    Case 1 : x = inner.Left + (inner.Width - img.Width) \ 2
                    Case Else : x = inner.Right - img.Width
                End Select
                Select Case CInt(ia) Mod 3
                    Case 0 : y = inner.Top
                    Case 1 : y = inner.Top + (inner.Height - img.Height) \ 2
                    Case Else : y = inner.Bottom - img.Height
                End Select
                g.DrawImage(img, x, y, img.Width, img.Height)
                If CInt(ia) \ 3 = 0 AndAlso text <> "" Then inner = New Rectangle(inner.Left + img.Width + 2, inner.Top, Math.Max(0, inner.Width - img.Width - 2), inner.Height)
            End If
            ' Drop-down button of a combo cell.
            Dim list = ComboListFor(row, col)
            If list <> "" AndAlso row >= _fixedRows AndAlso col >= _fixedCols AndAlso _editRow < 0 AndAlso
                (_showButtons = ShowButtonsEnum.Always OrElse (row = CurRow AndAlso col = CurCol AndAlso _showButtons <> ShowButtonsEnum.Never)) AndAlso
                IsCellEditable(row, col) Then
                Dim btn = New Rectangle(bounds.Right - 17, bounds.Top + 1, 16, bounds.Height - 3)
                If list = "..." AndAlso ButtonImage IsNot Nothing Then
                    g.DrawImage(ButtonImage, btn.Left + (btn.Width - ButtonImage.Width) \ 2, btn.Top + (btn.Height - ButtonImage.Height) \ 2)
                Else
                    ControlPaint.DrawComboButton(g, btn, ButtonState.Flat)
                End If
                inner = New Rectangle(inner.Left, inner.Top, Math.Max(0, inner.Width - 17), inner.Height)
            End If
            ' Text.
            If text <> "" Then
                Dim flags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
                If WrapText OrElse text.Contains(vbLf) OrElse text.Contains(vbCr) Then flags = flags Or TextFormatFlags.WordBreak
                Select Case CInt(st.TextAlign) \ 3
                    Case 0 : flags = flags Or TextFormatFlags.Left
                    Case 1 : flags = flags Or TextFormatFlags.HorizontalCenter
                    Case Else : flags = flags Or TextFormatFlags.Right
                End Select
                Select Case CInt(st.TextAlign) Mod 3
                    Case 0 : flags = flags Or TextFormatFlags.Top
                    Case 1 : flags = flags Or TextFormatFlags.VerticalCenter
                    Case Else : flags = flags Or TextFormatFlags.Bottom
                End Select
                TextRenderer.DrawText(g, text, If(st.Font, Font), inner, If(st.ForeColor.IsEmpty, ForeColor, st.ForeColor), flags)
            End If
            ' Error mark.
            If _showErrors AndAlso row >= _fixedRows Then
                Dim ea As New GetErrorInfoEventArgs(row, col)
                RaiseEvent GetCellErrorInfo(Me, ea)
                If Not String.IsNullOrEmpty(ea.ErrorText) Then
                    Dim pts = {New Point(bounds.Left, bounds.Top), New Point(bounds.Left + 6, bounds.Top), New Point(bounds.Left, bounds.Top + 6)}
                    g.FillPolygon(Brushes.Red, pts)
                End If
            End If
        End Sub

        ''' <summary>The block of equal neighbours a cell is merged with, as the merge settings allow.</summary>
        Friend Function MergedRange(row As Integer, col As Integer) As CellRange
            Dim rng As New CellRange(Me, row, col, row, col)
            If MergeMode = 0 Then Return rng
            Dim isFixed = row < _fixedRows OrElse col < _fixedCols
            If MergeMode = 5 AndAlso Not isFixed Then Return rng
            Dim text = GetDataText(row, col)
            If text = "" Then Return rng
            Dim rowObj = RowList(row)
            If rowObj.Merge Then
                Dim c1 = col
                While c1 - 1 >= If(col < _fixedCols, 0, _fixedCols) AndAlso GetDataText(row, c1 - 1) = text
                    c1 -= 1
                End While
                Dim c2 = col
                While c2 + 1 < If(col < _fixedCols, _fixedCols, ColList.Count) AndAlso GetDataText(row, c2 + 1) = text
                    c2 += 1
                End While
                rng.c1 = c1
                rng.c2 = c2
            End If
            If ColList(col).Merge AndAlso rng.c1 = rng.c2 Then
                Dim r1 = row
                While r1 - 1 >= If(row < _fixedRows, 0, _fixedRows) AndAlso GetDataText(r1 - 1, col) = text
                    r1 -= 1
                End While
                Dim r2 = row
                While r2 + 1 < If(row < _fixedRows, _fixedRows, RowList.Count) AndAlso GetDataText(r2 + 1, col) = text
                    r2 += 1
                End While
                rng.r1 = r1
                rng.r2 = r2
            End If
            Return rng
        End Function

        ''' <summary>Draws a range of cells into a new bitmap.</summary>
        Public Function CreateImage(range As CellRange) As Image
            Dim w = 0
            Dim h = 0
            For c = range.LeftCol To range.RightCol
                w += ShownColWidth(c)
            Next
            For r = range.TopRow To range.BottomRow
                h += ShownRowHeight(r)
            Next
            Dim bmp As New Bitmap(Math.Max(1, w), Math.Max(1, h))
            Using g = Graphics.FromImage(bmp)
                g.Clear(BackColor)
                Dim y = 0
                For r = range.TopRow To range.BottomRow
                    Dim rh = ShownRowHeight(r)
                    If rh = 0 Then Continue For
                    Dim x = 0
                    For c = range.LeftCol To range.RightCol
                        Dim cw = ShownColWidth(c)
                        If cw = 0 Then Continue For
                        PaintCell(g, r, c, New Rectangle(x, y, cw, rh))
                        x += cw
                    Next
                    y += rh
                Next
            End Using
            Return bmp
        End Function

#End Region

#Region "Editing"

        Friend Function ComboListFor(row As Integer, col As Integer) As String
            If row >= 0 AndAlso row < RowList.Count AndAlso RowList(row).ComboListValue <> "" Then Return RowList(row).ComboListValue
            If col >= 0 AndAlso col < ColList.Count AndAlso ColList(col).ComboListValue <> "" Then Return ColList(col).ComboListValue
            Return If(row = CurRow AndAlso col = CurCol, If(ComboList, ""), "")
        End Function

        Friend Function IsCellEditable(row As Integer, col As Integer) As Boolean
            If Not Editing OrElse Not AllowEditing Then Return False
            If row < _fixedRows OrElse col < _fixedCols OrElse row >= RowList.Count OrElse col >= ColList.Count Then Return False
            Return RowList(row).AllowEditingValue AndAlso ColList(col).AllowEditingValue
        End Function

        ''' <summary>The control editing the current cell; when none is, the grid's text editor.</summary>
        Public ReadOnly Property Editor As Control
            Get
                ' Never returns Nothing. Outside editing it returns the hidden text box.
                ' C1FlexGrid's Editor is Nothing while the grid is not in edit mode.
                Return If(_activeEditor, _textEditor)
            End Get
        End Property

        Friend ReadOnly Property IsEditing As Boolean
            Get
                Return _activeEditor IsNot Nothing
            End Get
        End Property

        Friend Property EditorText As String
            Get
                If _activeEditor Is Nothing Then
                    If CurRow >= 0 AndAlso CurCol >= 0 AndAlso CurRow < RowList.Count AndAlso CurCol < ColList.Count Then Return GetDataText(CurRow, CurCol)
                    Return ""
                End If
                Return _activeEditor.Text
            End Get
            Set(value As String)
                If _activeEditor Is Nothing Then Return
                If _activeEditor Is _comboEditor AndAlso _comboEditor.DropDownStyle = ComboBoxStyle.DropDownList Then
                    Dim i = _comboEditor.FindStringExact(value)
                    If i >= 0 Then _comboEditor.SelectedIndex = i
                Else
                    _activeEditor.Text = value
                End If
            End Set
        End Property

        Friend ReadOnly Property ComboEditor As ComboBox
            Get
                Return _comboEditor
            End Get
        End Property

        ''' <summary>Opens the editor on a cell when the grid, row and column allow it and BeforeEdit does not cancel.</summary>
        Public Function StartEditing(row As Integer, col As Integer) As Boolean
            Return BeginEdit(row, col, Nothing)
        End Function

        Public Function StartEditing() As Boolean
            Return BeginEdit(CurRow, CurCol, Nothing)
        End Function

        Friend Function BeginEdit(row As Integer, col As Integer, firstChar As String) As Boolean
            If Not IsCellEditable(row, col) Then Return False
            If _activeEditor IsNot Nothing Then
                If row = _editRow AndAlso col = _editCol Then Return True
                If Not FinishEditing(False) Then Return False
            End If
            If row <> CurRow OrElse col <> CurCol Then SetCursor(row, col, row, col, True)
            Dim be As New RowColEventArgs(row, col)
            OnBeforeEdit(be)
            If be.Cancel Then Return False
            ' A check box cell is edited by toggling it.
            Dim cd = CellAt(row, col, False)
            If cd IsNot Nothing AndAlso cd.Checked <> CheckEnum.None Then
                ToggleCheck(row, col)
                Return False
            End If
            Dim list = ComboListFor(row, col)
            If list = "..." Then
                RaiseEvent CellButtonClick(Me, New RowColEventArgs(row, col))
                Return False
            End If
            Dim se As New RowColEventArgs(row, col)
            OnStartEdit(se)
            If se.Cancel Then Return False
            Dim custom = If(ColList(col).EditorValue, RowList(row).EditorValue)
            Dim ed As Control
            If custom IsNot Nothing Then
                ed = custom
                If _hookedEditors.Add(ed) Then
                    AddHandler ed.KeyDown, AddressOf Editor_KeyDown
                    AddHandler ed.TextChanged, AddressOf Editor_TextChanged
                    AddHandler ed.Leave, AddressOf Editor_Leave
                End If
                If Not Controls.Contains(ed) Then Controls.Add(ed)
                ed.Text = GetDataText(row, col)
            ElseIf list <> "" Then
                _comboEditor.Items.Clear()
                Dim editable = list.StartsWith("|")
                For Each part In list.Split("|"c)
                    If part <> "" Then _comboEditor.Items.Add(part.TrimStart("#"c).Replace(vbTab, " "))
                Next
                _comboEditor.DropDownStyle = If(editable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                If Not Controls.Contains(_comboEditor) Then Controls.Add(_comboEditor)
                Dim current = GetDataText(row, col)
                Dim idx = _comboEditor.FindStringExact(current)
                If idx >= 0 Then
                    _comboEditor.SelectedIndex = idx
                ElseIf editable Then
                    _comboEditor.Text = current
                End If
                ed = _comboEditor
            Else
                If Not Controls.Contains(_textEditor) Then Controls.Add(_textEditor)
                _textEditor.Multiline = WrapText
                _textEditor.Text = If(firstChar, GetDataText(row, col))
                ed = _textEditor
            End If
            _activeEditor = ed
            _editRow = row
            _editCol = col
            ed.Font = Font
            PositionEditor()
            OnSetupEditor(New RowColEventArgs(row, col))
            If _activeEditor Is Nothing Then Return False
            ed.Visible = True
            ed.BringToFront()
            ed.Focus()
            If ed Is _textEditor Then
                If firstChar IsNot Nothing Then
                    _textEditor.SelectionStart = _textEditor.TextLength
                Else
                    _textEditor.SelectAll()
                End If
            ElseIf ed Is _comboEditor AndAlso firstChar Is Nothing AndAlso _showButtons <> ShowButtonsEnum.Never Then
                _comboEditor.DroppedDown = True
            End If
            Invalidate()
            Return True
        End Function

        Private Sub PositionEditor()
            If _activeEditor Is Nothing OrElse _editRow < 0 OrElse _editRow >= RowList.Count OrElse _editCol >= ColList.Count Then Return
            Dim b = CellBounds(_editRow, _editCol)
            If _activeEditor Is _comboEditor Then
                _activeEditor.SetBounds(b.Left, b.Top, b.Width, b.Height)
            Else
                _activeEditor.SetBounds(b.Left + 2, b.Top + 2, Math.Max(1, b.Width - 4), Math.Max(1, b.Height - 4))
            End If
        End Sub

        Public Function FinishEditing() As Boolean
            Return FinishEditing(False)
        End Function

        ''' <summary>Closes the editor; unless cancelled, ValidateEdit may refuse, else the text is stored and AfterEdit raised.</summary>
        Public Function FinishEditing(cancel As Boolean) As Boolean
            If _activeEditor Is Nothing OrElse _finishing Then Return True
            _finishing = True
            Try
                Dim row = _editRow
                Dim col = _editCol
                If Not cancel Then
                    Dim ve As New ValidateEditEventArgs(row, col)
                    OnValidateEdit(ve)
                    If ve.Cancel Then
                        If _activeEditor IsNot Nothing AndAlso _activeEditor.Visible Then _activeEditor.Focus()
                        Return False
                    End If
                End If
                Dim ed = _activeEditor
                Dim newText = ed.Text
                _activeEditor = Nothing
                _editRow = -1
                _editCol = -1
                Dim hadFocus = ed.ContainsFocus
                ed.Visible = False
                If hadFocus Then Focus()
                If Not cancel AndAlso row < RowList.Count AndAlso col < ColList.Count Then
                    If newText <> GetDataText(row, col) Then SetCellValue(row, col, newText)
                    OnAfterEdit(New RowColEventArgs(row, col))
                End If
                Invalidate()
                Return True
            Finally
                _finishing = False
            End Try
        End Function

        Friend Sub ToggleCheck(row As Integer, col As Integer)
            Dim cd = CellAt(row, col, True)
            Select Case cd.Checked
                Case CheckEnum.Checked : cd.Checked = CheckEnum.Unchecked
                Case CheckEnum.Unchecked, CheckEnum.Grayed : cd.Checked = CheckEnum.Checked
                Case CheckEnum.TSChecked : cd.Checked = CheckEnum.TSUnchecked
                Case CheckEnum.TSUnchecked : cd.Checked = CheckEnum.TSGrayed
                Case CheckEnum.TSGrayed : cd.Checked = CheckEnum.TSChecked
            End Select
            InvalidateCell(row, col)
            OnAfterEdit(New RowColEventArgs(row, col))
        End Sub

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            If _activeEditor Is Nothing Then Return
            Dim ke As New KeyEditEventArgs(_editRow, _editCol, e)
            RaiseEvent KeyDownEdit(Me, ke)
            If ke.Handled Then
                e.Handled = True
                Return
            End If
            Dim activeCombo = TryCast(_activeEditor, ComboBox)
            Dim dropped = activeCombo IsNot Nothing AndAlso activeCombo.DroppedDown
            Select Case e.KeyCode
                Case Keys.Escape
                    FinishEditing(True)
                    e.Handled = True
                Case Keys.Enter
                    If Not dropped Then
                        FinishEditing(False)
                        e.Handled = True
                        e.SuppressKeyPress = True
                    End If
                Case Keys.Tab
                    If FinishEditing(False) Then MoveCursor(0, If(e.Shift, -1, 1), False)
                    e.Handled = True
                Case Keys.Up, Keys.Down
                    If Not dropped AndAlso _activeEditor Is _textEditor AndAlso Not _textEditor.Multiline Then
                        If FinishEditing(False) Then MoveCursor(If(e.KeyCode = Keys.Up, -1, 1), 0, False)
                        e.Handled = True
                    End If
                Case Keys.Left, Keys.Right
                    If (EditOptions And EditFlags.ExitOnLeftRightKeys) <> 0 AndAlso _activeEditor Is _textEditor Then
                        Dim atEdge = If(e.KeyCode = Keys.Left, _textEditor.SelectionStart = 0 AndAlso _textEditor.SelectionLength = 0,
                                        _textEditor.SelectionStart >= _textEditor.TextLength)
                        If atEdge AndAlso FinishEditing(False) Then
                            MoveCursor(0, If(e.KeyCode = Keys.Left, -1, 1), False)
                            e.Handled = True
                        End If
                    End If
            End Select
        End Sub

        Private Sub Editor_TextChanged(sender As Object, e As EventArgs)
            If _activeEditor IsNot Nothing AndAlso sender Is _activeEditor Then RaiseEvent ChangeEdit(Me, EventArgs.Empty)
        End Sub

        Private Sub Editor_Leave(sender As Object, e As EventArgs)
            Dim combo = TryCast(sender, ComboBox)
            If _activeEditor IsNot Nothing AndAlso sender Is _activeEditor AndAlso (combo Is Nothing OrElse Not combo.DroppedDown) Then FinishEditing(False)
        End Sub

        Private Sub Combo_DropDownClosed(sender As Object, e As EventArgs)
            If _activeEditor IsNot _comboEditor Then Return
            RaiseEvent ComboCloseUp(Me, New RowColEventArgs(_editRow, _editCol))
            If _activeEditor Is _comboEditor AndAlso _comboEditor.DropDownStyle = ComboBoxStyle.DropDownList Then
                BeginInvokeIfCreated(Sub() FinishEditing(False))
            End If
        End Sub

        Private Sub BeginInvokeIfCreated(a As Action)
            If IsHandleCreated Then BeginInvoke(a) Else a()
        End Sub

#End Region

#Region "Keyboard"

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter
                    Return True
                Case Keys.Tab
                    Return TabMovesCells
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Friend Sub MoveCursor(dRow As Integer, dCol As Integer, extend As Boolean)
            Dim r = If(extend, SelRow, CurRow)
            Dim c = If(extend, SelCol, CurCol)
            If dRow <> 0 Then r = NextShownRow(r, dRow)
            If dCol <> 0 Then
                Dim nc = c + dCol
                While nc >= _fixedCols AndAlso nc < ColList.Count AndAlso ColList(nc).Hidden
                    nc += dCol
                End While
                If nc >= _fixedCols AndAlso nc < ColList.Count Then c = nc
            End If
            If extend Then
                SetCursor(CurRow, CurCol, r, c, True)
            Else
                SetCursor(r, c, r, c, True)
            End If
        End Sub

        Private Function NextShownRow(r As Integer, delta As Integer) As Integer
            Dim stepSign = Math.Sign(delta)
            Dim count = Math.Abs(delta)
            Dim cur = r
            Dim n = r
            While count > 0
                n += stepSign
                If n < _fixedRows OrElse n >= RowList.Count Then Exit While
                If IsRowShown(n) Then
                    cur = n
                    count -= 1
                End If
            End While
            Return cur
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse RowList.Count = 0 OrElse ColList.Count = 0 Then Return
            Dim page = Math.Max(1, BottomRowIndex - TopRowIndex)
            Select Case e.KeyCode
                Case Keys.Up : MoveCursor(-1, 0, e.Shift) : e.Handled = True
                Case Keys.Down : MoveCursor(1, 0, e.Shift) : e.Handled = True
                Case Keys.Left : MoveCursor(0, -1, e.Shift) : e.Handled = True
                Case Keys.Right : MoveCursor(0, 1, e.Shift) : e.Handled = True
                Case Keys.PageUp : MoveCursor(-page, 0, e.Shift) : e.Handled = True
                Case Keys.PageDown : MoveCursor(page, 0, e.Shift) : e.Handled = True
                Case Keys.Home
                    MoveCursor(If(e.Control, -RowList.Count, 0), -ColList.Count, e.Shift) : e.Handled = True
                Case Keys.End
                    MoveCursor(If(e.Control, RowList.Count, 0), ColList.Count, e.Shift) : e.Handled = True
                Case Keys.Tab
                    If TabMovesCells Then
                        MoveCursor(0, If(e.Shift, -1, 1), False)
                        e.Handled = True
                    End If
                Case Keys.F2, Keys.Enter
                    If Not BeginEdit(CurRow, CurCol, Nothing) AndAlso e.KeyCode = Keys.Enter Then MoveCursor(1, 0, False)
                    e.Handled = True
                Case Keys.Space
                    Dim cd = CellAt(CurRow, CurCol, False)
                    If cd IsNot Nothing AndAlso cd.Checked <> CheckEnum.None Then
                        BeginEdit(CurRow, CurCol, Nothing)
                        e.Handled = True
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c AndAlso IsCheckCell(CurRow, CurCol) Then Return
            If (EditOptions And EditFlags.EditOnRequest) <> 0 Then Return
            If _activeEditor Is Nothing AndAlso CurRow >= 0 AndAlso CurCol >= 0 Then
                If ComboListFor(CurRow, CurCol) = "" AndAlso BeginEdit(CurRow, CurCol, e.KeyChar.ToString()) Then e.Handled = True
            End If
        End Sub

        Private Function IsCheckCell(row As Integer, col As Integer) As Boolean
            Dim cd = CellAt(row, col, False)
            Return cd IsNot Nothing AndAlso cd.Checked <> CheckEnum.None
        End Function

#End Region

#Region "Mouse"

        ''' <summary>The row under the mouse, or -1.</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property

        ''' <summary>The column under the mouse, or -1.</summary>
        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        Private Function ColumnEdgeAt(x As Integer, row As Integer) As Integer
            If row < 0 OrElse row >= _fixedRows Then Return -1
            For c = 0 To ColList.Count - 1
                If ShownColWidth(c) = 0 Then Continue For
                Dim b = CellBounds(row, c)
                If Math.Abs(x - b.Right) <= 3 Then Return c
            Next
            Return -1
        End Function

        Private Function RowEdgeAt(y As Integer, col As Integer) As Integer
            If col < 0 OrElse col >= _fixedCols Then Return -1
            For r = 0 To RowList.Count - 1
                If ShownRowHeight(r) = 0 Then Continue For
                Dim b = CellBounds(r, col)
                If b.Bottom > ViewSize.Height Then Exit For
                If Math.Abs(y - b.Bottom) <= 2 Then Return r
            Next
            Return -1
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim where = HitTest(e.X, e.Y)
            _mouseRow = where.Row
            _mouseCol = where.Column
            Dim be As New BeforeMouseDownEventArgs(e)
            RaiseEvent BeforeMouseDown(Me, be)
            If be.Cancel Then
                MyBase.OnMouseDown(e)
                Return
            End If
            If Not ContainsFocus Then Focus()
            If e.Button = MouseButtons.Left Then HandleLeftDown(e)
            MyBase.OnMouseDown(e)
        End Sub

        Private Sub HandleLeftDown(e As MouseEventArgs)
            Dim ht = HitTest(e.X, e.Y)
            ' Any value other than None, Rows included, lets column edges be dragged. Row edges
            ' ignore this property and depend only on UserResizeRows. In C1FlexGrid, Columns
            ' allows only columns, Rows only rows and Both allows both.
            If (AllowResizing <> AllowResizingEnum.None) AndAlso UserResizeColumns Then
                Dim edge = ColumnEdgeAt(e.X, ht.Row)
                If edge >= 0 Then
                    _resizeCol = edge
                    _resizeStart = e.X
                    _resizeOrig = ShownColWidth(edge)
                    Return
                End If
            End If
            If UserResizeRows Then
                Dim edge = RowEdgeAt(e.Y, ht.Column)
                If edge >= 0 Then
                    _resizeRow = edge
                    _resizeStart = e.Y
                    _resizeOrig = ShownRowHeight(edge)
                    Return
                End If
            End If
            If ht.Row < 0 OrElse ht.Column < 0 Then Return
            Select Case ht.Type
                Case HitTestTypeEnum.ColumnHeader
                    _dragStart = e.Location
                    If AllowDragging = AllowDraggingEnum.Columns OrElse AllowDragging = AllowDraggingEnum.Both Then _dragCol = ht.Column
                    If SortOnHeaderClick OrElse Not BigSelection Then Return
                    If RowList.Count > _fixedRows Then SetCursor(_fixedRows, ht.Column, RowList.Count - 1, ht.Column, False)
                Case HitTestTypeEnum.RowHeader
                    _dragStart = e.Location
                    If AllowDragging = AllowDraggingEnum.Rows OrElse AllowDragging = AllowDraggingEnum.Both OrElse DragMode = DragModeEnum.Automatic Then _dragRow = ht.Row
                    If BigSelection AndAlso ColList.Count > _fixedCols Then SetCursor(ht.Row, _fixedCols, ht.Row, ColList.Count - 1, False)
                Case HitTestTypeEnum.Cell
                    ' The outline box toggles its node.
                    Dim rowObj = RowList(ht.Row)
                    If ht.Column = _tree.Column AndAlso rowObj.IsNode AndAlso OutlineBarMode <> 0 AndAlso NodeHasChildren(ht.Row) Then
                        Dim b = CellBounds(ht.Row, ht.Column)
                        Dim boxRight = b.Left + 2 + TreeIndent(ht.Row)
                        If e.X < boxRight AndAlso e.X >= boxRight - 14 Then
                            ToggleNode(ht.Row)
                            Return
                        End If
                    End If
                    If DragMode = DragModeEnum.Automatic Then
                        _dragRow = ht.Row
                        _dragStart = e.Location
                    End If
                    Dim wasCurrent = ht.Row = CurRow AndAlso ht.Column = CurCol
                    If ListBoxSelection Then
                        If (ModifierKeys And Keys.Control) <> 0 Then
                            rowObj.Selected = Not rowObj.Selected
                        ElseIf (ModifierKeys And Keys.Shift) <> 0 Then
                            For r = Math.Min(CurRow, ht.Row) To Math.Max(CurRow, ht.Row)
                                RowList(r).Selected = True
                            Next
                        Else
                            For Each r In RowList
                                r.Selected = False
                            Next
                            rowObj.Selected = True
                        End If
                        SetCursor(ht.Row, ht.Column, ht.Row, ht.Column, True)
                        RaiseEvent SelChange(Me, EventArgs.Empty)
                        Invalidate()
                    ElseIf (ModifierKeys And Keys.Shift) <> 0 AndAlso RangeSelection Then
                        SetCursor(CurRow, CurCol, ht.Row, ht.Column, True)
                    Else
                        SetCursor(ht.Row, ht.Column, ht.Row, ht.Column, True)
                        _selecting = RangeSelection
                    End If
                    If ht.Row <> CurRow OrElse ht.Column <> CurCol Then Return
                    If IsCheckCell(ht.Row, ht.Column) Then
                        BeginEdit(ht.Row, ht.Column, Nothing)
                    ElseIf ComboListFor(ht.Row, ht.Column) <> "" AndAlso (wasCurrent OrElse _showButtons = ShowButtonsEnum.Always) AndAlso
                        e.X >= CellBounds(ht.Row, ht.Column).Right - 17 Then
                        BeginEdit(ht.Row, ht.Column, Nothing)
                    ElseIf wasCurrent AndAlso (EditOptions And EditFlags.EditOnRequest) = 0 Then
                        BeginEdit(ht.Row, ht.Column, Nothing)
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim ht = HitTest(e.X, e.Y)
            If ht.Row <> _mouseRow OrElse ht.Column <> _mouseCol Then
                If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then OnMouseLeaveCell(New RowColEventArgs(_mouseRow, _mouseCol))
                _mouseRow = ht.Row
                _mouseCol = ht.Column
                If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then OnMouseEnterCell(New RowColEventArgs(_mouseRow, _mouseCol))
            End If
            If _resizeCol >= 0 Then
                ColList(_resizeCol).Size = Math.Max(0, _resizeOrig + e.X - _resizeStart)
                LayoutChanged()
            ElseIf _resizeRow >= 0 Then
                RowList(_resizeRow).Size = Math.Max(0, _resizeOrig + e.Y - _resizeStart)
                LayoutChanged()
            ElseIf (_dragCol >= 0 OrElse _dragRow >= 0) AndAlso e.Button = MouseButtons.Left Then
                If Math.Abs(e.X - _dragStart.X) + Math.Abs(e.Y - _dragStart.Y) > 4 Then _dragging = True
                If _dragging Then Cursor.Current = Cursors.Hand
            ElseIf _selecting AndAlso e.Button = MouseButtons.Left AndAlso ht.Type = HitTestTypeEnum.Cell AndAlso Not RowSelection Then
                SetCursor(CurRow, CurCol, ht.Row, ht.Column, True)
            ElseIf e.Button = MouseButtons.None Then
                Dim onEdge = (AllowResizing <> AllowResizingEnum.None AndAlso UserResizeColumns AndAlso ColumnEdgeAt(e.X, ht.Row) >= 0)
                Dim onRowEdge = UserResizeRows AndAlso RowEdgeAt(e.Y, ht.Column) >= 0
                MyBase.Cursor = If(onEdge, Cursors.VSplit, If(onRowEdge, Cursors.HSplit, Cursors.Default))
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If _resizeCol >= 0 Then
                Dim c = _resizeCol
                _resizeCol = -1
                RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, c))
            ElseIf _resizeRow >= 0 Then
                _resizeRow = -1
            ElseIf _dragging AndAlso _dragCol >= 0 Then
                Dim target = ColAtX(e.X)
                If target >= _fixedCols AndAlso target <> _dragCol AndAlso _dragCol >= _fixedCols Then
                    Dim de As New DragRowColEventArgs(-1, _dragCol, target)
                    RaiseEvent BeforeDragColumn(Me, de)
                    If Not de.Cancel Then
                        MoveColumn(_dragCol, target)
                        RaiseEvent AfterDragColumn(Me, New DragRowColEventArgs(-1, _dragCol, target))
                    End If
                End If
            ElseIf _dragging AndAlso _dragRow >= 0 Then
                Dim target = RowAtY(e.Y)
                If target >= _fixedRows AndAlso target <> _dragRow AndAlso _dragRow >= _fixedRows Then
                    Dim de As New DragRowColEventArgs(_dragRow, -1, target)
                    RaiseEvent BeforeDragRow(Me, de)
                    If Not de.Cancel Then
                        MoveRow(_dragRow, target)
                        RaiseEvent AfterDragRow(Me, New DragRowColEventArgs(_dragRow, -1, target))
                    End If
                End If
            ElseIf _dragCol >= 0 AndAlso SortOnHeaderClick Then
                Dim ht = HitTest(e.X, e.Y)
                If ht.Type = HitTestTypeEnum.ColumnHeader AndAlso ht.Column = _dragCol Then SortByHeader(_dragCol)
            End If
            _dragCol = -1
            _dragRow = -1
            _dragging = False
            _selecting = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim p = PointToClient(MousePosition)
            Dim edge = ColumnEdgeAt(p.X, RowAtY(p.Y))
            If edge >= 0 AndAlso AllowResizing <> AllowResizingEnum.None Then
                AutoSizeCols(0, edge, RowList.Count - 1, edge, 4, AutoSizeFlags.None)
                Return
            End If
            Dim ht = HitTest(p)
            If ht.Type = HitTestTypeEnum.Cell AndAlso ht.Row = CurRow AndAlso ht.Column = CurCol AndAlso _activeEditor Is Nothing Then
                If _tree.Column = ht.Column AndAlso RowList(ht.Row).IsNode AndAlso NodeHasChildren(ht.Row) AndAlso Not IsCellEditable(ht.Row, ht.Column) Then
                    ToggleNode(ht.Row)
                ElseIf (EditOptions And EditFlags.EditOnRequest) = 0 Then
                    BeginEdit(ht.Row, ht.Column, Nothing)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            If _mouseRow >= 0 AndAlso _mouseCol >= 0 Then OnMouseLeaveCell(New RowColEventArgs(_mouseRow, _mouseCol))
            _mouseRow = -1
            _mouseCol = -1
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If VBar.Visible Then
                Dim rows = Math.Max(1, SystemInformation.MouseWheelScrollLines)
                Dim target = NextShownRow(TopRowIndex, If(e.Delta > 0, -rows, rows))
                If e.Delta > 0 AndAlso target = TopRowIndex Then target = ScrollRowStart
                ScrollRowToTop(target)
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

#End Region

#Region "Sorting"

        Private _sortCol As Integer = -1
        Private _sortDescending As Boolean

        Private Sub SortByHeader(col As Integer)
            If _sortCol = col Then
                _sortDescending = Not _sortDescending
            Else
                _sortCol = col
                _sortDescending = False
            End If
            SortRows(col, col, _sortDescending, True)
        End Sub

        ''' <summary>Orders the scrolling rows by the text (or number) of the given columns.</summary>
        Friend Sub SortRows(col1 As Integer, col2 As Integer, descending As Boolean, ignoreCase As Boolean)
            If RowList.Count <= _fixedRows Then Return
            FinishEditing(True)
            Dim body = RowList.GetRange(_fixedRows, RowList.Count - _fixedRows)
            Dim cols = ColList.GetRange(Math.Min(col1, col2), Math.Abs(col2 - col1) + 1)
            ' Values are compared as text. A pair is compared as numbers only when both strings
            ' parse as Double, so dates and other typed values sort by their string form.
            ' C1FlexGrid compares the typed cell values themselves.
            Dim cmp As Comparison(Of Row) =
                Function(a, b)
                    For Each c In cols
                        Dim va = a.GetCell(c, False)
                        Dim vb = b.GetCell(c, False)
                        Dim sa = If(va Is Nothing OrElse va.Value Is Nothing, "", Convert.ToString(va.Value))
                        Dim sb = If(vb Is Nothing OrElse vb.Value Is Nothing, "", Convert.ToString(vb.Value))
                        Dim da, db As Double
                        Dim result As Integer
                        If Double.TryParse(sa, da) AndAlso Double.TryParse(sb, db) Then
                            result = da.CompareTo(db)
                        Else
                            result = String.Compare(sa, sb, ignoreCase)
                        End If
                        If result <> 0 Then Return If(descending, -result, result)
                    Next
                    Return 0
                End Function
            ' A stable sort keeps equal rows in their order.
            Dim indexed = body.Select(Function(r, i) New KeyValuePair(Of Row, Integer)(r, i)).ToList()
            indexed.Sort(Function(x, y)
                             Dim r = cmp(x.Key, y.Key)
                             Return If(r <> 0, r, x.Value.CompareTo(y.Value))
                         End Function)
            For i = 0 To indexed.Count - 1
                RowList(_fixedRows + i) = indexed(i).Key
            Next
            LayoutChanged()
        End Sub

#End Region

#Region "Data binding"

        Private _dataSource As Object

        ''' <summary>Fills the grid from a DataTable, DataView or list; column captions go into the first fixed row.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                LoadDataSource()
            End Set
        End Property

        ''' <summary>
        ''' Copies the source into cells once, when DataSource is assigned. Later changes to the
        ''' table are not shown, and cell edits are not written back. C1FlexGrid stays bound,
        ''' reflecting and updating the source. For a plain list, each item goes whole into the
        ''' first scrolling column. C1FlexGrid makes a column for each public property of the items.
        ''' </summary>
        Private Sub LoadDataSource()
            FinishEditing(True)
            Dim view As DataView = Nothing
            If TypeOf _dataSource Is DataView Then
                view = DirectCast(_dataSource, DataView)
            ElseIf TypeOf _dataSource Is DataTable Then
                view = DirectCast(_dataSource, DataTable).DefaultView
            End If
            If view Is Nothing Then
                SetRowCount(_fixedRows)
                If _dataSource IsNot Nothing AndAlso TypeOf _dataSource Is IEnumerable Then
                    For Each entry In DirectCast(_dataSource, IEnumerable)
                        Dim r = RowList.Count
                        SetRowCount(r + 1)
                        If ColList.Count > _fixedCols Then SetCellValue(r, _fixedCols, entry)
                    Next
                End If
            Else
                Dim table = view.Table
                If AutoGenerateColumns Then
                    SetColCount(_fixedCols + table.Columns.Count)
                    For i = 0 To table.Columns.Count - 1
                        Dim col = ColList(_fixedCols + i)
                        col.DataTypeValue = Nothing
                        col.UserDataValue = table.Columns(i).ColumnName
                        If _fixedRows > 0 Then CellAt(0, _fixedCols + i, True).Value = table.Columns(i).Caption
                    Next
                End If
                SetRowCount(_fixedRows + view.Count)
                For r = 0 To view.Count - 1
                    For i = 0 To Math.Min(table.Columns.Count, ColList.Count - _fixedCols) - 1
                        Dim v = view(r)(i)
                        CellAt(_fixedRows + r, _fixedCols + i, True).Value = If(v Is DBNull.Value, Nothing, v)
                    Next
                Next
            End If
            LayoutChanged()
            OnDataBindingComplete(EventArgs.Empty)
        End Sub

#End Region

#Region "Files"

        ''' <summary>Writes the grid's cells to a sheet of an .xlsx workbook, adding the sheet when the file exists.</summary>
        Public Sub SaveExcel(fileName As String, sheetName As String, flags As FileFlags)
            Dim wb As ClosedXML.Excel.XLWorkbook = If(IO.File.Exists(fileName), New ClosedXML.Excel.XLWorkbook(fileName), New ClosedXML.Excel.XLWorkbook())
            Try
                Dim name = If(String.IsNullOrEmpty(sheetName), "Sheet1", sheetName)
                For Each ch In IO.Path.GetInvalidFileNameChars().Concat({":"c, "\"c, "/"c, "?"c, "*"c, "["c, "]"c})
                    name = name.Replace(ch, "_"c)
                Next
                If name.Length > 31 Then name = name.Substring(0, 31)
                Dim ws As ClosedXML.Excel.IXLWorksheet = Nothing
                If wb.Worksheets.TryGetWorksheet(name, ws) Then ws.Delete()
                ws = wb.Worksheets.Add(name)
                Dim includeFixed = (flags And FileFlags.IncludeFixedCells) <> 0
                Dim r0 = If(includeFixed, 0, _fixedRows)
                Dim c0 = If(includeFixed, 0, _fixedCols)
                Dim outRow = 1
                ' Hidden rows and columns are always skipped, and only IncludeFixedCells of the
                ' flags is read. In C1FlexGrid, hidden cells are left out only when
                ' FileFlags.VisibleOnly is passed.
                For r = r0 To RowList.Count - 1
                    If RowList(r).Hidden Then Continue For
                    Dim outCol = 1
                    For c = c0 To ColList.Count - 1
                        If ColList(c).Hidden Then Continue For
                        Dim v = GetCellValue(r, c)
                        Dim cell = ws.Cell(outRow, outCol)
                        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer OrElse TypeOf v Is Decimal OrElse TypeOf v Is Long Then
                            cell.Value = Convert.ToDouble(v)
                        ElseIf v IsNot Nothing Then
                            cell.Value = Convert.ToString(v)
                        End If
                        outCol += 1
                    Next
                    outRow += 1
                Next
                wb.SaveAs(fileName)
            Finally
                wb.Dispose()
            End Try
        End Sub

#End Region

    End Class

End Namespace
