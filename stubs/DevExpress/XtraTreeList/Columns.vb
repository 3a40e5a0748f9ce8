' Stand-in for DevExpress.XtraTreeList.Columns: a tree list column (field, caption, width,
' order, editor, appearances, options) and the tree list's column collection.

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraTreeList.Columns

    ''' <summary>What the user may do with a column.</summary>
    Public Class TreeListOptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowMoveToCustomizationForm As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property ShowInExpressionEditor As Boolean = True
    End Class

    Public Class TreeListOptionsColumnFilter
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class

    ''' <summary>One column: the field it shows, its header and its editor.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class TreeListColumn
        Inherits Component

        Private _caption As String = ""
        Private _fieldName As String = ""
        Private _width As Integer = 75
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1
        Private _sortOrder As SortOrder = SortOrder.None
        Private _columnEdit As RepositoryItem

        Friend Owner As TreeList

        Public Sub New()
            AddHandler AppearanceCell.Changed, AddressOf OnChanged
            AddHandler AppearanceHeader.Changed, AddressOf OnChanged
        End Sub

        Private Sub OnChanged(sender As Object, e As EventArgs)
            Owner?.Invalidate()
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object

        Public ReadOnly Property TreeList As TreeList
            Get
                Return Owner
            End Get
        End Property

        ''' <summary>The position in the tree list's Columns, which is also the slot of the node values.</summary>
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                If Owner Is Nothing Then Return -1
                Return Owner.Columns.IndexOf(Me)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                Owner?.Invalidate()
            End Set
        End Property

        Public Function GetCaption() As String
            If _caption <> "" Then Return _caption
            Return _fieldName
        End Function

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = If(value, "")
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                If MinWidth > 0 AndAlso value < MinWidth Then value = MinWidth
                If MaxWidth > 0 AndAlso value > MaxWidth Then value = MaxWidth
                _width = Math.Max(0, value)
                Owner?.OnColumnsChanged()
            End Set
        End Property

        Public Property MinWidth As Integer = 20
        Public Property MaxWidth As Integer

        ''' <summary>The width the column takes on screen (after AutoWidth or AutoFillColumn stretching).</summary>
        Public ReadOnly Property VisibleWidth As Integer
            Get
                If Owner Is Nothing OrElse Not _visible Then Return If(_visible, _width, 0)
                Return Owner.GetColumnDrawWidth(Me)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                If value Then
                    _visibleIndex = Integer.MaxValue
                Else
                    _visibleIndex = -1
                End If
                Owner?.Columns.NormalizeVisibleIndexes(Nothing)
                Owner?.OnColumnsChanged()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                If value < 0 Then
                    _visible = False
                    _visibleIndex = -1
                Else
                    _visible = True
                    _visibleIndex = value
                End If
                Owner?.Columns.NormalizeVisibleIndexes(Me)
                Owner?.OnColumnsChanged()
            End Set
        End Property

        Friend Sub SetVisibleIndexRaw(value As Integer)
            _visibleIndex = value
        End Sub

        ''' <summary>The editor that shows and edits the column's cells.</summary>
        Public Property ColumnEdit As RepositoryItem
            Get
                Return _columnEdit
            End Get
            Set(value As RepositoryItem)
                _columnEdit = value
                Owner?.Invalidate()
            End Set
        End Property

        Public ReadOnly Property AppearanceCell As New AppearanceObject()
        Public ReadOnly Property AppearanceHeader As New AppearanceObject()
        Public ReadOnly Property OptionsColumn As New TreeListOptionsColumn()
        Public ReadOnly Property OptionsFilter As New TreeListOptionsColumnFilter()
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default
        Public Property SortMode As DevExpress.XtraGrid.ColumnSortMode = DevExpress.XtraGrid.ColumnSortMode.Default
        Public Property FilterMode As DevExpress.XtraGrid.ColumnFilterMode = DevExpress.XtraGrid.ColumnFilterMode.Value
        Public Property ToolTip As String = ""
        ''' <summary>The value type of a column that has no field in a data source.</summary>
        Public Property UnboundDataType As Type

        ''' <summary>Sorting the nodes by this column; the tree re-sorts when it changes.</summary>
        Public Property SortOrder As SortOrder
            Get
                Return _sortOrder
            End Get
            Set(value As SortOrder)
                _sortOrder = value
                Owner?.OnColumnSortChanged(Me)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return GetCaption()
        End Function
    End Class

    ''' <summary>The columns of a tree list, in their order; node values follow this order.</summary>
    Public Class TreeListColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of TreeListColumn)

        Private ReadOnly _owner As TreeList

        Public Sub New(owner As TreeList)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As TreeListColumn)
            MyBase.InsertItem(index, item)
            item.Owner = _owner
            _owner.OnColumnInserted(index)
            NormalizeVisibleIndexes(Nothing)
            _owner.OnColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim col As TreeListColumn = Me(index)
            MyBase.RemoveItem(index)
            col.Owner = Nothing
            _owner.OnColumnRemoved(index)
            NormalizeVisibleIndexes(Nothing)
            _owner.OnColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c As TreeListColumn In Me
                c.Owner = Nothing
            Next
            MyBase.ClearItems()
            _owner.OnColumnRemoved(-1)
            _owner.OnColumnsChanged()
        End Sub

        Public Sub AddRange(columns As TreeListColumn())
            If columns Is Nothing Then Return
            For Each c As TreeListColumn In columns
                If c IsNot Nothing AndAlso Not Contains(c) Then Add(c)
            Next
        End Sub

        ''' <summary>Adds a column for a field and makes it visible.</summary>
        Public Function AddField(fieldName As String) As TreeListColumn
            Dim c As New TreeListColumn() With {.FieldName = fieldName, .Caption = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function

        Public Function AddVisible(fieldName As String) As TreeListColumn
            Dim c As TreeListColumn = AddField(fieldName)
            c.Visible = True
            Return c
        End Function

        Public Function AddVisible(fieldName As String, caption As String) As TreeListColumn
            Dim c As TreeListColumn = AddVisible(fieldName)
            c.Caption = caption
            Return c
        End Function

        Public Function ColumnByName(name As String) As TreeListColumn
            For Each c As TreeListColumn In Me
                If c.Name = name Then Return c
            Next
            Return Nothing
        End Function

        Public Function ColumnByFieldName(fieldName As String) As TreeListColumn
            For Each c As TreeListColumn In Me
                If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        ''' <summary>The column with this field name (or, failing that, this name).</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As TreeListColumn
            Get
                Dim c As TreeListColumn = ColumnByFieldName(fieldName)
                If c Is Nothing Then c = ColumnByName(fieldName)
                Return c
            End Get
        End Property

        ''' <summary>The visible columns, left to right.</summary>
        Friend Function VisibleColumns() As List(Of TreeListColumn)
            Return Me.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function

        ''' <summary>Renumbers the visible columns 0, 1, 2...; the given column keeps its place and the others move aside.</summary>
        Friend Sub NormalizeVisibleIndexes(moved As TreeListColumn)
            Dim vis As List(Of TreeListColumn) = Me.Where(Function(c) c.Visible AndAlso c IsNot moved).OrderBy(Function(c) c.VisibleIndex).ToList()
            If moved IsNot Nothing AndAlso moved.Visible AndAlso Contains(moved) Then
                vis.Insert(Math.Min(moved.VisibleIndex, vis.Count), moved)
            End If
            For i As Integer = 0 To vis.Count - 1
                vis(i).SetVisibleIndexRaw(i)
            Next
        End Sub
    End Class

End Namespace
