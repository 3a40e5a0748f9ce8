' Stand-in for the row, column, range, style, node and hit-test objects of ComponentOne
' C1FlexGrid (namespace C1.Win.C1FlexGrid) that the program reaches through the grid.

Namespace C1.Win.C1FlexGrid

    ''' <summary>What one cell holds: its value, the user data beside it, and its own formatting.</summary>
    Friend Class CellData
        Friend Value As Object
        Friend UserData As Object
        Friend Checked As CheckEnum = CheckEnum.None
        Friend Image As Image
        Friend ImageAlign As Integer = -1
        Friend Align As Integer = -1
        Friend BackColor As Color = Color.Empty
        Friend ForeColor As Color = Color.Empty
        Friend Font As Font
        Friend Style As CellStyle
        Friend ErrorText As String
    End Class

    ''' <summary>What rows and columns share: size, visibility, user data, editing and combo settings.</summary>
    Public MustInherit Class RowCol
        Friend Grid As C1FlexGridBase
        Friend Size As Integer = -1
        Friend Hidden As Boolean
        Friend UserDataValue As Object
        Friend AllowEditingValue As Boolean = True
        Friend EditorValue As Control
        Friend ComboListValue As String = ""
        Friend AlignValue As Integer = -1
        Friend FixedAlignValue As Integer = -1
        Friend Merge As Boolean
        Friend DataTypeValue As Type

        Friend Sub New(grid As C1FlexGridBase)
            Me.Grid = grid
        End Sub

        Public MustOverride ReadOnly Property Index As Integer

        ''' <summary>A control that edits the cells of this row or column instead of the grid's own editor.</summary>
        Public Property Editor As Control
            Get
                Return EditorValue
            End Get
            Set(value As Control)
                EditorValue = value
            End Set
        End Property

        ''' <summary>The choices offered when a cell is edited, separated by "|".</summary>
        Public Property ComboList As String
            Get
                Return ComboListValue
            End Get
            Set(value As String)
                ComboListValue = If(value, "")
            End Set
        End Property

        Public Property AllowEditing As Boolean
            Get
                Return AllowEditingValue
            End Get
            Set(value As Boolean)
                AllowEditingValue = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Not Hidden
            End Get
            Set(value As Boolean)
                Hidden = Not value
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class Row
        Inherits RowCol
        Friend ReadOnly Cells As New Dictionary(Of Column, CellData)
        Friend IsNode As Boolean
        Friend Level As Integer
        Friend Collapsed As Boolean
        Friend Selected As Boolean

        Friend Sub New(grid As C1FlexGridBase)
            MyBase.New(grid)
        End Sub

        Public Overrides ReadOnly Property Index As Integer
            Get
                If Grid Is Nothing Then Return -1
                Return Grid.RowList.IndexOf(Me)
            End Get
        End Property

        Friend Function GetCell(col As Column, create As Boolean) As CellData
            Dim cd As CellData = Nothing
            If Not Cells.TryGetValue(col, cd) AndAlso create Then
                cd = New CellData
                Cells(col) = cd
            End If
            Return cd
        End Function
    End Class

    Public Class Column
        Inherits RowCol

        Friend Sub New(grid As C1FlexGridBase)
            MyBase.New(grid)
        End Sub

        Public Overrides ReadOnly Property Index As Integer
            Get
                If Grid Is Nothing Then Return -1
                Return Grid.ColList.IndexOf(Me)
            End Get
        End Property

        Public Property Width As Integer
            Get
                If Grid Is Nothing Then Return Size
                Return Grid.ColumnWidthOf(Me)
            End Get
            Set(value As Integer)
                Size = value
                If Grid IsNot Nothing Then Grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>The column's left edge in the unscrolled grid, in pixels.</summary>
        Public ReadOnly Property Left As Integer
            Get
                Return Grid.ColumnLeftOf(Index)
            End Get
        End Property

        ''' <summary>The text of the column's first fixed row.</summary>
        Public Property Caption As String
            Get
                If Grid.RowList.Count = 0 Then Return ""
                Return Grid.GetDataText(0, Index)
            End Get
            Set(value As String)
                If Grid.RowList.Count > 0 Then Grid.SetCellValue(0, Index, value)
            End Set
        End Property
    End Class

    Public Class RowCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1FlexGridBase

        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return _grid.RowList.Count
            End Get
            Set(value As Integer)
                _grid.SetRowCount(value)
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _grid.FixedRowCount
            End Get
            Set(value As Integer)
                _grid.FixedRowCount = value
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return _grid.RowList(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _grid.RowList.GetEnumerator()
        End Function
    End Class

    Public Class ColumnCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1FlexGridBase

        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return _grid.ColList.Count
            End Get
            Set(value As Integer)
                _grid.SetColCount(value)
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _grid.FixedColCount
            End Get
            Set(value As Integer)
                _grid.FixedColCount = value
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return _grid.ColList(index)
            End Get
        End Property

        Public Sub Remove(index As Integer)
            _grid.RemoveColumns(index, 1)
        End Sub

        Public Sub RemoveRange(index As Integer, count As Integer)
            _grid.RemoveColumns(index, count)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _grid.ColList.GetEnumerator()
        End Function
    End Class

    ''' <summary>A block of cells from (r1, c1) to (r2, c2); the corners may be given in any order.</summary>
    Public Class CellRange
        Private ReadOnly _grid As C1FlexGridBase
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer

        ''' <summary>An empty range of no grid, as the program declares one before asking a grid for its range.</summary>
        Public Sub New()
        End Sub

        Friend Sub New(grid As C1FlexGridBase, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            _grid = grid
            r1 = row1
            c1 = col1
            r2 = row2
            c2 = col2
        End Sub

        Public ReadOnly Property TopRow As Integer
            Get
                Return Math.Min(r1, r2)
            End Get
        End Property

        Public ReadOnly Property BottomRow As Integer
            Get
                Return Math.Max(r1, r2)
            End Get
        End Property

        Public ReadOnly Property LeftCol As Integer
            Get
                Return Math.Min(c1, c2)
            End Get
        End Property

        Public ReadOnly Property RightCol As Integer
            Get
                Return Math.Max(c1, c2)
            End Get
        End Property

        ''' <summary>Whether every corner of the range lies in the grid.</summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                Return _grid IsNot Nothing AndAlso TopRow >= 0 AndAlso LeftCol >= 0 AndAlso
                    BottomRow < _grid.RowList.Count AndAlso RightCol < _grid.ColList.Count
            End Get
        End Property

        Public ReadOnly Property IsSingleCell As Boolean
            Get
                Return r1 = r2 AndAlso c1 = c2
            End Get
        End Property

        Public Function Contains(row As Integer, col As Integer) As Boolean
            Return ContainsRow(row) AndAlso col >= LeftCol AndAlso col <= RightCol
        End Function

        Public Function ContainsRow(row As Integer) As Boolean
            Return row >= TopRow AndAlso row <= BottomRow
        End Function

        ''' <summary>The value of the top-left cell; setting it writes every cell of the range.</summary>
        Public Property Data As Object
            Get
                Return _grid.GetCellValue(TopRow, LeftCol)
            End Get
            Set(value As Object)
                ' A range reaching outside the grid is left as it is.
                If Not IsValid Then Return
                For r = TopRow To BottomRow
                    For c = LeftCol To RightCol
                        _grid.SetCellValue(r, c, value)
                    Next
                Next
            End Set
        End Property

        Public Property Style As CellStyle
            Get
                Dim cd = _grid.CellAt(TopRow, LeftCol, False)
                Return If(cd Is Nothing, Nothing, cd.Style)
            End Get
            Set(value As CellStyle)
                For r = TopRow To BottomRow
                    For c = LeftCol To RightCol
                        Dim cd = _grid.CellAt(r, c, True)
                        If cd IsNot Nothing Then cd.Style = value
                    Next
                Next
                _grid.Invalidate()
            End Set
        End Property
    End Class

    ''' <summary>A named set of formatting applied to cells.</summary>
    Public Class CellStyle
        Private ReadOnly _name As String
        Friend Owner As C1FlexGridBase

        Friend Sub New(name As String, owner As C1FlexGridBase)
            _name = name
            Me.Owner = owner
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>
        ''' This stub's style holds only a font, two colours and two alignments, unlike the
        ''' library's CellStyle, which also has borders, margins, a format string, word wrap and
        ''' more; Clone copies just these five.
        ''' </summary>
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property ImageAlign As ImageAlignEnum = ImageAlignEnum.LeftCenter
        Public Property TextAlign As TextAlignEnum = TextAlignEnum.LeftCenter

        Friend Function Clone() As CellStyle
            Dim s As New CellStyle(_name, Owner)
            s.Font = Font
            s.ForeColor = ForeColor
            s.BackColor = BackColor
            s.ImageAlign = ImageAlign
            s.TextAlign = TextAlign
            Return s
        End Function
    End Class

    Public Class CellStyleCollection
        Implements IEnumerable
        Private ReadOnly _owner As C1FlexGridBase
        Private ReadOnly _list As New List(Of CellStyle)

        Friend Sub New(owner As C1FlexGridBase)
            _owner = owner
            ' Only Normal is built in here, unlike the library, whose collection starts with
            ' built-in styles such as Fixed, Highlight and Focus; in this stub, looking one of
            ' those up by name gives Nothing until Add creates it.
            _list.Add(New CellStyle("Normal", owner))
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public ReadOnly Property Normal As CellStyle
            Get
                Return _list(0)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As CellStyle
            Get
                Return _list(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Return _list.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>Adds a style of that name, or returns the one that already has it.</summary>
        Public Function Add(name As String) As CellStyle
            Dim s = Item(name)
            If s Is Nothing Then
                s = New CellStyle(name, _owner)
                _list.Add(s)
            End If
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>An outline node: a row marked as subtotal, with its level and collapsed state.</summary>
    Public Class Node
        Private ReadOnly _row As Row

        Friend Sub New(row As Row)
            _row = row
        End Sub

        Public ReadOnly Property Row As Row
            Get
                Return _row
            End Get
        End Property

        Public Property Collapsed As Boolean
            Get
                Return _row.Collapsed
            End Get
            Set(value As Boolean)
                _row.Grid.SetCollapsed(_row.Index, value)
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return Not Collapsed
            End Get
            Set(value As Boolean)
                Collapsed = Not value
            End Set
        End Property

        ''' <summary>The next node row below this one that is shown, or Nothing.</summary>
        Public ReadOnly Property NextVisibleNode As Node
            Get
                Dim g = _row.Grid
                For r = _row.Index + 1 To g.RowList.Count - 1
                    If g.RowList(r).IsNode AndAlso g.IsRowShown(r) Then Return New Node(g.RowList(r))
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>The tree settings: which column shows the outline, its indent and style.</summary>
    Public Class GridTree
        Private ReadOnly _grid As C1FlexGridBase
        Private _column As Integer = -1
        Private _indent As Integer = 15
        Private _style As TreeStyleFlags = TreeStyleFlags.Simple

        Friend Sub New(grid As C1FlexGridBase)
            _grid = grid
        End Sub

        Public Property Column As Integer
            Get
                Return _column
            End Get
            Set(value As Integer)
                _column = value
                _grid.Invalidate()
            End Set
        End Property

        Public Property Indent As Integer
            Get
                Return _indent
            End Get
            Set(value As Integer)
                _indent = value
                _grid.Invalidate()
            End Set
        End Property

        Public Property Style As TreeStyleFlags
            Get
                Return _style
            End Get
            Set(value As TreeStyleFlags)
                _style = value
                _grid.Invalidate()
            End Set
        End Property
    End Class

    Public Class HitTestInfo
        Private ReadOnly _row As Integer
        Private ReadOnly _col As Integer
        Private ReadOnly _type As HitTestTypeEnum

        Friend Sub New(row As Integer, col As Integer, type As HitTestTypeEnum)
            _row = row
            _col = col
            _type = type
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return _col
            End Get
        End Property

        Public ReadOnly Property Type As HitTestTypeEnum
            Get
                Return _type
            End Get
        End Property
    End Class

End Namespace
