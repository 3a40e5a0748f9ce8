' Stand-in for DevExpress.XtraTreeList.Nodes: a tree list node (its values per column or its
' data record, check state, expansion, images, tag) and a node's child collection.

Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Columns

Namespace DevExpress.XtraTreeList.Nodes

    ''' <summary>One row of a tree list, with its child rows.</summary>
    Public Class TreeListNode

        Private ReadOnly _values As New List(Of Object)()
        Private _checkState As CheckState = CheckState.Unchecked
        Private _expanded As Boolean
        Private _visible As Boolean = True
        Private _imageIndex As Integer = -1
        Private _selectImageIndex As Integer = -1
        Private _stateImageIndex As Integer = -1
        Friend _owner As TreeList
        Friend _parent As TreeListNode
        Private _nodes As TreeListNodes

        ''' <summary>A node that belongs to no tree yet (Id -1).</summary>
        Public Sub New()
            Id = -1
        End Sub

        Friend Sub New(owner As TreeList, id As Integer)
            _owner = owner
            Me.Id = id
        End Sub

        ''' <summary>The number the tree gave the node when it was made (AppendNode and FindNodeByID use it).</summary>
        Public ReadOnly Property Id As Integer

        ''' <summary>The data source row of a bound tree, or Nothing.</summary>
        Friend Property DataRecord As Object

        Public ReadOnly Property TreeList As TreeList
            Get
                Return _owner
            End Get
        End Property

        Public Property Tag As Object

        Public ReadOnly Property Nodes As TreeListNodes
            Get
                If _nodes Is Nothing Then _nodes = New TreeListNodes(_owner, Me)
                Return _nodes
            End Get
        End Property

        Public ReadOnly Property ParentNode As TreeListNode
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>The collection that holds this node: the parent's Nodes or the tree's.</summary>
        Public ReadOnly Property Owner As TreeListNodes
            Get
                If _parent IsNot Nothing Then Return _parent.Nodes
                If _owner IsNot Nothing Then Return _owner.Nodes
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Level As Integer
            Get
                Dim n As Integer = 0
                Dim p As TreeListNode = _parent
                While p IsNot Nothing
                    n += 1
                    p = p._parent
                End While
                Return n
            End Get
        End Property

        Public ReadOnly Property HasChildren As Boolean
            Get
                Return _nodes IsNot Nothing AndAlso _nodes.Count > 0
            End Get
        End Property

        Public ReadOnly Property FirstNode As TreeListNode
            Get
                If HasChildren Then Return _nodes(0)
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property LastNode As TreeListNode
            Get
                If HasChildren Then Return _nodes(_nodes.Count - 1)
                Return Nothing
            End Get
        End Property

        ''' <summary>The next sibling.</summary>
        Public ReadOnly Property NextNode As TreeListNode
            Get
                Dim c As TreeListNodes = Owner
                If c Is Nothing Then Return Nothing
                Dim i As Integer = c.IndexOf(Me)
                If i >= 0 AndAlso i < c.Count - 1 Then Return c(i + 1)
                Return Nothing
            End Get
        End Property

        ''' <summary>The previous sibling.</summary>
        Public ReadOnly Property PrevNode As TreeListNode
            Get
                Dim c As TreeListNodes = Owner
                If c Is Nothing Then Return Nothing
                Dim i As Integer = c.IndexOf(Me)
                If i > 0 Then Return c(i - 1)
                Return Nothing
            End Get
        End Property

        ' ---- values -------------------------------------------------------------------

        ''' <summary>Finds the column a GetValue/SetValue argument names: a column, its index or its field name.</summary>
        Private Function ResolveColumn(column As Object) As TreeListColumn
            If TypeOf column Is TreeListColumn Then Return DirectCast(column, TreeListColumn)
            If _owner Is Nothing OrElse column Is Nothing Then Return Nothing
            If TypeOf column Is String Then Return _owner.Columns(CStr(column))
            Dim i As Integer = CInt(column)
            If i >= 0 AndAlso i < _owner.Columns.Count Then Return _owner.Columns(i)
            Return Nothing
        End Function

        ''' <summary>The value of a cell; the column is a TreeListColumn, a column index or a field name.</summary>
        Public Function GetValue(column As Object) As Object
            Dim col As TreeListColumn = ResolveColumn(column)
            If DataRecord IsNot Nothing Then
                Dim field As String = If(col IsNot Nothing, col.FieldName, TryCast(column, String))
                If Not String.IsNullOrEmpty(field) Then
                    Dim pd As PropertyDescriptor = Global.DevExpress.XtraTreeList.TreeList.FindProperty(DataRecord, field)
                    If pd IsNot Nothing Then Return pd.GetValue(DataRecord)
                End If
            End If
            Dim index As Integer
            If col IsNot Nothing Then
                index = col.AbsoluteIndex
            ElseIf column IsNot Nothing AndAlso Not TypeOf column Is String Then
                index = CInt(column)
            Else
                Return Nothing
            End If
            If index >= 0 AndAlso index < _values.Count Then Return _values(index)
            Return Nothing
        End Function

        ''' <summary>Sets the value of a cell and redraws the tree.</summary>
        Public Sub SetValue(column As Object, value As Object)
            Dim col As TreeListColumn = ResolveColumn(column)
            If DataRecord IsNot Nothing Then
                Dim field As String = If(col IsNot Nothing, col.FieldName, TryCast(column, String))
                Dim pd As PropertyDescriptor = If(String.IsNullOrEmpty(field), Nothing, Global.DevExpress.XtraTreeList.TreeList.FindProperty(DataRecord, field))
                If pd IsNot Nothing AndAlso Not pd.IsReadOnly Then
                    pd.SetValue(DataRecord, value)
                    _owner?.OnNodeValueSet(Me, col, value)
                    Return
                End If
            End If
            Dim index As Integer
            If col IsNot Nothing Then
                index = col.AbsoluteIndex
            ElseIf column IsNot Nothing AndAlso Not TypeOf column Is String Then
                index = CInt(column)
            Else
                Return
            End If
            If index < 0 Then Return
            While _values.Count <= index
                _values.Add(Nothing)
            End While
            _values(index) = value
            _owner?.OnNodeValueSet(Me, col, value)
        End Sub

        ''' <summary>Sets the cells from an array, one value per column in column order.</summary>
        Friend Sub SetValues(data As Object)
            _values.Clear()
            If data Is Nothing Then Return
            If TypeOf data Is Array Then
                For Each v As Object In DirectCast(data, Array)
                    _values.Add(v)
                Next
            Else
                _values.Add(data)
            End If
        End Sub

        ''' <summary>Keeps the stored values in step when a column is inserted into or removed from the tree.</summary>
        Friend Sub ShiftValues(index As Integer, inserted As Boolean)
            If index < 0 Then
                _values.Clear()
            ElseIf inserted Then
                If index < _values.Count Then _values.Insert(index, Nothing)
            ElseIf index < _values.Count Then
                _values.RemoveAt(index)
            End If
            If _nodes IsNot Nothing Then
                For Each n As TreeListNode In _nodes
                    n.ShiftValues(index, inserted)
                Next
            End If
        End Sub

        ''' <summary>The text a cell shows: its editor's display text of the value.</summary>
        Public Function GetDisplayText(column As Object) As String
            Dim col As TreeListColumn = ResolveColumn(column)
            Dim v As Object = GetValue(If(col, column))
            If col IsNot Nothing AndAlso col.ColumnEdit IsNot Nothing Then Return col.ColumnEdit.GetDisplayText(v)
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Return v.ToString()
        End Function

        ' ---- state --------------------------------------------------------------------

        Public Property CheckState As CheckState
            Get
                Return _checkState
            End Get
            Set(value As CheckState)
                If _checkState = value Then Return
                _checkState = value
                _owner?.OnNodeChanged(Me, NodeChangeTypeEnum.CheckedState)
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checkState = CheckState.Checked
            End Get
            Set(value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property

        ''' <summary>Checks this node and all nodes under it.</summary>
        Public Sub CheckAll()
            Checked = True
            If _nodes IsNot Nothing Then
                For Each n As TreeListNode In _nodes
                    n.CheckAll()
                Next
            End If
        End Sub

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If _expanded = value Then Return
                If _owner IsNot Nothing Then
                    _owner.SetNodeExpanded(Me, value)
                Else
                    _expanded = value
                End If
            End Set
        End Property

        Friend Sub SetExpandedRaw(value As Boolean)
            _expanded = value
        End Sub

        Public Sub Expand()
            Expanded = True
        End Sub

        ''' <summary>Expands the node and, when asked, every node under it.</summary>
        Public Sub Expand(recursive As Boolean)
            If recursive Then ExpandAll() Else Expanded = True
        End Sub

        Public Sub Collapse()
            Expanded = False
        End Sub

        ''' <summary>Collapses the node; this stand-in draws no animation.</summary>
        Public Sub Collapse(animate As Boolean)
            Expanded = False
        End Sub

        Public Sub ExpandAll()
            Expanded = True
            If _nodes IsNot Nothing Then
                For Each n As TreeListNode In _nodes
                    n.ExpandAll()
                Next
            End If
        End Sub

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                _owner?.OnStructureChanged()
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return _imageIndex
            End Get
            Set(value As Integer)
                _imageIndex = value
                _owner?.Invalidate()
            End Set
        End Property

        Public Property SelectImageIndex As Integer
            Get
                Return _selectImageIndex
            End Get
            Set(value As Integer)
                _selectImageIndex = value
                _owner?.Invalidate()
            End Set
        End Property

        Public Property StateImageIndex As Integer
            Get
                Return _stateImageIndex
            End Get
            Set(value As Integer)
                _stateImageIndex = value
                _owner?.Invalidate()
            End Set
        End Property

        Public ReadOnly Property IsSelected As Boolean
            Get
                Return _owner IsNot Nothing AndAlso _owner.Selection.Contains(Me)
            End Get
        End Property

        ''' <summary>Whether the node is in the tree's Selection; setting it adds or removes it.</summary>
        Public Property Selected As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                If _owner Is Nothing Then Return
                If value Then
                    _owner.Selection.Add(Me)
                Else
                    _owner.Selection.Remove(Me)
                End If
            End Set
        End Property

        Public Property Focused As Boolean
            Get
                Return _owner IsNot Nothing AndAlso _owner.FocusedNode Is Me
            End Get
            Set(value As Boolean)
                If _owner Is Nothing Then Return
                If value Then
                    _owner.FocusedNode = Me
                ElseIf _owner.FocusedNode Is Me Then
                    _owner.FocusedNode = Nothing
                End If
            End Set
        End Property

        ''' <summary>Takes the node out of its tree.</summary>
        Public Sub Remove()
            Owner?.Remove(Me)
        End Sub

        ''' <summary>True when the node and all its parents are visible and the parents are expanded.</summary>
        Friend Function IsShown() As Boolean
            If Not _visible Then Return False
            Dim p As TreeListNode = _parent
            While p IsNot Nothing
                If Not p._visible OrElse Not p._expanded Then Return False
                p = p._parent
            End While
            Return True
        End Function
    End Class

    ''' <summary>The child nodes of a node, or the top-level nodes of a tree list.</summary>
    Public Class TreeListNodes
        Inherits System.Collections.ObjectModel.Collection(Of TreeListNode)

        Private ReadOnly _tree As TreeList
        Private ReadOnly _parent As TreeListNode

        Friend Sub New(tree As TreeList, parent As TreeListNode)
            _tree = tree
            _parent = parent
        End Sub

        Public ReadOnly Property TreeList As TreeList
            Get
                Return _tree
            End Get
        End Property

        Public ReadOnly Property ParentNode As TreeListNode
            Get
                Return _parent
            End Get
        End Property

        ''' <summary>Makes a node with these cell values (one per column) and appends it.</summary>
        Public Overloads Function Add(ParamArray nodeData As Object()) As TreeListNode
            Dim data As Object = nodeData
            If nodeData IsNot Nothing AndAlso nodeData.Length = 1 AndAlso TypeOf nodeData(0) Is Array Then data = nodeData(0)
            Return _tree.AppendNode(data, _parent)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As TreeListNode)
            If item._parent IsNot Nothing AndAlso item._parent IsNot _parent Then
                item._parent.Nodes.Remove(item)
            ElseIf item._parent Is Nothing AndAlso _parent IsNot Nothing AndAlso _tree IsNot Nothing AndAlso _tree.Nodes.Contains(item) Then
                _tree.Nodes.Remove(item)
            End If
            MyBase.InsertItem(index, item)
            item._parent = _parent
            item._owner = _tree
            _tree?.OnNodeAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim n As TreeListNode = Me(index)
            MyBase.RemoveItem(index)
            _tree?.OnNodeRemoved(n)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim old As List(Of TreeListNode) = Me.ToList()
            MyBase.ClearItems()
            For Each n As TreeListNode In old
                _tree?.OnNodeRemoved(n)
            Next
            ' Clearing the tree's top level clears the tree, as ClearNodes does: node Ids start again at 0.
            If _parent Is Nothing AndAlso _tree IsNot Nothing Then _tree._nextId = 0
        End Sub

        ''' <summary>Moves a node of this collection to another position.</summary>
        Friend Sub MoveTo(node As TreeListNode, index As Integer)
            Dim i As Integer = IndexOf(node)
            If i < 0 Then Return
            Items.RemoveAt(i)
            index = Math.Max(0, Math.Min(index, Items.Count))
            Items.Insert(index, node)
        End Sub

        ''' <summary>Puts the nodes in a new order without raising add or remove notices.</summary>
        Friend Sub Reorder(sorted As List(Of TreeListNode))
            Items.Clear()
            For Each n As TreeListNode In sorted
                Items.Add(n)
            Next
        End Sub

        Public ReadOnly Property FirstNode As TreeListNode
            Get
                If Count > 0 Then Return Me(0)
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property LastNode As TreeListNode
            Get
                If Count > 0 Then Return Me(Count - 1)
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
